Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Class EMR_AnaesthesiaRecord
    Inherits System.Web.UI.Page

#Region "Page Load"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim ObjGenFun As New GenFunction
            ObjGenFun.CheckSession()
            If Not IsPostBack Then
                ' The script is wrapped in a document-ready handler, so it runs only after the
                ' buttons and the ForDisable elements exist. On a first visit the form is
                ' read-only until New enables it.
                RunScript(" $('#BtnCancel,#BtnSave,.ForDisable').attr('disabled', 'disabled');", True)

                ' The table has no columns and no rows. Binding it makes each repeater render
                ' empty, so the FindControl loops in the Add and Delete handlers start with zero
                ' items. RptImplants is not bound here.
                Dim dtEMR As New DataTable

                RptAssistants.DataSource = dtEMR
                RptAssistants.DataBind()

                rptIVAccess.DataSource = dtEMR
                rptIVAccess.DataBind()

                rptProcedure.DataSource = dtEMR
                rptProcedure.DataBind()

                rptRegional.DataSource = dtEMR
                rptRegional.DataBind()

                rptSurgeon.DataSource = dtEMR
                rptSurgeon.DataBind()

                RptAnaesthasia.DataSource = dtEMR
                RptAnaesthasia.DataBind()

                ' The three time boxes default to the current moment. LoadAneasthesiaRecord
                ' overwrites them when a stored record is found. The date pattern is the one Save
                ' later passes to ConvertToDate, so an untouched default can be parsed back.
                txtDate.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
                txtTimeFrom.Value = DateTime.Now.ToString("hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
                txtTimeTo.Value = DateTime.Now.ToString("hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)

                Dim objTh As New Cylaza.Mediware.CAS.Domain.TheaterBLL
                Dim tbl As New DataTable
                ' The theatre list is bound only when rows come back. With no rows the dropdown
                ' stays as the markup declares it, and Save reads whatever SelectedValue that
                ' gives.
                tbl = objTh.GetTheatreDetails("")
                If tbl.Rows.Count > 0 Then
                    ddlORNo.DataSource = tbl
                    ddlORNo.DataTextField = "THC_DESC"
                    ddlORNo.DataValueField = "TH_CODE"
                    ddlORNo.DataBind()
                End If

                Dim objopnotes As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL
                tbl = objopnotes.GetAnaesthesiaRecordPosition
                If tbl.Rows.Count > 0 Then
                    txtPosition.DataSource = tbl
                    txtPosition.DataTextField = "PO_DESC"
                    txtPosition.DataValueField = "PO_CODE"
                    txtPosition.DataBind()
                End If
                ' The "Select" entry with value "0" is inserted even when no positions were
                ' loaded. LoadAneasthesiaRecord turns a missing PO_CODE into 0, which selects this
                ' entry.
                txtPosition.Items.Insert(0, New ListItem("Select", "0"))

                ' VB treats a string compared with Nothing as an empty string. A missing DoCode
                ' and an empty DoCode therefore both skip the department lookup, and hidDeptCode
                ' keeps its markup value, which Save sends as DP_CODE.
                If Request("DoCode") <> Nothing Then
                    Dim objDocDept As New Cylaza.Mediware.CAS.Domain.DoctorBLL
                    hidDeptCode.Value = objDocDept.GetDoctorDepartment(Request("DoCode"), True)
                End If

                ' LoadPreviousData runs first while hidCode is still unset, so the first date in
                ' the history list is marked active. LoadAneasthesiaRecord then fills hidCode and
                ' the form from the record it finds.
                LoadPreviousData()
                LoadAneasthesiaRecord()
            Else
                ' Every postback marks the form as changed. Page_Load runs before the button
                ' handlers, so Save (through LoadPreviousData) and Cancel reset the flag to "0"
                ' later in the same request. Both the server field and the client copy are set so
                ' they agree after the response.
                hdnChanged.Value = "1"
                RunScript("$('#hdnChanged').val('1')", True)
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Queues a client script for this response. When addScriptTag is True, the script is wrapped
    ''' in a jQuery document-ready handler so it can reach elements rendered later in the page.
    ''' </summary>
    Private Sub RunScript(Script As String, Optional addScriptTag As Boolean = False)
        If (addScriptTag) Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ' ScriptManager ignores a second block registered with the same type and key. The key is
        ' therefore a seconds-resolution timestamp plus a random fraction from Rnd, so several
        ' calls in one request each get their own key and all of them run.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)
    End Sub

#Region "Anaesthasia"

    ''' <summary>
    ''' Rebuilds the anaesthesia list from what the repeater currently shows, because its rendered
    ''' rows are the only copy of the list kept between postbacks. The new entry is appended after
    ''' the existing rows and the repeater is rebound. Returns False after showing a warning on a
    ''' duplicate or an empty name. The DataTable column names must match the ones
    ''' RptAnaesthasia_ItemCommand uses.
    ''' </summary>
    Private Function AddAnaesthasia() As Boolean
        Try
            Dim dt = New DataTable()

            dt.Columns.Add("AS_DESC")
            dt.Columns.Add("AS_CODE")

            Dim lblAnaesthasia As New Label
            Dim rowAnaesthasiaCode As New HtmlInputHidden

            ' Each existing row is copied across unless its code equals the pending code. For
            ' example, rows with codes 4 and 7 plus a pending code 7 with non-empty text stop at
            ' the second row with the "Already Selected" warning, and the list is left unchanged.
            For I As Integer = 0 To RptAnaesthasia.Items.Count - 1
                lblAnaesthasia = DirectCast(RptAnaesthasia.Items(I).FindControl("lblAnaesthasia"), Label)
                rowAnaesthasiaCode = DirectCast(RptAnaesthasia.Items(I).FindControl("rptAnaesthasiaCode"), HtmlInputHidden)

                ' The duplicate test also needs non-empty text. A blank entry whose hidden code
                ' happens to match a row therefore falls through to the empty-name warning below
                ' instead.
                If rowAnaesthasiaCode.Value = hidAnaesthasiaCode.Value And TxtAnaesthasia.Value.Trim <> "" Then
                    RunScript("ShowError('Warning','Anesthesia Already Selected');")
                    Return False
                Else
                    dt.Rows.Add(lblAnaesthasia.Text, rowAnaesthasiaCode.Value)
                End If
            Next

            ' The trimmed text is stored as the display label and the hidden code as the key. Save
            ' later reads both back from the rebound repeater row.
            If TxtAnaesthasia.Value.Trim <> "" Then
                dt.Rows.Add(TxtAnaesthasia.Value.Trim, hidAnaesthasiaCode.Value)
            Else
                RunScript("ShowError('Warning','Enter Valid Type of Anesthesia.');")
                Return False
            End If

            RptAnaesthasia.DataSource = dt
            RptAnaesthasia.DataBind()

            Return True
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The hidden code must be non-empty before any add is attempted. The text box and the hidden
    ''' code are cleared whether AddAnaesthasia accepted the entry or rejected it as a duplicate,
    ''' and focus returns to the text box for the next entry.
    ''' </summary>
    Protected Sub BtnAnaesthasia_ServerClick(sender As Object, e As EventArgs) Handles BtnAnaesthasia.ServerClick
        Try
            If hidAnaesthasiaCode.Value <> String.Empty Then
                AddAnaesthasia()
                TxtAnaesthasia.Value = String.Empty
                hidAnaesthasiaCode.Value = String.Empty
                RunScript("$('#TxtAnaesthasia').focus();")
            Else
                RunScript("ShowError('Warning','Enter Valid Anesthesia Name.');")

                Return
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Removes an anaesthesia entry. The table is rebuilt from the visible rows, skipping every row
    ''' whose code equals the command argument, and the repeater is rebound. If two rows share a
    ''' code, both are removed.
    ''' </summary>
    Protected Sub RptAnaesthasia_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptAnaesthasia.ItemCommand
        Try
            If e.CommandName = "DeleteRow" Then
                Dim dt = New DataTable()

                dt.Columns.Add("AS_DESC")
                dt.Columns.Add("AS_CODE")

                Dim lblAnaesthasia As New Label
                Dim rowAnaesthasiaCode As New HtmlInputHidden

                For I As Integer = 0 To RptAnaesthasia.Items.Count - 1
                    lblAnaesthasia = DirectCast(RptAnaesthasia.Items(I).FindControl("lblAnaesthasia"), Label)
                    rowAnaesthasiaCode = DirectCast(RptAnaesthasia.Items(I).FindControl("rptAnaesthasiaCode"), HtmlInputHidden)

                    ' Example: with rows coded 4, 7, 9 and CommandArgument "7", the rebuilt table
                    ' holds 4 and 9. The comparison is a plain string match against the row's
                    ' hidden code.
                    If rowAnaesthasiaCode.Value <> e.CommandArgument.ToString() Then
                        dt.Rows.Add(lblAnaesthasia.Text, rowAnaesthasiaCode.Value)
                    End If
                Next

                RptAnaesthasia.DataSource = dt
                RptAnaesthasia.DataBind()
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

#Region "Surgen"

    ''' <summary>
    ''' Removes a surgeon by code, in the same way as the anaesthesia delete. The DOC_NAME and
    ''' DO_CODE columns must match those AddSurgeon builds so rows bind the same way either way.
    ''' This handler has no Try block, so an exception is not logged here.
    ''' </summary>
    Protected Sub rptSurgeon_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles rptSurgeon.ItemCommand
        If e.CommandName = "DeleteRow" Then
            Dim dt = New DataTable()

            dt.Columns.Add("DOC_NAME")
            dt.Columns.Add("DO_CODE")

            Dim lblSurgeon As New Label
            Dim rowSurgeonCode As New HtmlInputHidden

            For I As Integer = 0 To rptSurgeon.Items.Count - 1
                lblSurgeon = DirectCast(rptSurgeon.Items(I).FindControl("lblSurgeon"), Label)
                rowSurgeonCode = DirectCast(rptSurgeon.Items(I).FindControl("rptSurgeonCode"), HtmlInputHidden)

                If rowSurgeonCode.Value <> e.CommandArgument.ToString() Then
                    dt.Rows.Add(lblSurgeon.Text, rowSurgeonCode.Value)
                End If
            Next

            rptSurgeon.DataSource = dt
            rptSurgeon.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Removes an assistant by code. Assistants use the same DOC_NAME and DO_CODE column names as
    ''' surgeons, but they live in their own repeater and are saved with a different SURGASST value.
    ''' </summary>
    Protected Sub RptAssistants_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptAssistants.ItemCommand
        If e.CommandName = "DeleteRow" Then
            Dim dt = New DataTable()

            dt.Columns.Add("DOC_NAME")
            dt.Columns.Add("DO_CODE")

            Dim lblAssistants As New Label
            Dim rowAssistantsCode As New HtmlInputHidden

            For I As Integer = 0 To RptAssistants.Items.Count - 1
                lblAssistants = DirectCast(RptAssistants.Items(I).FindControl("lblAssistants"), Label)
                rowAssistantsCode = DirectCast(RptAssistants.Items(I).FindControl("rptAssistantsCode"), HtmlInputHidden)

                If rowAssistantsCode.Value <> e.CommandArgument.ToString() Then
                    dt.Rows.Add(lblAssistants.Text, rowAssistantsCode.Value)
                End If
            Next

            RptAssistants.DataSource = dt
            RptAssistants.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Removes a procedure whose HidProcdCode value equals the command argument. The result is the
    ''' same as the DirectCast versions elsewhere, since the found controls are already of the cast
    ''' type.
    ''' </summary>
    Protected Sub rptProcedure_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles rptProcedure.ItemCommand
        Try
            If e.CommandName = "DeleteRow" Then
                Dim dt = New DataTable()

                dt.Columns.Add("SRC_DESC")
                dt.Columns.Add("SR_CODE")

                Dim lblProcedure As New Label
                Dim rowProcedureCode As New HtmlInputHidden

                For I As Integer = 0 To rptProcedure.Items.Count - 1
                    lblProcedure = CType(rptProcedure.Items(I).FindControl("lblProcedure"), Label)
                    rowProcedureCode = CType(rptProcedure.Items(I).FindControl("HidProcdCode"), HtmlInputHidden)

                    If rowProcedureCode.Value <> e.CommandArgument.ToString() Then
                        dt.Rows.Add(lblProcedure.Text, rowProcedureCode.Value)
                    End If
                Next

                rptProcedure.DataSource = dt
                rptProcedure.DataBind()
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Appends the pending surgeon to the list rebuilt from rptSurgeon, or warns and returns False
    ''' on a duplicate or an empty name. Save requires at least one row in this repeater, so this
    ''' path is the only way in this page to satisfy that check apart from loading a stored record.
    ''' </summary>
    Private Function AddSurgeon() As Boolean
        Try
            Dim dt = New DataTable()

            dt.Columns.Add("DOC_NAME")
            dt.Columns.Add("DO_CODE")

            Dim lblSurgeon As New Label
            Dim rowSurgeonCode As New HtmlInputHidden

            For I As Integer = 0 To rptSurgeon.Items.Count - 1
                lblSurgeon = DirectCast(rptSurgeon.Items(I).FindControl("lblSurgeon"), Label)
                rowSurgeonCode = DirectCast(rptSurgeon.Items(I).FindControl("rptSurgeonCode"), HtmlInputHidden)

                ' Example: existing surgeon codes "12" and "15", hidSurgenCode "15" and TxtSurgeon
                ' "Smith": the second row triggers "Surgeon Already Selected" and nothing is
                ' added.
                If rowSurgeonCode.Value = hidSurgenCode.Value And TxtSurgeon.Value.Trim <> "" Then
                    RunScript("ShowError('Warning','Surgeon Already Selected');")
                    Return False
                Else
                    dt.Rows.Add(lblSurgeon.Text, rowSurgeonCode.Value)
                End If
            Next

            If TxtSurgeon.Value.Trim <> "" Then
                dt.Rows.Add(TxtSurgeon.Value.Trim, hidSurgenCode.Value)
            Else
                RunScript("ShowError('Warning','Enter Valid Surgeon Name.');")
                Return False
            End If

            rptSurgeon.DataSource = dt
            rptSurgeon.DataBind()

            Return True
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends the pending assistant in the same way as AddSurgeon, but against RptAssistants and
    ''' the assistant text and hidden code. It warns and returns False on a duplicate or an empty
    ''' name.
    ''' </summary>
    Private Function AddAssistants() As Boolean
        Try
            Dim dt = New DataTable()

            dt.Columns.Add("DOC_NAME")
            dt.Columns.Add("DO_CODE")

            Dim lblAssistants As New Label
            Dim rowAssistantsCode As New HtmlInputHidden

            For I As Integer = 0 To RptAssistants.Items.Count - 1
                lblAssistants = DirectCast(RptAssistants.Items(I).FindControl("lblAssistants"), Label)
                rowAssistantsCode = DirectCast(RptAssistants.Items(I).FindControl("rptAssistantsCode"), HtmlInputHidden)

                If rowAssistantsCode.Value = hidAssistantsCode.Value And TxtAssistants.Value.Trim <> "" Then
                    RunScript("ShowError('Warning','Assistant Already Selected');")
                    Return False
                Else
                    dt.Rows.Add(lblAssistants.Text, rowAssistantsCode.Value)
                End If
            Next

            If TxtAssistants.Value.Trim <> "" Then
                dt.Rows.Add(TxtAssistants.Value.Trim, hidAssistantsCode.Value)
            Else
                RunScript("ShowError('Warning','Enter Valid Assistant Name.');")
                Return False
            End If

            RptAssistants.DataSource = dt
            RptAssistants.DataBind()

            Return True
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Requires a hidden assistant code before adding. The inputs are cleared afterwards even when
    ''' AddAssistants rejected the entry.
    ''' </summary>
    Protected Sub BtnAssistants_ServerClick(sender As Object, e As EventArgs) Handles BtnAssistants.ServerClick
        Try
            If hidAssistantsCode.Value <> String.Empty Then
                AddAssistants()
                TxtAssistants.Value = String.Empty
                hidAssistantsCode.Value = String.Empty
                RunScript("$('#TxtAssistants').focus();")
            Else
                RunScript("ShowError('Warning','Enter Valid Assistants Name.');")

                Return
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other add buttons, this one tests the typed procedure name rather than the hidden
    ''' code. An entry with text but no code reaches AddProcedure, which then shows its own warning.
    ''' </summary>
    Protected Sub BtnNameofProcd_ServerClick(sender As Object, e As EventArgs) Handles BtnNameofProcd.ServerClick
        Try
            If txtNameofProcedure.Value <> String.Empty Then
                AddProcedure()
                txtNameofProcedure.Value = String.Empty
                hidProcedureCOde.Value = String.Empty
                RunScript("$('#txtNameofProcedure').focus();")
            Else
                RunScript("ShowError('Warning','Enter name of procedure.');")
                Return
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Appends the pending procedure. The duplicate test compares codes only, with no text
    ''' condition, so an existing row with an empty code also matches an empty pending code and
    ''' shows "Procedure Already Selected".
    ''' </summary>
    Private Function AddProcedure() As Boolean
        Try
            Dim dt = New DataTable()

            dt.Columns.Add("SRC_DESC")
            dt.Columns.Add("SR_CODE")

            Dim lblProcedure As New Label
            Dim rowProcedureCode As New HtmlInputHidden

            For I As Integer = 0 To rptProcedure.Items.Count - 1
                lblProcedure = DirectCast(rptProcedure.Items(I).FindControl("lblProcedure"), Label)
                rowProcedureCode = DirectCast(rptProcedure.Items(I).FindControl("HidProcdCode"), HtmlInputHidden)

                If rowProcedureCode.Value = hidProcedureCOde.Value Then
                    RunScript("ShowError('Warning','Procedure Already Selected');")
                    Return False
                Else
                    dt.Rows.Add(lblProcedure.Text, rowProcedureCode.Value)
                End If
            Next

            ' When the code is empty only a warning is shown. The existing rows are still rebound
            ' unchanged and the function goes on to return True.
            If hidProcedureCOde.Value <> String.Empty Then
                dt.Rows.Add(txtNameofProcedure.Value.Trim, hidProcedureCOde.Value)
            Else
                RunScript("ShowError('Warning','Enter Valid Procedure Name.');")
            End If

            rptProcedure.DataSource = dt
            rptProcedure.DataBind()

            Return True
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Requires a hidden surgeon code, calls AddSurgeon, then clears both inputs and refocuses the
    ''' surgeon box, whatever AddSurgeon returned.
    ''' </summary>
    Protected Sub BtnSurgeon_ServerClick(sender As Object, e As EventArgs) Handles BtnSurgeon.ServerClick
        Try
            If hidSurgenCode.Value <> String.Empty Then
                AddSurgeon()
                TxtSurgeon.Value = String.Empty
                hidSurgenCode.Value = String.Empty
                RunScript("$('#TxtSurgeon').focus();")
            Else
                RunScript("ShowError('Warning','Enter Valid Surgeon Name.');")
                Return
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

#Region "Airway"

    ''' <summary>
    ''' Airway entries carry a third column, the size. It is copied from each row's LblImplantsSize
    ''' label and, for the new entry, taken untrimmed from TxtSize. The duplicate test looks only at
    ''' the airway code, so the same airway with a different size is still rejected.
    ''' </summary>
    Private Function AddAirway() As Boolean
        Try
            Dim dt = New DataTable()

            dt.Columns.Add("Ai_DESC")
            dt.Columns.Add("Ai_CODE")
            dt.Columns.Add("AI_SIZE")

            Dim lblImplants As New Label
            Dim rowImplantsCode As New HtmlInputHidden
            Dim LblImplantsSize As New Label

            For I As Integer = 0 To RptImplants.Items.Count - 1
                lblImplants = DirectCast(RptImplants.Items(I).FindControl("lblImplants"), Label)
                rowImplantsCode = DirectCast(RptImplants.Items(I).FindControl("rptImplantsCode"), HtmlInputHidden)
                LblImplantsSize = DirectCast(RptImplants.Items(I).FindControl("LblImplantsSize"), Label)

                If rowImplantsCode.Value = hidImplantsCode.Value And TxtImplants.Value.Trim <> "" Then
                    RunScript("ShowError('Warning','Airway Already Selected');")
                    Return False
                Else
                    dt.Rows.Add(lblImplants.Text, rowImplantsCode.Value, LblImplantsSize.Text)
                End If
            Next

            If TxtImplants.Value.Trim <> "" Then
                ' The size is stored as text. Save later sends the label text as AI_SIZE, so
                ' whatever was typed into TxtSize is what gets saved.
                dt.Rows.Add(TxtImplants.Value.Trim, hidImplantsCode.Value, TxtSize.Value)
            Else
                RunScript("ShowError('Warning','Enter Valid Airway.');")
                Return False
            End If

            RptImplants.DataSource = dt
            RptImplants.DataBind()

            Return True
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears TxtSize as well as the name and code, so the next airway does not inherit the
    ''' previous size.
    ''' </summary>
    Protected Sub BtnImplants_ServerClick(sender As Object, e As EventArgs) Handles BtnImplants.ServerClick
        Try
            If hidImplantsCode.Value <> String.Empty Then
                AddAirway()
                TxtImplants.Value = String.Empty
                hidImplantsCode.Value = String.Empty
                TxtSize.Value = ""
                RunScript("$('#TxtImplants').focus();")
            Else
                RunScript("ShowError('Warning','Enter Valid Airway Name.');")
                Return
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes airway rows by code and keeps the size column of the remaining rows. Every row with
    ''' the matching code goes, whatever its size.
    ''' </summary>
    Protected Sub RptImplants_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptImplants.ItemCommand
        Try
            If e.CommandName = "DeleteRow" Then
                Dim dt = New DataTable()

                dt.Columns.Add("Ai_DESC")
                dt.Columns.Add("Ai_CODE")
                dt.Columns.Add("AI_SIZE")

                Dim lblImplants As New Label
                Dim rowImplantsCode As New HtmlInputHidden
                Dim LblImplantsSize As New Label

                For I As Integer = 0 To RptImplants.Items.Count - 1
                    lblImplants = DirectCast(RptImplants.Items(I).FindControl("lblImplants"), Label)
                    rowImplantsCode = DirectCast(RptImplants.Items(I).FindControl("rptImplantsCode"), HtmlInputHidden)
                    LblImplantsSize = DirectCast(RptImplants.Items(I).FindControl("LblImplantsSize"), Label)

                    If rowImplantsCode.Value <> e.CommandArgument.ToString() Then
                        dt.Rows.Add(lblImplants.Text, rowImplantsCode.Value, LblImplantsSize.Text)
                    End If
                Next

                RptImplants.DataSource = dt
                RptImplants.DataBind()
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

#Region "IVAccess"

    ''' <summary>
    ''' Appends the pending IV access entry to the list rebuilt from rptIVAccess. Its duplicate and
    ''' empty-text rules are the same as the anaesthesia list. Column names IV_DESC and IV_CODE must
    ''' match rptIVAccess_ItemCommand.
    ''' </summary>
    Private Function AddIvAccess() As Boolean
        Try
            Dim dt = New DataTable()

            dt.Columns.Add("IV_DESC")
            dt.Columns.Add("IV_CODE")

            Dim lblIVAccess As New Label
            Dim hdnIVAccessCode As New HtmlInputHidden

            For I As Integer = 0 To rptIVAccess.Items.Count - 1
                lblIVAccess = DirectCast(rptIVAccess.Items(I).FindControl("lblIVAccess"), Label)
                hdnIVAccessCode = DirectCast(rptIVAccess.Items(I).FindControl("hdnIVAccessCode"), HtmlInputHidden)

                If hdnIVAccessCode.Value = hidIvAccessCode.Value And txtIVAccess.Value.Trim <> "" Then
                    RunScript("ShowError('Warning','IV Access Already Selected');")
                    Return False
                Else
                    dt.Rows.Add(lblIVAccess.Text, hdnIVAccessCode.Value)
                End If
            Next

            If txtIVAccess.Value.Trim <> "" Then
                dt.Rows.Add(txtIVAccess.Value.Trim, hidIvAccessCode.Value)
            Else
                RunScript("ShowError('Warning','Enter Valid IV Access.');")
                Return False
            End If

            rptIVAccess.DataSource = dt
            rptIVAccess.DataBind()

            Return True
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Requires a hidden IV access code, adds the entry, then clears the inputs and refocuses the
    ''' IV access box.
    ''' </summary>
    Protected Sub btnIVAccess_ServerClick(sender As Object, e As EventArgs) Handles btnIVAccess.ServerClick
        Try
            If hidIvAccessCode.Value <> String.Empty Then
                AddIvAccess()
                txtIVAccess.Value = String.Empty
                hidIvAccessCode.Value = String.Empty
                RunScript("$('#txtIVAccess').focus();")
            Else
                RunScript("ShowError('Warning','Enter Valid IV Access Name.');")

                Return
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Removes IV access rows whose hidden code equals the command argument. Every matching row is
    ''' dropped.
    ''' </summary>
    Protected Sub rptIVAccess_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles rptIVAccess.ItemCommand
        Try
            If e.CommandName = "DeleteRow" Then
                Dim dt = New DataTable()

                dt.Columns.Add("IV_DESC")
                dt.Columns.Add("IV_CODE")

                Dim lblIVAccess As New Label
                Dim hdnIVAccessCode As New HtmlInputHidden

                For I As Integer = 0 To rptIVAccess.Items.Count - 1
                    lblIVAccess = DirectCast(rptIVAccess.Items(I).FindControl("lblIVAccess"), Label)
                    hdnIVAccessCode = DirectCast(rptIVAccess.Items(I).FindControl("hdnIVAccessCode"), HtmlInputHidden)

                    If hdnIVAccessCode.Value <> e.CommandArgument.ToString() Then
                        dt.Rows.Add(lblIVAccess.Text, hdnIVAccessCode.Value)
                    End If
                Next

                rptIVAccess.DataSource = dt
                rptIVAccess.DataBind()
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

#Region "Regional"

    ''' <summary>
    ''' Each regional row pairs a technique with a medication, and either half may be blank. The
    ''' existing rows are copied and the pending pair is appended if at least one text is filled.
    ''' The function returns False after a warning if either non-blank half duplicates an existing
    ''' code.
    ''' </summary>
    Private Function AddRegional() As Boolean
        Try
            Dim dt = New DataTable()

            dt.Columns.Add("RE_DESCTECH")
            dt.Columns.Add("RE_CODETECH")

            dt.Columns.Add("RE_DESCMED")
            dt.Columns.Add("RE_CODEMED")

            Dim lblTechnique As New Label
            Dim hdnTechniqueCode As New HtmlInputHidden

            Dim LblMedication As New Label
            Dim hdnMedicationCode As New HtmlInputHidden

            For I As Integer = 0 To rptRegional.Items.Count - 1
                lblTechnique = DirectCast(rptRegional.Items(I).FindControl("lblTechnique"), Label)
                hdnTechniqueCode = DirectCast(rptRegional.Items(I).FindControl("hdnTechniqueCode"), HtmlInputHidden)
                LblMedication = DirectCast(rptRegional.Items(I).FindControl("LblMedication"), Label)
                hdnMedicationCode = DirectCast(rptRegional.Items(I).FindControl("hdnMedicationCode"), HtmlInputHidden)

                ' The technique is checked before the medication. Example: an existing row (T1,
                ' M1) and pending (T1, M2) gives "Technique Already Selected". A pending (blank,
                ' M1) skips the technique test because its text is empty, then fails on the
                ' medication test.
                If hdnTechniqueCode.Value = hidTechniqueCode.Value And txtTechnique.Value.Trim <> "" Then
                    RunScript("ShowError('Warning','Technique Already Selected');")
                    Return False
                ElseIf hdnMedicationCode.Value = hidMedicationCode.Value And txtMedication.Value.Trim <> "" Then
                    RunScript("ShowError('Warning','Medication Already Selected');")
                    Return False
                Else
                    dt.Rows.Add(lblTechnique.Text, hdnTechniqueCode.Value, LblMedication.Text, hdnMedicationCode.Value)
                End If
            Next

            ' With only one text filled, the other half is stored as empty text with whatever its
            ' hidden code holds. Save then sends that code as it is.
            If txtTechnique.Value.Trim <> "" Or txtMedication.Value.Trim <> "" Then
                dt.Rows.Add(txtTechnique.Value.Trim, hidTechniqueCode.Value, txtMedication.Value.Trim, hidMedicationCode.Value)
            Else
                RunScript("ShowError('Warning','Enter Valid data.');")
                Return False
            End If

            rptRegional.DataSource = dt
            rptRegional.DataBind()

            Return True
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Either code is enough to try an add. All four inputs are cleared afterwards and focus goes
    ''' back to the technique box.
    ''' </summary>
    Protected Sub btnRegional_ServerClick(sender As Object, e As EventArgs) Handles btnRegional.ServerClick
        Try
            If hidTechniqueCode.Value <> String.Empty Or hidMedicationCode.Value <> String.Empty Then
                AddRegional()
                txtTechnique.Value = String.Empty
                txtMedication.Value = ""
                hidTechniqueCode.Value = ""
                hidMedicationCode.Value = String.Empty
                RunScript("$('#txtTechnique').focus();")
            Else
                RunScript("ShowError('Warning','Enter Valid data.');")
                Return
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Regional rows have no single key, because two rows can share a technique or a medication and
    ''' either code can be blank. The row is removed by repeater position instead.
    ''' </summary>
    Protected Sub rptRegional_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles rptRegional.ItemCommand
        Try
            If e.CommandName = "DeleteRow" Then
                Dim dt = New DataTable()

                dt.Columns.Add("RE_DESCTECH")
                dt.Columns.Add("RE_CODETECH")

                dt.Columns.Add("RE_DESCMED")
                dt.Columns.Add("RE_CODEMED")

                Dim lblTechnique As New Label
                Dim hdnTechniqueCode As New HtmlInputHidden

                Dim LblMedication As New Label
                Dim hdnMedicationCode As New HtmlInputHidden

                For I As Integer = 0 To rptRegional.Items.Count - 1
                    lblTechnique = DirectCast(rptRegional.Items(I).FindControl("lblTechnique"), Label)
                    hdnTechniqueCode = DirectCast(rptRegional.Items(I).FindControl("hdnTechniqueCode"), HtmlInputHidden)
                    LblMedication = DirectCast(rptRegional.Items(I).FindControl("LblMedication"), Label)
                    hdnMedicationCode = DirectCast(rptRegional.Items(I).FindControl("hdnMedicationCode"), HtmlInputHidden)

                    ' Example: with three rows and the delete clicked on the second (ItemIndex 1),
                    ' rows 0 and 2 are kept in their original order.
                    If I <> e.Item.ItemIndex Then
                        dt.Rows.Add(lblTechnique.Text, hdnTechniqueCode.Value, LblMedication.Text, hdnMedicationCode.Value)
                    End If
                Next

                rptRegional.DataSource = dt
                rptRegional.DataBind()
            End If
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region

#Region "New,Save,Delete,Cancel"

    ''' <summary>
    ''' Starts a blank record. hidCode becomes "0" so a later Save creates a new record rather than
    ''' updating one, and hdnNew is set to "N". Client scripts clear and enable the inputs, and
    ''' every list repeater is emptied.
    ''' </summary>
    Protected Sub BtnNew_ServerClick(sender As Object, e As EventArgs) Handles BtnNew.ServerClick
        Try
            Dim dt As New DataTable
            ' The integer assignment is converted to the string "0". Save's Val call turns it back
            ' into 0.
            hidCode.Value = 0
            hdnNew.Value = "N"

            RunScript("$('#hidCode').val('0');")
            RunScript(" $('input[type=checkbox]').prop('checked',false);", True)
            ' This block is registered without a document-ready wrapper, unlike its neighbours. It
            ' enables every input, swaps which toolbar buttons are usable and blanks all selects
            ' and text areas.
            RunScript(" $('Select,textarea,input').removeAttr('disabled'); $('#BtnNew,#BtnEdit,#BtnPreview,#btnMonitor').attr('disabled', 'disabled'); $('#BtnSave,#BtnCancel').removeAttr('disabled');$('.ForDisable').removeAttr('disabled');$('Select,textarea').val('');")
            RunScript("$('#BtnDelete').attr('disabled', 'disabled');", True)
            RunScript("$('input[type=text][class=ClsText]').val('');", True)
            RunScript("$('input[type=text][class=ClsTextClear]').val('');", True)
            RunScript("$('#imgMenuSelector').hide();", True)

            RptAssistants.DataSource = dt
            RptAssistants.DataBind()

            rptSurgeon.DataSource = dt
            rptSurgeon.DataBind()

            RptAnaesthasia.DataSource = dt
            RptAnaesthasia.DataBind()

            RptImplants.DataSource = dt
            RptImplants.DataBind()

            rptProcedure.DataSource = dt
            rptProcedure.DataBind()

            rptIVAccess.DataSource = dt
            rptIVAccess.DataBind()

            rptRegional.DataSource = dt
            rptRegional.DataBind()

            ' Resets the date and times to now, in the same patterns Page_Load uses, so Save can
            ' parse them.
            txtDate.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
            txtTimeFrom.Value = DateTime.Now.ToString("hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)
            txtTimeTo.Value = DateTime.Now.ToString("hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)

        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Leaves edit mode. The repeaters are emptied, the inputs are disabled and the stored data is
    ''' reloaded. hidCode is kept, so LoadAneasthesiaRecord reloads the record that was being
    ''' viewed, or looks up with code 0 after a New.
    ''' </summary>
    Protected Sub BtnCancel_ServerClick(sender As Object, e As EventArgs) Handles BtnCancel.ServerClick
        Try
            RptAssistants.DataSource = New DataTable
            RptAssistants.DataBind()

            rptSurgeon.DataSource = New DataTable
            rptSurgeon.DataBind()

            RptAnaesthasia.DataSource = New DataTable
            RptAnaesthasia.DataBind()

            RptImplants.DataSource = New DataTable
            RptImplants.DataBind()

            rptProcedure.DataSource = New DataTable
            rptProcedure.DataBind()

            rptIVAccess.DataSource = New DataTable
            rptIVAccess.DataBind()

            rptRegional.DataSource = New DataTable
            rptRegional.DataBind()

            ' The history menu selector is shown again only when a record code is held.
            ' LoadPreviousData may hide it again if the patient has no records.
            If hidCode.Value <> "" Then
                RunScript("$('#imgMenuSelector').show();", True)
            End If

            ' Clears the new/edit marker that BtnNew ("N") and Save ("E") set.
            hdnNew.Value = ""
            RunScript("$('Select,textarea,input').attr('disabled', 'disabled')", True)
            RunScript(" $('#BtnNew,#BtnEdit,#BtnDelete,#BtnPreview').removeAttr('disabled');", True)
            RunScript("window.parent.$('#divPageLoad').hide();", True)
            LoadPreviousData()
            LoadAneasthesiaRecord()
        Catch ex As Exception
            Dim ObjGenFun As New GenFunction
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Validates the form, copies its fields and every repeater list into DTOs and saves them in
    ''' one call. On success it refreshes the history list and switches the page to edit mode on the
    ''' returned code. Only the date and the presence of a surgeon are validated here.
    ''' </summary>
    Private Function Save() As Boolean
        Dim objAnaeRec As New Cylaza.Mediware.CAS.Core.AnasthesiaRecordDto
        Dim objOpNotesDto As New Cylaza.Mediware.CAS.Core.OperationNotesDto
        Dim ObjOPNotesBLL As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL
        Dim objGenFun As New GenFunction

        Dim lSurgeonList As New List(Of Cylaza.Mediware.CAS.Core.OPNotesSurgeonDto)
        Dim lAssistantsList As New List(Of Cylaza.Mediware.CAS.Core.OPNotesAssistDto)
        Dim lAnaesthasiaList As New List(Of Cylaza.Mediware.CAS.Core.OPNotesAnasthDto)
        Dim lProcedureList As New List(Of Cylaza.Mediware.CAS.Core.OPProceduresDto)
        Dim lAirwayList As New List(Of Cylaza.Mediware.CAS.Core.AnasthesiaAirwayDto)
        Dim ivAccessList As New List(Of Cylaza.Mediware.CAS.Core.AnasthesiaIVAccsessDto)
        Dim regionalList As New List(Of Cylaza.Mediware.CAS.Core.AnasthesiaRegionalDto)
        Try
            ' Only emptiness is checked here. A non-empty date in the wrong format is left to
            ' ConvertToDate.
            If txtDate.Value.Trim = "" Then
                RunScript("ShowError('Warning','Enter date of Anaesthesia.');")
                txtDate.Focus()
                Return False
            End If
            ' At least one surgeon row is required. Other lists may be empty.
            If rptSurgeon.Items.Count < 1 Then
                RunScript("ShowError('Warning','Select Surgeons.');")
                TxtSurgeon.Focus()
                Return False
            End If

            ' Patient, admission, visit and doctor identifiers come from the request (query
            ' string, form, cookies or server variables), not from form inputs. The page must be
            ' opened with these values for the record to be linked.
            objAnaeRec.DO_CODE = Request("DoCode")
            objAnaeRec.PT_NO = Request("Pt_No")
            objAnaeRec.IP_NO = Request("IPNo")
            objAnaeRec.OPIP = Request("OPIP")
            objAnaeRec.VSC_SLNO = Request("VisitNo")
            objAnaeRec.DP_CODE = hidDeptCode.Value
            objAnaeRec.US_CODE = Session("usercode")

            ' The date text must match "dd/MM/yyyy hh:mm:ss tt", the pattern Page_Load, BtnNew and
            ' LoadAneasthesiaRecord write into txtDate.
            objGenFun.ConvertToDate(txtDate.Value, objAnaeRec.AN_DATE, "dd/MM/yyyy hh:mm:ss tt")

            objAnaeRec.ORNO = ddlORNo.SelectedValue
            objAnaeRec.NPOSTATUS = txtNPOStatus.Value
            objAnaeRec.PHSTATUS = ddlPhysical.SelectedValue

            ' Only a time is typed. Today's date is prefixed to it before parsing. Example:
            ' txtTimeFrom "02:15:00 PM" becomes "<today dd/MM/yyyy> 02:15:00 PM", so the stored
            ' time always carries the save date rather than the anaesthesia date.
            objGenFun.ConvertToDate(Date.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " " & txtTimeFrom.Value, objAnaeRec.AN_TIMEFROM, "dd/MM/yyyy hh:mm:ss tt")
            objGenFun.ConvertToDate(Date.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & " " & txtTimeTo.Value, objAnaeRec.AN_TIMETO, "dd/MM/yyyy hh:mm:ss tt")
            ' These monitoring-style fields are saved blank and PO_CODE as 0 on the main record.
            ' SaveMonitoring carries fields with the same names for each monitoring entry.
            objAnaeRec.INCISION = ""
            objAnaeRec.ECG = ""
            objAnaeRec.NIBP = ""
            objAnaeRec.ARTBP = ""
            objAnaeRec.PULSE = ""
            objAnaeRec.PNS = ""
            objAnaeRec.VENTILATOR = ""
            objAnaeRec.TIDALVOLUME = ""
            objAnaeRec.FREQUENCY = ""
            objAnaeRec.PO_CODE = 0
            objAnaeRec.FLUIDS = ""
            objAnaeRec.TORNIQUET = ""
            objAnaeRec.LARYNGOSCOPY = txtLaryngoscopy.Value
            objAnaeRec.AIRWAY_PACK = txtPack.Value
            objAnaeRec.REGIONAL_DETAILS = txtRegionalDetails.Value

            objAnaeRec.BLOODLOSS = txtEstimated.Value
            objAnaeRec.DURSURGERY = txtDurationSurgery.Value
            objAnaeRec.DURANAESTHASIA = txtDurationAnaesthesia.Value
            objAnaeRec.SPECIALINSTRUCT = txtSpecialInstructions.Value
            objAnaeRec.INTRAOP_INVEST = txtInvestigations.Value
            objAnaeRec.INTRAOP_COURSE = txtIntraoperative.Value

            objAnaeRec.DURSURGERY_UNIT = ddlDurationSurgery.SelectedValue
            objAnaeRec.DURANAESTHASIA_UNIT = ddlDurationAnaesthesia.SelectedValue
            objAnaeRec.BLOOD_UNIT = ddlEstimated.SelectedValue
            objAnaeRec.AN_MEDICINE = txtoldMedication.Value

            ' Builds the surgeon list in display order, with slno set to the zero-based row index.
            ' The same DTO shape is used for assistants, with SURGASST set to 2 for surgeons and 3
            ' for assistants.
            With rptSurgeon
                For i As Integer = 0 To rptSurgeon.Items.Count - 1
                    Dim objSurgeon As New Cylaza.Mediware.CAS.Core.OPNotesSurgeonDto
                    objSurgeon.slno = i
                    objSurgeon.asst_code = CType(.Items(i).FindControl("rptSurgeonCode"), HtmlInputHidden).Value
                    objSurgeon.asst_name = CType(.Items(i).FindControl("lblSurgeon"), Label).Text
                    objSurgeon.SURGASST = 2
                    objSurgeon.us_code = objAnaeRec.US_CODE
                    lSurgeonList.Add(objSurgeon)
                Next
            End With

            With RptAssistants
                For i As Integer = 0 To RptAssistants.Items.Count - 1
                    Dim objAssistant As New Cylaza.Mediware.CAS.Core.OPNotesAssistDto
                    objAssistant.slno = i
                    objAssistant.asst_code = CType(.Items(i).FindControl("rptAssistantsCode"), HtmlInputHidden).Value
                    objAssistant.asst_name = CType(.Items(i).FindControl("lblAssistants"), Label).Text
                    objAssistant.SURGASST = 3
                    objAssistant.us_code = objAnaeRec.US_CODE
                    lAssistantsList.Add(objAssistant)
                Next
            End With

            With RptAnaesthasia
                For i As Integer = 0 To RptAnaesthasia.Items.Count - 1
                    Dim objAnaesthasia As New Cylaza.Mediware.CAS.Core.OPNotesAnasthDto
                    objAnaesthasia.slno = i
                    objAnaesthasia.aneasth_code = CType(.Items(i).FindControl("rptAnaesthasiaCode"), HtmlInputHidden).Value
                    objAnaesthasia.aneasth_name = CType(.Items(i).FindControl("lblAnaesthasia"), Label).Text
                    objAnaesthasia.us_code = objAnaeRec.US_CODE
                    lAnaesthasiaList.Add(objAnaesthasia)
                Next
            End With

            ' Only the procedure code is sent. The displayed procedure name is not copied into the
            ' DTO.
            With rptProcedure
                For i As Integer = 0 To rptProcedure.Items.Count - 1
                    Dim objproc As New Cylaza.Mediware.CAS.Core.OPProceduresDto
                    objproc.opn_SLNO = i
                    objproc.SR_CODE = CType(.Items(i).FindControl("HidProcdCode"), HtmlInputHidden).Value
                    objproc.us_code = objAnaeRec.US_CODE
                    lProcedureList.Add(objproc)
                Next
            End With

            With rptIVAccess
                For i As Integer = 0 To rptIVAccess.Items.Count - 1
                    Dim objIVAccess As New Cylaza.Mediware.CAS.Core.AnasthesiaIVAccsessDto
                    objIVAccess.IV_ACODE = CType(.Items(i).FindControl("hdnIVAccessCode"), HtmlInputHidden).Value
                    ivAccessList.Add(objIVAccess)
                Next
            End With

            ' Both codes are sent for each regional row, and either may be empty when only one
            ' half was entered.
            With rptRegional
                For i As Integer = 0 To rptRegional.Items.Count - 1
                    Dim objRegional As New Cylaza.Mediware.CAS.Core.AnasthesiaRegionalDto
                    objRegional.RE_CODEMED = CType(.Items(i).FindControl("hdnMedicationCode"), HtmlInputHidden).Value
                    objRegional.RE_CODETECH = CType(.Items(i).FindControl("hdnTechniqueCode"), HtmlInputHidden).Value
                    regionalList.Add(objRegional)
                Next
            End With

            ' The airway size is taken from the label text, which is what TxtSize held when the
            ' row was added.
            With RptImplants
                For i As Integer = 0 To RptImplants.Items.Count - 1
                    Dim objAirway As New Cylaza.Mediware.CAS.Core.AnasthesiaAirwayDto
                    objAirway.AI_CODE = CType(.Items(i).FindControl("rptImplantsCode"), HtmlInputHidden).Value
                    objAirway.AI_SIZE = CType(.Items(i).FindControl("LblImplantsSize"), Label).Text
                    lAirwayList.Add(objAirway)
                Next
            End With

            objOpNotesDto.OPNotesSurgeonList = lSurgeonList
            objOpNotesDto.OPNotesAssistList = lAssistantsList
            objOpNotesDto.OPNotesanasthList = lAnaesthasiaList
            objOpNotesDto.OPProcedureList = lProcedureList

            objOpNotesDto.AnasthesiaAirwaylist = lAirwayList
            objOpNotesDto.AnasthesiaIVAccsessList = ivAccessList
            objOpNotesDto.AnasthesiaRegionalList = regionalList

            ' An empty or non-numeric hidCode becomes 0 through Val. The returned id is used as
            ' the record code from then on, and 0 is treated as failure.
            Dim newID As Long = ObjOPNotesBLL.SaveAnasthesiaRecord(objAnaeRec, objOpNotesDto, CLng(Val(hidCode.Value)))
            ' Reloads the history list and then stores the new code. LoadPreviousData therefore
            ' runs with the previous hidCode, and hdnChanged is reset by both LoadPreviousData and
            ' the lines below.
            If newID <> 0 Then
                RunScript("ShowError('Info','Data Saved Successfully');")
                LoadPreviousData()
                hdnNew.Value = "E"
                hidCode.Value = newID
                hdnChanged.Value = "0"
                RunScript(" $('#btnMonitor').removeAttr('disabled');", True)
                RunScript("$('#hdnChanged').val('0')", True)
            Else
                RunScript("ShowError('Error','Failed to Save.');")
                Return False
            End If

        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to Save.');")
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Fetches one record header for the patient context and the current hidCode (0 when empty) and
    ''' fills every input from it. Each detail list is then loaded by the record's code. When
    ''' nothing is found, hidCode is cleared so later calls and Save treat the form as new.
    ''' </summary>
    Private Function LoadAneasthesiaRecord() As Boolean
        Dim ObjOPNotesBLL As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL
        Dim dtEMR As New DataTable
        Dim ObjGenFun As New GenFunction

        Try
            ' Request("pt_no") and Request("DoCode") are read here, while Save reads "Pt_No".
            ' Request lookups ignore case, so both name the same parameter.
            dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecord(Request("pt_no"), CLng(Val(hidCode.Value)), Request("DoCode"), Request("IPNo"), Request("VisitNo"))

            If dtEMR.Rows.Count > 0 Then
                ' hidCode is set before the detail queries so they use the code of the record
                ' actually returned, even when hidCode was empty or 0 on entry.
                hidCode.Value = dtEMR.Rows(0)("AN_CODE")

                RunScript("$('#hidCode').val('" & dtEMR.Rows(0)("AN_CODE") & "');")
                ' Concatenating with "" turns a DBNull column into an empty string. The dropdown
                ' is then set to the value "".
                ddlORNo.SelectedValue = dtEMR.Rows(0)("ORNO") & ""
                txtNPOStatus.Value = dtEMR.Rows(0)("NPOSTATUS") & ""
                ddlPhysical.SelectedValue = dtEMR.Rows(0)("PHSTATUS") & ""

                ' Null dates are skipped, so the defaults from Page_Load or BtnNew stay in those
                ' boxes.
                If Not IsDBNull(dtEMR.Rows(0)("AN_DATE")) Then
                    txtDate.Value = ObjGenFun.GetDateString(dtEMR.Rows(0)("AN_DATE"), "dd/MM/yyyy hh:mm:ss tt")
                End If

                If Not IsDBNull(dtEMR.Rows(0)("AN_TIMEFROM")) Then
                    txtTimeFrom.Value = ObjGenFun.GetDateString(dtEMR.Rows(0)("AN_TIMEFROM"), "hh:mm:ss tt")
                End If

                If Not IsDBNull(dtEMR.Rows(0)("AN_TIMETO")) Then
                    txtTimeTo.Value = ObjGenFun.GetDateString(dtEMR.Rows(0)("AN_TIMETO"), "hh:mm:ss tt")
                End If

                ' Flags are stored as "Y". Any other value, including null, unchecks the box.
                optIncision.Checked = (dtEMR.Rows(0)("INCISION") & "") = "Y"
                chkECG.Checked = (dtEMR.Rows(0)("ECG") & "") = "Y"
                chkNIBP.Checked = (dtEMR.Rows(0)("NIBP") & "") = "Y"
                chkARTBP.Checked = (dtEMR.Rows(0)("ARTBP") & "") = "Y"
                chkPULSE.Checked = (dtEMR.Rows(0)("PULSE") & "") = "Y"
                chkPNS.Checked = (dtEMR.Rows(0)("PNS") & "") = "Y"
                txtVentilator.Value = dtEMR.Rows(0)("VENTILATOR") & ""
                txtTidalVolume.Value = dtEMR.Rows(0)("TIDALVOLUME") & ""
                txtFrequency.Value = dtEMR.Rows(0)("FREQUENCY") & ""
                ' Example: a null PO_CODE becomes "" and then 0 through Val, which selects the
                ' "Select" item that Page_Load inserted with value "0".
                txtPosition.SelectedValue = Val(dtEMR.Rows(0)("PO_CODE") & "")
                txtFluids.Value = dtEMR.Rows(0)("FLUIDS") & ""
                txtTorniquet.Value = dtEMR.Rows(0)("TORNIQUET") & ""
                txtLaryngoscopy.Value = dtEMR.Rows(0)("LARYNGOSCOPY") & ""
                txtPack.Value = dtEMR.Rows(0)("AIRWAY_PACK") & ""
                txtRegionalDetails.Value = dtEMR.Rows(0)("REGIONAL_DETAILS") & ""

                txtEstimated.Value = dtEMR.Rows(0)("BLOODLOSS") & ""
                txtDurationSurgery.Value = dtEMR.Rows(0)("DURSURGERY") & ""
                txtDurationAnaesthesia.Value = dtEMR.Rows(0)("DURANAESTHASIA") & ""
                txtSpecialInstructions.Value = dtEMR.Rows(0)("SPECIALINSTRUCT") & ""
                txtInvestigations.Value = dtEMR.Rows(0)("INTRAOP_INVEST") & ""
                txtIntraoperative.Value = dtEMR.Rows(0)("INTRAOP_COURSE") & ""

                ddlDurationSurgery.SelectedValue = dtEMR.Rows(0)("DURSURGERY_UNIT") & ""
                ddlDurationAnaesthesia.SelectedValue = dtEMR.Rows(0)("DURANAESTHASIA_UNIT") & ""
                ddlEstimated.SelectedValue = dtEMR.Rows(0)("BLOOD_UNIT") & ""

                txtoldMedication.Value = dtEMR.Rows(0)("AN_MEDICINE") & ""
                'Surgeon
                dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecordDetails("SU", CLng(Val(hidCode.Value)))
                ' Each two-letter code asks GetAnaesthesiaRecordDetails for the list shown by the
                ' repeater bound right after it. The returned columns must carry the names that
                ' repeater's rows use, such as DOC_NAME and DO_CODE here.
                rptSurgeon.DataSource = dtEMR
                rptSurgeon.DataBind()
                'Assistants
                dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecordDetails("AS", CLng(Val(hidCode.Value)))
                RptAssistants.DataSource = dtEMR
                RptAssistants.DataBind()
                'Anaesthesia
                dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecordDetails("AN", CLng(Val(hidCode.Value)))
                RptAnaesthasia.DataSource = dtEMR
                RptAnaesthasia.DataBind()
                'Air way
                dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecordDetails("IM", CLng(Val(hidCode.Value)))
                RptImplants.DataSource = dtEMR
                RptImplants.DataBind()
                'Procedure
                dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecordDetails("PR", CLng(Val(hidCode.Value)))
                rptProcedure.DataSource = dtEMR
                rptProcedure.DataBind()
                'IV Access 
                dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecordDetails("IV", CLng(Val(hidCode.Value)))
                rptIVAccess.DataSource = dtEMR
                rptIVAccess.DataBind()
                'Regional 
                dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecordDetails("RE", CLng(Val(hidCode.Value)))
                rptRegional.DataSource = dtEMR
                rptRegional.DataBind()
            Else
                ' Leaves hidCode empty so LoadPreviousData marks the first listed date as active
                ' and Save sends 0.
                hidCode.Value = ""
            End If
        Catch ex As Exception
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        Return True
    End Function

    Protected Sub BtnSave_ServerClick(sender As Object, e As EventArgs) Handles BtnSave.ServerClick
        Save()
    End Sub


#End Region

#Region "Previous Data"

    ''' <summary>
    ''' Renders the patient's earlier anaesthesia records as a clickable date list in IPDateSelDiv.
    ''' Each entry carries its record code in a data-OTCode attribute, and the entry matching
    ''' hidCode is marked active. With no records, the panel is closed and Delete is disabled.
    ''' </summary>
    Private Sub LoadPreviousData()
        Dim ObjIPConsultBLL As New Cylaza.Mediware.CAS.Domain.IPConsultBLL
        Dim objInpatinetBll As New Cylaza.Mediware.CAS.Domain.InPatientBLL
        Dim ObjGenFun As New GenFunction
        Dim dtEMR As New DataTable
        Dim ObjOPNotesBLL As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL

        Dim html As String = ""
        Dim Date2 As String = ""
        Dim SelAttr As String = ""
        Dim i As Integer
        Try
            ' Reset here so that both Save and Cancel, which call this method, leave the form
            ' marked unchanged.
            hdnChanged.Value = "0"
            RunScript("$('#hdnChanged').val('0')", True)

            IPDateSelDiv.InnerHtml = ""
            ' The patient context is read from the request, in the same way as
            ' LoadAneasthesiaRecord, with an empty final argument.
            dtEMR = ObjOPNotesBLL.GetAnaesthesiaRecordDate(Request("pt_no"), Request("Docode"), Request("IPNo"), Request("VisitNo"), "")

            ' With no history, the panel's own close button is clicked through script and the
            ' method returns before building any HTML, leaving IPDateSelDiv empty.
            If dtEMR.Rows.Count = 0 Then
                RunScript("$('#btnCloseIPAdmission').click();", True)
                RunScript("$('#imgMenuSelector').hide();", True)
                BtnDelete.Disabled = True
                Return
            End If

            RunScript("$('#imgMenuSelector').show();", True)

            ' The markup uses only single quotes. That lets the same string be embedded inside the
            ' double-quoted script argument at the end without escaping.
            html = "<h2 style='margin: 0px; padding: 5px; color: white; font-size: 14px; " &
            "background-color: rgb(18, 18, 19);'>"
            html += "Anaesthesia Record"

            html += "<img id='btnCloseIPAdmission' src='../Img/whiteclose.png' style='cursor: pointer;"
            html += "float: right; background-color: black;' /></h2>"

            html += "<ul style='padding-left: 0px; margin-top: 0px;'>"
            For i = 0 To dtEMR.Rows.Count - 1
                SelAttr = ""
                ' A null code gives an empty attribute value. The value is written without quotes,
                ' so it holds only as long as codes contain no spaces.
                SelAttr = SelAttr & " data-OTCode=" & IIf(IsDBNull(dtEMR.Rows(i)("AN_CODE")), "", dtEMR.Rows(i)("AN_CODE"))
                ' An exact match with hidCode makes that entry active. Example: hidCode "35" and
                ' rows coded 40, 35, 30 highlight the second entry.
                If hidCode.Value <> "" AndAlso hidCode.Value = IIf(IsDBNull(dtEMR.Rows(i)("AN_CODE")), "", dtEMR.Rows(i)("AN_CODE")) Then
                    html += " <li class='IPMenuActive' " & SelAttr & ">"
                ElseIf Val(hidCode.Value) = 0 AndAlso i = 0 Then
                    html += " <li class='IPMenuActive' " & SelAttr & ">"
                Else
                    html += " <li id=" & i & "  " & SelAttr & ">"
                End If

                Date2 = ObjGenFun.GetDateString(dtEMR.Rows(i)("AN_DATE"), "dd MMM yyyy hh:mm:ss tt")
                html += "<span class='DClass'>" & Date2 & "</span> "

                html += "</li>"

            Next
            html += "</ul>"

            ' The HTML is set on the server control and also injected through script. The script
            ' copy runs after the page is ready, so the list appears in both full loads and
            ' partial updates.
            Me.IPDateSelDiv.InnerHtml = html
            RunScript(" $('#IPDateSelDiv').html(""" & html & """);", True)
        Catch ex As Exception
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

#Region "Monitoring"

    ''' <summary>
    ''' Page method for deleting a record by the "AnCode" key. It returns "True" or "False" from the
    ''' data layer, or "" when the key is missing, the code is not numeric or the delete throws.
    ''' </summary>
    <Web.Services.WebMethod()>
    Public Shared Function DeleteAnesthesiaRecord(paramData As Dictionary(Of String, String)) As String
        Dim ObjGenFun As New GenFunction
        Dim ObjOPBLL As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL
        Try
            Dim dRes As Boolean = ObjOPBLL.DeleteAnesthesiaRecord(CLng(paramData("AnCode")))
            Return CStr(dRes)
        Catch ex As Exception
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Page method that saves one monitoring entry from a key/value map. Every key read below must
    ''' be present, or the lookup throws and "" is returned. The keys match those GetMonitoring
    ''' returns, so a loaded entry can be posted back unchanged.
    ''' </summary>
    <Web.Services.WebMethod()>
    Public Shared Function SaveMonitoring(paramData As Dictionary(Of String, String)) As String
        Dim ObjGenFun As New GenFunction
        Dim ObjAnaestheticBll As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL
        Try
            Dim AnaestheticDto As New Cylaza.Mediware.CAS.Core.AnasthesiaMonitoringDto

            ' An empty time is skipped, leaving the DTO's default. Otherwise today's date is
            ' prefixed before parsing, as in Save. Example: "09:30:00 AM" is parsed as today at
            ' 9:30 in the morning.
            If paramData("TimeFrom") <> "" Then
                ObjGenFun.ConvertToDate(ObjGenFun.GetDateString(Date.Today, "dd/MM/yyyy") & " " & paramData("TimeFrom"), AnaestheticDto.TimeFrom, "dd/MM/yyyy hh:mm:ss tt")
            End If

            If paramData("TimeTo") <> "" Then
                ObjGenFun.ConvertToDate(ObjGenFun.GetDateString(Date.Today, "dd/MM/yyyy") & " " & paramData("TimeTo"), AnaestheticDto.TimeTo, "dd/MM/yyyy hh:mm:ss tt")
            End If

            ' Val turns an empty or non-numeric value into 0, so a missing Slno becomes 0 instead
            ' of throwing.
            AnaestheticDto.AN_CODE = CLng(Val(paramData("AN_CODE")))
            AnaestheticDto.Slno = CLng(Val(paramData("Slno")))
            AnaestheticDto.Medication = paramData("Medication")

            AnaestheticDto.INCISION = paramData("INCISION")
            AnaestheticDto.CLOSURE = paramData("CLOSURE")

            AnaestheticDto.ECG = paramData("ECG")
            AnaestheticDto.NIBP = paramData("NIBP")
            AnaestheticDto.ARTBP = paramData("ARTBP")
            AnaestheticDto.PULSE = paramData("PULSE")
            AnaestheticDto.PNS = paramData("PNS")

            AnaestheticDto.VENTILATOR = paramData("VENTILATOR")
            AnaestheticDto.TIDALVOLUME = paramData("TIDALVOLUME")
            AnaestheticDto.URINE = Val(paramData("URINE"))
            AnaestheticDto.FREQUENCY = paramData("FREQUENCY")
            ' CLng is used without Val here, so an empty or non-numeric PO_CODE throws and the
            ' method returns "" after logging.
            AnaestheticDto.PO_CODE = CLng(paramData("PO_CODE"))
            AnaestheticDto.FLUIDS = paramData("FLUIDS")
            AnaestheticDto.TORNIQUET = paramData("TORNIQUET")
            ' The record code and slno are passed again alongside the DTO. Whatever the data layer
            ' returns is sent to the caller as a string.
            Return CStr(ObjAnaestheticBll.SaveAnasthesiaMonitoring(AnaestheticDto, CLng(Val(paramData("Slno"))), CLng(Val(paramData("AN_CODE")))))
        Catch ex As Exception
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Page method that returns ready-made HTML listing the monitoring entries of the record named
    ''' by the "AnCode" key. Each entry shows its time range and carries its slno in
    ''' data-MonitorSlno. The entry matching "Slno" is active, or the first one when Slno is empty
    ''' or 0.
    ''' </summary>
    <Web.Services.WebMethod()>
    Public Shared Function LoadPreviousMonitorData(paramData As Dictionary(Of String, String)) As String
        Dim ObjIPConsultBLL As New Cylaza.Mediware.CAS.Domain.IPConsultBLL
        Dim objInpatinetBll As New Cylaza.Mediware.CAS.Domain.InPatientBLL
        Dim ObjGenFun As New GenFunction
        Dim dtEMR As New DataTable
        Dim ObjOPNotesBLL As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL

        Dim html As String = ""
        Dim Date2 As String = ""
        Dim Date3 As String = ""
        Dim SelAttr As String = ""
        Dim i As Integer
        Try
            ' slno 0 is passed for this listing. GetMonitoring passes the real slno to fetch a
            ' single entry.
            dtEMR = ObjOPNotesBLL.GetAnasthesiaMonitoring(paramData("AnCode"), 0)
            If dtEMR.Rows.Count > 0 Then
                html = "<h2 style='margin: 0px; padding: 5px; color: white; font-size: 14px; " &
            "background-color: rgb(18, 18, 19);'>"
                html += "Medication and Monitoring"
                html += "</h2>"
                html += "<ul style='padding-left: 0px; margin-top: 0px;'>"
                For i = 0 To dtEMR.Rows.Count - 1
                    SelAttr = ""
                    SelAttr = SelAttr & " data-MonitorSlno=" & IIf(IsDBNull(dtEMR.Rows(i)("SLNO")), "", dtEMR.Rows(i)("SLNO"))
                    ' The same "Slno" key must be present even for a first load. A missing key
                    ' throws and returns the no-data markup.
                    If paramData("Slno") <> "" AndAlso paramData("Slno") = IIf(IsDBNull(dtEMR.Rows(i)("SLNO")), "", dtEMR.Rows(i)("SLNO")) Then
                        html += " <li class='IPMenuActive' " & SelAttr & ">"
                    ElseIf Val(paramData("Slno")) = 0 AndAlso i = 0 Then
                        html += " <li class='IPMenuActive' " & SelAttr & ">"
                    Else
                        html += " <li id=" & i & "  " & SelAttr & ">"
                    End If

                    ' Times are shown without a date, in the same "hh:mm:ss tt" pattern that
                    ' SaveMonitoring parses back after prefixing today's date.
                    Date2 = ObjGenFun.GetDateString(dtEMR.Rows(i)("AMD_TIMEFROM"), "hh:mm:ss tt")
                    Date3 = ObjGenFun.GetDateString(dtEMR.Rows(i)("AMD_TIMETO"), "hh:mm:ss tt")
                    html += "<span class='DClass'>" & Date2 & "</span> To "
                    html += "<span class='DClass'>" & Date3 & "</span> "
                    html += "</li>"
                Next
                html += "</ul>"
            Else
                ' The same markup is returned on error, so the caller cannot tell an empty list
                ' from a failure.
                html = "<div style='padding:10px;'>No Data Found.</div>"
            End If
            Return html
        Catch ex As Exception
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "<div style='padding:10px;'>No Data Found.</div>"
        End Try
    End Function

    ''' <summary>
    ''' Page method that loads one monitoring entry by "AN_CODE" and "Slno" and returns its fields
    ''' under the key names SaveMonitoring reads, prefixing none of the stored column names. It
    ''' returns an empty dictionary when nothing matches or the lookup fails.
    ''' </summary>
    <Web.Services.WebMethod()>
    Public Shared Function GetMonitoring(paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim ObjGenFun As New GenFunction
        Dim ObjOPNotesBLL As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL
        Dim dtEMR As New DataTable
        Dim lEMR As New Collections.Generic.Dictionary(Of String, String)
        Try
            ' The record code is normalised through Val, so "abc" or "" becomes "0" before it is
            ' passed on as a string.
            dtEMR = ObjOPNotesBLL.GetAnasthesiaMonitoring(CStr(Val(paramData("AN_CODE"))), CLng(Val(paramData("Slno"))))
            If dtEMR.Rows.Count > 0 Then

                ' A null time leaves the key out entirely rather than adding an empty value. The
                ' caller must check for TimeFrom and TimeTo before reading them.
                If Not IsDBNull(dtEMR.Rows(0)("AMD_TIMEFROM")) Then
                    lEMR.Add("TimeFrom", ObjGenFun.GetDateString(dtEMR.Rows(0)("AMD_TIMEFROM"), "hh:mm:ss tt"))
                End If

                If Not IsDBNull(dtEMR.Rows(0)("AMD_TIMETO")) Then
                    lEMR.Add("TimeTo", ObjGenFun.GetDateString(dtEMR.Rows(0)("AMD_TIMETO"), "hh:mm:ss tt"))
                End If

                ' ToString on a DBNull column gives "", so the other keys are always present when
                ' a row was found.
                lEMR.Add("AN_CODE", dtEMR.Rows(0)("AN_CODE").ToString)
                lEMR.Add("Slno", dtEMR.Rows(0)("SLNO").ToString)
                lEMR.Add("Medication", dtEMR.Rows(0)("AMC_MEDICATION").ToString)

                lEMR.Add("INCISION", dtEMR.Rows(0)("AMC_INCISION").ToString)
                lEMR.Add("CLOSURE", dtEMR.Rows(0)("AMC_CLOSURE").ToString)

                lEMR.Add("ECG", dtEMR.Rows(0)("AMC_ECG").ToString)
                lEMR.Add("NIBP", dtEMR.Rows(0)("AMC_NIBP").ToString)
                lEMR.Add("ARTBP", dtEMR.Rows(0)("AMC_ARTBP").ToString)
                lEMR.Add("PULSE", dtEMR.Rows(0)("AMC_PULSE").ToString)
                lEMR.Add("PNS", dtEMR.Rows(0)("AMC_PNS").ToString)

                lEMR.Add("VENTILATOR", dtEMR.Rows(0)("AMC_VENTILATOR").ToString)
                lEMR.Add("TIDALVOLUME", dtEMR.Rows(0)("AMC_TIDALVOLUME").ToString)
                lEMR.Add("URINE", dtEMR.Rows(0)("AMN_URINE").ToString)
                lEMR.Add("FREQUENCY", dtEMR.Rows(0)("AMC_FREQUENCY").ToString)
                lEMR.Add("PO_CODE", dtEMR.Rows(0)("PO_CODE").ToString)
                lEMR.Add("FLUIDS", dtEMR.Rows(0)("AMC_FLUIDS").ToString)
                lEMR.Add("TORNIQUET", dtEMR.Rows(0)("AMC_TORNIQUET").ToString)
            End If

            ' The dictionary is returned as it stands. Empty means no matching entry.
            Return lEMR
        Catch ex As Exception
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return lEMR
        End Try
    End Function

#End Region

End Class
