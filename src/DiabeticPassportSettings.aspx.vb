' Lets a user view and edit a list of settings rows, each tying a procedure code or vital field to
' a result type, a field type and optional list data. The Type request value picks which set is
' shown: D by default, with C and S also changing the page title. On first load the repeater is
' bound from SettingsBLL. On save, every row is validated, copied into a DisbeticPassport object
' and sent to SettingsBLL as one list, and the repeater is then rebound. Feedback reaches the
' browser as ShowError script calls, and exceptions are logged rather than shown.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core

Public Class EMR_DiabeticPassportSettings
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents Head1 As HtmlHead
    Protected WithEvents ScriptManager1 As ScriptManager
    Protected WithEvents updateProgress1 As UpdateProgress
    Protected WithEvents divTitle As HtmlGenericControl
    Protected WithEvents rptTemplate As Repeater
    Protected WithEvents updPanel1 As UpdatePanel
    Protected WithEvents btSave As HtmlButton
    Protected WithEvents form1 As HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim objGen As New GenFunction
        Try
            ' Runs before any binding; an exception from it is caught below and logged, and the
            ' page still renders.
            objGen.CheckSession()

            ' Binding happens only on the first request, so a postback keeps the rows the user
            ' edited.
            If Not IsPostBack Then
                If Len(Request("Type")) > 0 Then
                    If Request("Type") = "C" Then
                        divTitle.InnerHtml = "Cardiology Data Comparison Settings"
                    ElseIf Request("Type") = "S" Then
                        divTitle.InnerHtml = "SOFA Page Settings"
                    End If
                End If
                GetDiabeticPassportSettings()
            End If
        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    Public Sub GetDiabeticPassportSettings()
        Try
            Dim objSettings As New SettingsBLL
            ' Request checks the query string, form, cookies and server variables in turn. Because
            ' of that, a postback from the same URL reads the same Type as the first load did.
            Dim Type As String = "D"
            If Len(Request("Type")) > 0 Then
                Type = Request("Type")
            End If
            rptTemplate.DataSource = objSettings.GetDiabeticPassportSettings(Type)
            rptTemplate.DataBind()
        Catch ex As Exception
            Dim objGen As New GenFunction
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    Public Sub SaveTemplate()
        Dim objGen As New GenFunction
        Try
            Dim objSettings As New SettingsBLL
            Dim lstDP As New List(Of DisbeticPassport)

            With rptTemplate
                For ictr As Integer = 0 To .Items.Count - 1
                    ' Rows are checked in order and the first failing row stops the save, so
                    ' nothing is saved unless every row passes. A row with neither a procedure code
                    ' nor a vital field is rejected here.
                    If ((CType(.Items(ictr).FindControl("hdnPdcode"), HtmlInputHidden).Value.Trim = "") And (CType(.Items(ictr).FindControl("hdnField"), HtmlInputHidden).Value.Trim = "")) Then
                        RunScript("ShowError('Warning','Enter any procedure or Vitals');", False)
                        CType(.Items(ictr).FindControl("txtProcedure"), HtmlInputText).Focus()
                        Exit Sub
                    ElseIf (CType(.Items(ictr).FindControl("hdnPdcode"), HtmlInputHidden).Value.Trim = "" And (CType(.Items(ictr).FindControl("hdnField"), HtmlInputHidden).Value.Trim = "F")) Then
                        RunScript("ShowError('Warning','Enter any procedure');", False)
                        CType(.Items(ictr).FindControl("txtProcedure"), HtmlInputText).Focus()
                        Exit Sub
                    ElseIf (CType(.Items(ictr).FindControl("txtDropdownData"), HtmlInputText).Value.Trim = "" And CType(.Items(ictr).FindControl("cmbFieldType"), HtmlSelect).Value = "L") Then
                        RunScript("ShowError('Warning','Enter List Data');", False)
                        CType(.Items(ictr).FindControl("txtDropdownData"), HtmlInputText).Focus()
                        ' The box was rendered disabled if the row was not "L" when it was bound.
                        ' Re-enabling it lets the user fill it in when the page is shown again.
                        CType(.Items(ictr).FindControl("txtDropdownData"), HtmlInputText).Disabled = False
                        Exit Sub
                    End If
                    Dim dp As New DisbeticPassport
                    ' Val of an empty or non-numeric hidden value gives 0. For example, a row with
                    ' no serial yet is sent with DPN_SLNO = 0.
                    dp.DPN_SLNO = Val(CType(.Items(ictr).FindControl("hdnSlno"), HtmlInputHidden).Value)
                    dp.PD_CODE = CType(.Items(ictr).FindControl("hdnPdcode"), HtmlInputHidden).Value
                    dp.DPC_VITALFIELD = CType(.Items(ictr).FindControl("hdnField"), HtmlInputHidden).Value
                    dp.DPN_ORDER = Val(CType(.Items(ictr).FindControl("hdnOrder"), HtmlInputHidden).Value)
                    dp.DPC_ResultType = CType(.Items(ictr).FindControl("cmbResultType"), HtmlSelect).Value
                    dp.DPC_FIELDTYPE = CType(.Items(ictr).FindControl("cmbFieldType"), HtmlSelect).Value
                    ' Single quotes are removed from the list data before it is stored.
                    dp.DPC_DROPDOWNDATA = CType(.Items(ictr).FindControl("txtDropdownData"), HtmlInputText).Value.Replace("'", "")
                    dp.US_CODE = CStr(Session("UserCode"))

                    lstDP.Add(dp)
                Next
                ' Each row that passes validation adds one item, so this is reached only when the
                ' repeater has no rows.
                If lstDP.Count = 0 Then
                    RunScript("ShowError('Warning','Enter Details');", False)
                    Exit Sub
                End If
                If objSettings.SaveDiabeticPassportMaster(lstDP) Then
                    RunScript("ShowError('Info','Data Saved Successfully');", False)
                    ' Rebinding after a successful save shows the stored rows. After a failure,
                    ' the rows stay as the user entered them.
                    GetDiabeticPassportSettings()
                Else
                    RunScript("ShowError('Warning','Failed to save Data');", False)
                End If

            End With
        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)

        If addScriptTag = True Then
            ' This only wraps the script in a jQuery ready handler. The script tag itself comes
            ' from the last argument of the registration call.
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ' The script manager ignores a second block with the same type and key. The key joins a
        ' time to the second with a random number so that separate calls get distinct keys.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") + CStr(Rnd(1500)), Script, True)
    End Sub
    Protected Sub btSave_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.ServerClick
        SaveTemplate()
    End Sub

    Protected Sub rptTemplate_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles rptTemplate.ItemCreated
        ' Mono empties an HtmlSelect bound with no DataSource; a copy of its own options keeps them.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            For Each cmb As HtmlSelect In {e.Item.FindControl("cmbResultType"), e.Item.FindControl("cmbFieldType")}
                ' DataTextField and DataValueField name the ListItem's own Text and Value
                ' properties. This way each copied item maps back to the same text and value when
                ' the repeater binds its children.
                cmb.DataSource = New ArrayList(cmb.Items) : cmb.DataTextField = "Text" : cmb.DataValueField = "Value"
            Next
        End If
    End Sub

    Protected Sub rptTemplate_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles rptTemplate.ItemDataBound
        Dim objGen As New GenFunction
        Try
            If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
                ' The hidden fields carry the bound values, which the markup cannot put straight
                ' onto the selects.
                CType(e.Item.FindControl("cmbResultType"), HtmlSelect).Value = CType(e.Item.FindControl("hdnResultType"), HtmlInputHidden).Value
                CType(e.Item.FindControl("cmbFieldType"), HtmlSelect).Value = CType(e.Item.FindControl("hdnFieldType"), HtmlInputHidden).Value
                ' Only list-type rows get an editable list-data box marked with the Mandatory
                ' class. All other rows get a disabled box with no class.
                If CType(e.Item.FindControl("cmbFieldType"), HtmlSelect).Value = "L" Then
                    CType(e.Item.FindControl("txtDropdownData"), HtmlInputText).Disabled = False
                    CType(e.Item.FindControl("txtDropdownData"), HtmlInputText).Attributes.Add("class", "Mandatory")
                Else
                    CType(e.Item.FindControl("txtDropdownData"), HtmlInputText).Disabled = True
                    CType(e.Item.FindControl("txtDropdownData"), HtmlInputText).Attributes.Remove("class")
                End If
            End If
        Catch ex As Exception
            objGen.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
