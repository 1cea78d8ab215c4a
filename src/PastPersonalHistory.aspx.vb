Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web

Public Class EMR_PastPersonalHistory
    Inherits System.Web.UI.Page

    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents hdnChanged As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtOccupation As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents hidOccupationCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents dpMStatus As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents hidMaritalCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtSons As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtNoDaughters As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txthEducation As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtNoPregnacy As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents trObstetric As Global.System.Web.UI.HtmlControls.HtmlTableRow
    Protected WithEvents rdbPhysical As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents rdbPsycology As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents rdbSex As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents txtNotesOnPersonal As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents txtPastHistory As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents hidMode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Runs on every request. The first request checks the session and may lock the form. It then
    ''' fills the patient, marital status, personal history and past history fields. A postback only
    ''' sets the change flag.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim patientBll As New PatientBLL
        Dim objBLL As New PatientHistoryBLL

        Dim rsno As DataTable
        Dim lCount As Integer = 0
        Dim sLoadType As String = ""
        Dim objSettingsDto As DoctorSettingsDto
        Dim setBll As New SettingsBLL
        Dim drPrevious As DataRow

        ' The settings are read on postbacks too, but the only field used, LoadHistory, matters
        ' only on the first load.
        objSettingsDto = setBll.GetDoctorSettings(Request("DoCode"))

        If Not IsPostBack Then
            Dim clsgen As New GenFunction
            clsgen.CheckSession()
            ' This only registers a client script, so the fields below are still filled when the
            ' visit is locked and become read-only in the browser.
            DisableControls()
            Dim strptno As String
            Dim strVisitnum As String
            Dim strDoctorCode As String
            strptno = Request("pt_no")
            strVisitnum = Request("VisitNo")
            strDoctorCode = Request("DoCode")

            rsno = patientBll.GetPatientById(strptno.Trim, "", "", "", "")

            txtOccupation.Value = rsno.Rows(0).Item("OCCUPATION") + ""
            hidOccupationCode.Value = rsno.Rows(0).Item("OccupationCode") + ""

            ' Any value other than "M", including a blank sex, shows the obstetric row that holds
            ' the pregnancy count.
            If rsno.Rows(0).Item("PTC_SEX") = "M" Then
                trObstetric.Visible = False
            Else
                trObstetric.Visible = True
            End If

            '---Marital Status---
            dpMStatus.DataSource = objBLL.GetMaritalStatus("", "")
            dpMStatus.DataTextField = "MARITALSTATUS"
            dpMStatus.DataValueField = "MARITALSTATUSCODE"
            dpMStatus.DataBind()
            ' The list is bound and given its empty "--Select--" item before LoadPersonalHistory
            ' runs, because that method can only select an item that already exists.
            ' SavePersonalHistory treats index 0 as "no marital status".
            dpMStatus.Items.Insert(0, New System.Web.UI.WebControls.ListItem("--Select--", ""))
            ' Load Personal History
            LoadPersonalHistory(strptno.Trim)
            'Loading Past History data of the current visit
            rsno = objBLL.LoadPastHistoryCD(strptno.Trim, strDoctorCode.Trim, strVisitnum.Trim, sLoadType)
            Dim strPastHistory As String = ""
            If rsno.Rows.Count <> 0 Then
                ' lCount becomes 1 only when the current visit has past history rows, and that
                ' blocks the previous-visit fallback below.
                lCount = 1

                For Each ln As DataRow In rsno.Rows 'loop through the records; 06-05-2014
                    ' Rows are joined in the order returned, with no separator between them.
                    strPastHistory = strPastHistory & "" & ln("PASTHISTORY") & "" 'appending all line; 06042014'
                Next
                txtPastHistory.InnerText = strPastHistory
            End If
            'Loading Past History data of the prev visit
            If lCount = 0 AndAlso objSettingsDto.LoadHistory = "Y" Then
                sLoadType = "Previous"
                rsno = objBLL.LoadPastHistoryCD(strptno.Trim, strDoctorCode.Trim, strVisitnum.Trim, sLoadType)
                ' Load Past History data
                If rsno.Rows.Count <> 0 Then
                    For Each drPrevious In rsno.Rows
                        strPastHistory = strPastHistory & "" & drPrevious("PASTHISTORY") & "" 'appending all line; 08-05-2014'
                    Next
                    txtPastHistory.InnerText = strPastHistory
                End If
            End If

        Else
            ' Every postback, whatever triggered it, marks the page as changed.
            hdnChanged.Value = "1"
        End If
    End Sub
    ''' <summary>
    ''' Fills the personal history fields from the first returned row only. With no rows, the fields
    ''' stay blank and hidMode stays empty, so the next save creates a record. It returns True in
    ''' both cases.
    ''' </summary>
    Private Function LoadPersonalHistory(sPatientId As String) As Boolean
        Dim objBLL As New PatientHistoryBLL
        Dim dt As DataTable

        dt = objBLL.LoadPersonalHistory(sPatientId)
        If dt.Rows.Count >= 1 Then
            txthEducation.Value = dt.Rows(0)("HighestEducation") + ""
            txtNoDaughters.Value = dt.Rows(0)("NumberOfDaughters")
            txtSons.Value = dt.Rows(0)("NumberOfSons")
            txtNoPregnacy.Value = dt.Rows(0)("NoOfPregnancy")
            txtNotesOnPersonal.Value = dt.Rows(0)("NotesOnPersonalHistory") + ""

            ' Radio items are matched on their display text, not their value.
            For Each rc In rdbPhysical.Items
                If rc.Text = dt.Rows(0)("PhysicalStrength") + "" Then
                    rc.Selected = True
                End If
            Next
            For Each rc In rdbPsycology.Items
                If rc.Text = dt.Rows(0)("PsycologicalStrength") + "" Then
                    rc.Selected = True
                End If
            Next
            Dim i As Integer = 0
            ' The loop does not stop at a match, so the last matching index wins. A stored code of
            ' "" selects "--Select--" at index 0.
            For i = 0 To dpMStatus.Items.Count - 1
                If dpMStatus.Items(i).Value = dt.Rows(0)("MaritalStatusCode") + "" Then
                    dpMStatus.SelectedIndex = i
                End If
            Next
            For Each rc In rdbSex.Items
                If rc.Text = dt.Rows(0)("SexualActivity") + "" Then
                    rc.Selected = True
                End If
            Next
            ' "Edit" makes the next save update the existing record instead of creating a new one.
            hidMode.Value = "Edit"
        End If
        LoadPersonalHistory = True
    End Function

    ''' <summary>
    ''' Builds the DTO from the form, then creates or updates the record depending on hidMode. It
    ''' returns False after an occupation warning or an exception.
    ''' </summary>
    Private Function SavePersonalHistory(sPatientId As String) As Boolean
        Dim objBLL As New PatientHistoryBLL
        Dim dto As New PersonalHistoryDto

        Try
            dto.HighestEducation = txthEducation.Value
            ' If "--Select--" is still chosen, MaritalStatusCode is left unset on the DTO.
            If dpMStatus.SelectedIndex <> 0 Then
                dto.MaritalStatusCode = dpMStatus.SelectedItem.Value
            End If

            dto.NotesOnPersonalHistory = txtNotesOnPersonal.Value
            ' Val reads the leading number: "3 sons" gives 3, while "" or "abc" gives 0.
            dto.NumberOfSons = Val(txtSons.Value)
            dto.PtNo = sPatientId
            dto.UserCode = Session("USERCODE")

            ' A non-empty hidden code is used as it is. Typed text with no code stops the save
            ' with a warning. If both are empty, the occupation is simply left unset.
            If (hidOccupationCode.Value <> "") Then
                dto.OccupationCode = hidOccupationCode.Value
            ElseIf (txtOccupation.Value.Trim() <> String.Empty) Then
                RunScript("ShowError('Warning','Enter Valid Occupation ');$('#txtOccupation').focus();")
                SavePersonalHistory = False
                Exit Function
            End If

            dto.NumberOfDaughters = Val(txtNoDaughters.Value)
            If txtNoPregnacy.Value <> "" Then
                ' Text that is not a number, such as "two", makes CType throw, and the Catch below
                ' shows the save error.
                dto.NoOfPregnancy = CType(txtNoPregnacy.Value, Integer)
            End If
            ' The first selected item's text is stored. If nothing is selected, the field stays
            ' unset.
            For Each rc In rdbPhysical.Items
                If rc.Selected = True Then
                    dto.PhysicalStrength = rc.Text
                    Exit For
                End If
            Next

            For Each rc In rdbPsycology.Items
                If rc.Selected = True Then
                    dto.PsycologicalStrength = rc.Text
                    Exit For
                End If
            Next

            For Each rc In rdbSex.Items
                If rc.Selected = True Then
                    dto.SexualActivity = rc.Text
                    Exit For
                End If
            Next

            ' After a successful create, hidMode switches to "Edit", so a second click on the same
            ' page updates the record instead of creating another one.
            If hidMode.Value = "" Then 'For Create
                If objBLL.Create(dto) Then
                    hidMode.Value = "Edit" ' Set to update
                    ' Clicks a refresh button in the parent window, then shows success and moves
                    ' to the next page.
                    RunScript("window.parent.$('#btnRefreshAllergy').click();")
                    RunScript("ShowSuccess();NextPage();")
                End If
            ElseIf hidMode.Value = "Edit" Then
                If objBLL.Save(dto) Then
                    RunScript("window.parent.$('#btnRefreshAllergy').click();")
                    RunScript("ShowSuccess();NextPage();")
                End If
            End If
            ' True is returned even when Create or Save reports False, and in that case no message
            ' is shown.
            SavePersonalHistory = True
        Catch ex As Exception
            SavePersonalHistory = False
            RunScript("ShowError('Error','Personal history could not be saved');")
            Dim clsgen As New GenFunction
            clsgen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            ' Finally also runs after the Exit Function in the occupation check, so the client
            ' Save button is re-enabled on every path.
            RunScript("$('#btSave').removeAttr('disabled');")
        End Try
    End Function

    ''' <summary>
    ''' The session is checked first, then whether the visit can still be edited, and only then is
    ''' the record saved. "PT_NO" and Page_Load's "pt_no" reach the same query string value, because
    ''' the request collections ignore case.
    ''' </summary>
    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        Dim sPatientId As String
        sPatientId = Request("PT_NO").Trim()
        Dim clsgen As New GenFunction
        clsgen.CheckSession()
        Dim opBll As New OpConsultBLL
        If Not opBll.IsEditable(Request("VisitNo"), sPatientId, Request("DoCode")) Then
            RunScript("ShowError('Warning','This visit can no longer be edited');")
            Exit Sub
        End If
        SavePersonalHistory(sPatientId)
    End Sub
    Private Sub DisableControls()
        Try
            Dim opBll As New OpConsultBLL
            If Not opBll.IsEditable(Request("VisitNo"), Request("pt_no"), Request("DoCode")) Then
                ' Disables every input, select and textarea once the document is ready.
                RunScript("$(document).ready(function() {    $('input, select,  textarea').attr('disabled','disabled'); });")
            End If
        Catch ex As Exception
            Dim clsgen As New GenFunction
            clsgen.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod.Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub


    Private Sub RunScript(ByVal Script As String)
        ' The key is the time to the second plus Rnd's next value in [0, 1), for example fourteen
        ' digits followed by "0.7055475". This keeps keys distinct, so several scripts registered
        ' in one request are all emitted rather than dropped as duplicates. True wraps each script
        ' in script tags.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

End Class
