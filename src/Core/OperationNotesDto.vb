Namespace Cylaza.Mediware.CAS.Core

    ' The lists that go with an anaesthesia record.
    Public Class OperationNotesDto
        ''' <summary>
        ''' SaveAnasthesiaRecord goes through every one of these lists to rewrite the record's
        ''' ANAESTHESIA_RECORD_DET rows. Each list must be set, even if it is empty, because a
        ''' Nothing list fails the save before its commit.
        ''' </summary>
        Public Property OPNotesSurgeonList As List(Of OPNotesSurgeonDto)
        Public Property OPNotesAssistList As List(Of OPNotesAssistDto)
        Public Property OPNotesanasthList As List(Of OPNotesAnasthDto)
        Public Property OPProcedureList As List(Of OPProceduresDto)
        Public Property AnasthesiaAirwaylist As List(Of AnasthesiaAirwayDto)
        Public Property AnasthesiaIVAccsessList As List(Of AnasthesiaIVAccsessDto)
        Public Property AnasthesiaRegionalList As List(Of AnasthesiaRegionalDto)
    End Class

    ' A surgeon (SURGASST 2).
    Public Class OPNotesSurgeonDto
        ''' <summary>
        ''' The save files a row under KIND AS when SURGASST is 3 and under SU for any other value,
        ''' with slno as SLNO and asst_code as CODE.
        ''' </summary>
        Public Property slno As Integer
        Public Property asst_code As String
        Public Property asst_name As String
        Public Property SURGASST As Integer
        Public Property us_code As String
    End Class

    ' An anaesthesiologist or assistant (SURGASST 3).
    Public Class OPNotesAssistDto
        Inherits OPNotesSurgeonDto
    End Class

    Public Class OPNotesAnasthDto
        Public Property slno As Integer
        Public Property aneasth_code As String
        Public Property aneasth_name As String
        Public Property us_code As String
    End Class

    Public Class OPProceduresDto
        Public Property opn_SLNO As Integer
        Public Property SR_CODE As String
        Public Property us_code As String
    End Class

    ''' <summary>
    ''' This is kept under KIND IM with AI_SIZE in the SIZE column. The preview joins the two, as in
    ''' "Endotracheal Tube - 7.5".
    ''' </summary>
    Public Class AnasthesiaAirwayDto
        Public Property AI_CODE As String
        Public Property AI_SIZE As String
    End Class

    Public Class AnasthesiaIVAccsessDto
        Public Property IV_ACODE As String
    End Class

    ''' <summary>
    ''' KIND RE keeps the technique in CODE and the medicine in CODE2. GetAnaesthesiaRecordDetails
    ''' joins each of them to its own master.
    ''' </summary>
    Public Class AnasthesiaRegionalDto
        Public Property RE_CODETECH As String
        Public Property RE_CODEMED As String
    End Class

End Namespace
