Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    ' The anaesthesia record: the record itself, its lists, its monitoring entries and the masters it picks from.
    Public Class OperationNotesBLL

        ' A patient's records that match the doctor, in-patient and visit numbers given (@p0 to @p3; an empty one matches all).
        Private Const PatientFilter As String = "PT_NO = @p0 AND (IFNULL(@p1, '') = '' OR DO_CODE = @p1) AND " &
            "(IFNULL(@p2, '') = '' OR IP_NO = @p2) AND (IFNULL(@p3, '') = '' OR VSC_SLNO = @p3)"

        Private Shared ReadOnly MonitoringColumns() As String = {"AN_CODE", "AMD_TIMEFROM", "AMD_TIMETO", "AMC_MEDICATION",
            "AMC_INCISION", "AMC_CLOSURE", "AMC_ECG", "AMC_NIBP", "AMC_ARTBP", "AMC_PULSE", "AMC_PNS", "AMC_VENTILATOR",
            "AMC_TIDALVOLUME", "AMN_URINE", "AMC_FREQUENCY", "PO_CODE", "AMC_FLUIDS", "AMC_TORNIQUET"}

        Public Function GetAnaesthesiaRecordPosition() As DataTable
            Return GetTable("SELECT PO_CODE, PO_DESC FROM POSITION_MASTER ORDER BY PO_CODE")
        End Function

        ' Adds the record when anCode is 0, else updates record anCode; its lists are replaced by those given.
        ' Returns the record's code, 0 when there is no record anCode.
        Public Function SaveAnasthesiaRecord(ByVal record As AnasthesiaRecordDto, ByVal notes As OperationNotesDto, ByVal anCode As Long) As Long
            Dim props() As Reflection.PropertyInfo = GetType(AnasthesiaRecordDto).GetProperties()
            Dim values As List(Of Object) = props.Select(Function(p) p.GetValue(record)).ToList()
            Using cn = Open(), tx = cn.BeginTransaction()
                If anCode = 0 Then
                    Execute(cn, "INSERT INTO ANAESTHESIA_RECORD (" & String.Join(", ", props.Select(Function(p) p.Name)) & ") VALUES (" &
                        String.Join(", ", props.Select(Function(p, i) "@p" & i)) & ")", values.ToArray())
                    anCode = LastInsertId(cn)
                Else
                    values.Add(anCode)
                    If Execute(cn, "UPDATE ANAESTHESIA_RECORD SET " & String.Join(", ", props.Select(Function(p, i) p.Name & " = @p" & i)) &
                        " WHERE AN_CODE = @p" & props.Length, values.ToArray()) = 0 Then Return 0
                    Execute(cn, "DELETE FROM ANAESTHESIA_RECORD_DET WHERE AN_CODE = @p0", anCode)
                End If

                Const AddDetail As String = "INSERT INTO ANAESTHESIA_RECORD_DET (AN_CODE, KIND, SLNO, CODE, NAME, CODE2, SIZE, US_CODE) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)"
                For Each s As OPNotesSurgeonDto In notes.OPNotesSurgeonList.Concat(notes.OPNotesAssistList)
                    Execute(cn, AddDetail, anCode, If(s.SURGASST = 3, "AS", "SU"), s.slno, s.asst_code, s.asst_name, Nothing, Nothing, s.us_code)
                Next
                For Each a As OPNotesAnasthDto In notes.OPNotesanasthList
                    Execute(cn, AddDetail, anCode, "AN", a.slno, a.aneasth_code, a.aneasth_name, Nothing, Nothing, a.us_code)
                Next
                For Each p As OPProceduresDto In notes.OPProcedureList
                    Execute(cn, AddDetail, anCode, "PR", p.opn_SLNO, p.SR_CODE, Nothing, Nothing, Nothing, p.us_code)
                Next
                For Each a As AnasthesiaAirwayDto In notes.AnasthesiaAirwaylist
                    Execute(cn, AddDetail, anCode, "IM", Nothing, a.AI_CODE, Nothing, Nothing, a.AI_SIZE, Nothing)
                Next
                For Each v As AnasthesiaIVAccsessDto In notes.AnasthesiaIVAccsessList
                    Execute(cn, AddDetail, anCode, "IV", Nothing, v.IV_ACODE, Nothing, Nothing, Nothing, Nothing)
                Next
                For Each r As AnasthesiaRegionalDto In notes.AnasthesiaRegionalList
                    Execute(cn, AddDetail, anCode, "RE", Nothing, r.RE_CODETECH, Nothing, r.RE_CODEMED, Nothing, Nothing)
                Next
                tx.Commit()
            End Using
            Return anCode
        End Function

        ' Record anCode when it isn't 0, else the patient's latest record that matches the other values given.
        Public Function GetAnaesthesiaRecord(ByVal ptNo As String, ByVal anCode As Long, ByVal doCode As String, ByVal ipNo As String, ByVal visitNo As String) As DataTable
            Return GetTable("SELECT * FROM ANAESTHESIA_RECORD WHERE (@p4 <> 0 AND AN_CODE = @p4) OR (@p4 = 0 AND " & PatientFilter & ")" &
                " ORDER BY AN_DATE DESC, AN_CODE DESC LIMIT 1", ptNo, doCode, ipNo, visitNo, anCode)
        End Function

        ' One of the record's lists, in the order saved: SU surgeons, AS assistants, AN anaesthesia types,
        ' PR procedures, IM airway devices, IV IV access, RE regional anaesthesia.
        Public Function GetAnaesthesiaRecordDetails(ByVal kind As String, ByVal anCode As Long) As DataTable
            Dim columns As String
            Select Case kind
                Case "SU", "AS"
                    columns = "D.NAME AS DOC_NAME, D.CODE AS DO_CODE"
                Case "AN"
                    columns = "D.NAME AS AS_DESC, D.CODE AS AS_CODE"
                Case "PR"
                    columns = "P.SRC_DESC, D.CODE AS SR_CODE"
                Case "IM"
                    columns = "A.AI_DESC AS Ai_DESC, D.CODE AS Ai_CODE, D.SIZE AS AI_SIZE"
                Case "IV"
                    columns = "V.IV_DESC, D.CODE AS IV_CODE"
                Case Else
                    columns = "T.RT_DESC AS RE_DESCTECH, D.CODE AS RE_CODETECH, M.ME_DESC AS RE_DESCMED, D.CODE2 AS RE_CODEMED"
            End Select
            Return GetTable("SELECT " & columns & " FROM ANAESTHESIA_RECORD_DET D" &
                " LEFT JOIN PROCEDURE_MASTER P ON P.SR_CODE = D.CODE LEFT JOIN AIRWAY_MASTER A ON A.AI_CODE = D.CODE" &
                " LEFT JOIN IV_ACCESS_MASTER V ON V.IV_CODE = D.CODE LEFT JOIN REGIONAL_TECHNIQUE_MASTER T ON T.RT_CODE = D.CODE" &
                " LEFT JOIN MEDICINE_MASTER M ON M.ME_CODE = D.CODE2 WHERE D.AN_CODE = @p0 AND D.KIND = @p1 ORDER BY D.DET_ID", anCode, kind)
        End Function

        ' AN_CODE, AN_DATE of the patient's matching records, newest first. The record page passes "" as the last value.
        Public Function GetAnaesthesiaRecordDate(ByVal ptNo As String, ByVal doCode As String, ByVal ipNo As String, ByVal visitNo As String, ByVal condition As String) As DataTable
            Return GetTable("SELECT AN_CODE, AN_DATE FROM ANAESTHESIA_RECORD WHERE " & PatientFilter & " ORDER BY AN_DATE DESC, AN_CODE DESC", ptNo, doCode, ipNo, visitNo)
        End Function

        ' Removes the record with its lists and monitoring entries; True when there was one.
        Public Function DeleteAnesthesiaRecord(ByVal anCode As Long) As Boolean
            Using cn = Open(), tx = cn.BeginTransaction()
                Execute(cn, "DELETE FROM ANAESTHESIA_RECORD_DET WHERE AN_CODE = @p0", anCode)
                Execute(cn, "DELETE FROM ANAESTHESIA_MONITORING WHERE AN_CODE = @p0", anCode)
                Dim removed As Boolean = Execute(cn, "DELETE FROM ANAESTHESIA_RECORD WHERE AN_CODE = @p0", anCode) > 0
                tx.Commit()
                Return removed
            End Using
        End Function

        ' Adds an entry to record anCode when slno is 0, else changes entry slno of that record.
        ' Returns the entry's SLNO, 0 when there is no such record or entry.
        Public Function SaveAnasthesiaMonitoring(ByVal entry As AnasthesiaMonitoringDto, ByVal slno As Long, ByVal anCode As Long) As Long
            Dim values() As Object = {anCode, entry.TimeFrom, entry.TimeTo, entry.Medication, entry.INCISION, entry.CLOSURE, entry.ECG,
                entry.NIBP, entry.ARTBP, entry.PULSE, entry.PNS, entry.VENTILATOR, entry.TIDALVOLUME, entry.URINE, entry.FREQUENCY,
                entry.PO_CODE, entry.FLUIDS, entry.TORNIQUET, slno}
            Using cn = Open()
                If slno <> 0 Then
                    Return If(Execute(cn, "UPDATE ANAESTHESIA_MONITORING SET " & String.Join(", ", MonitoringColumns.Select(Function(c, i) c & " = @p" & i)) &
                        " WHERE AN_CODE = @p0 AND SLNO = @p" & MonitoringColumns.Length, values) = 0, 0, slno)
                End If
                If Execute(cn, "INSERT INTO ANAESTHESIA_MONITORING (" & String.Join(", ", MonitoringColumns) & ") SELECT " &
                    String.Join(", ", MonitoringColumns.Select(Function(c, i) "@p" & i)) &
                    " WHERE EXISTS (SELECT 1 FROM ANAESTHESIA_RECORD WHERE AN_CODE = @p0)", values) = 0 Then Return 0
                Return LastInsertId(cn)
            End Using
        End Function

        ' The record's monitoring entries when slno is 0, else that one.
        Public Function GetAnasthesiaMonitoring(ByVal anCode As String, ByVal slno As Long) As DataTable
            Return GetTable("SELECT * FROM ANAESTHESIA_MONITORING WHERE AN_CODE = @p0 AND (@p1 = 0 OR SLNO = @p1) ORDER BY SLNO", CLng(Val(anCode)), slno)
        End Function

        ' DESCRIPTION, CODE of the master entries whose description holds the word, for the record page's picker ctrlId.
        Public Function GetAnaesthesiaHelpWords(ByVal ctrlId As String, ByVal word As String) As DataTable
            Dim source As String
            Select Case ctrlId
                Case "TxtSurgeon", "TxtAssistants"
                    source = "DOC_NAME AS DESCRIPTION, DO_CODE AS CODE FROM DOCTOR_MASTER"
                Case "txtNameofProcedure"
                    source = "SRC_DESC AS DESCRIPTION, SR_CODE AS CODE FROM PROCEDURE_MASTER"
                Case "TxtAnaesthasia"
                    source = "AS_DESC AS DESCRIPTION, AS_CODE AS CODE FROM ANAESTHESIA_TYPE_MASTER"
                Case "TxtImplants"
                    source = "AI_DESC AS DESCRIPTION, AI_CODE AS CODE FROM AIRWAY_MASTER"
                Case "txtTechnique"
                    source = "RT_DESC AS DESCRIPTION, RT_CODE AS CODE FROM REGIONAL_TECHNIQUE_MASTER"
                Case "txtMedication"
                    source = "ME_DESC AS DESCRIPTION, ME_CODE AS CODE FROM MEDICINE_MASTER"
                Case "txtIVAccess"
                    source = "IV_DESC AS DESCRIPTION, IV_CODE AS CODE FROM IV_ACCESS_MASTER"
                Case Else
                    Return New DataTable
            End Select
            Return GetTable("SELECT * FROM (SELECT " & source & ") WHERE DESCRIPTION LIKE '%' || @p0 || '%' ORDER BY DESCRIPTION", word)
        End Function

    End Class

End Namespace
