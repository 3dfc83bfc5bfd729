' Lists admission requisitions for a chosen request type, the session's hospital code and a date
' taken from the query string, and lets the user close selected rows. Page_Load binds the repeater
' on the first request, and BtnLoadData rebinds it after the type radio buttons change. btSave
' reads the ticked rows into DTOs and passes them to the business layer's update. On success it
' rebinds so closed rows show their new state. It then reports the outcome through a client
' script.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Public Class IP_AdmissionRequisition
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents ScriptManger1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents UpdateProgess1 As Global.System.Web.UI.UpdateProgress
    Protected WithEvents rdoAll As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton
    Protected WithEvents rdoAdmissionRqst As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton
    Protected WithEvents rdoOBRqst As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton
    Protected WithEvents hfcurrentdate As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents BtnLoadData As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents rptAdmissionRqstn As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents txtFRemarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnClose As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnadvsav As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Dim _dt As New DataTable
    Private _IPAdmissionBLL As New IPAdmissionBLL()
    Private _genFunction As New GenFunction
    ''' <summary>
    ''' Recomputed on each BindData call; a new page instance is created for every request, so it
    ''' does not carry over between postbacks.
    ''' </summary>
    Private type As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Registered on every load, including postbacks, so the client pagination setup runs again
        ' after each partial update.
        _genFunction.RunScript(Me, "setPageNation()", False)
        If Not IsPostBack Then
            BindData()
        End If
    End Sub
    Public Sub BindData()
        ' The checks run in order, so if more than one radio reads as checked, the later one wins,
        ' with OBRequest last.
        type = "All"
        If rdoAll.Checked Then
            type = "All"
        End If
        If rdoAdmissionRqst.Checked Then
            type = "AdmissionRequest"
        End If
        If rdoOBRqst.Checked Then
            type = "OBRequest"
        End If
        Dim iDate As DateTime = Nothing
        ' iDate is filled through the reference argument and is only used when vdate is non-empty.
        _genFunction.ConvertToDate(Request("vdate"), iDate, "dd/MM/yyyy")
        ' An empty or missing vdate falls back to today; otherwise the parsed dd/MM/yyyy date is used.
        _dt = _IPAdmissionBLL.GetAdmissionRequisition(type, Session("HoCode"), IIf(Request("vdate") = "", Date.Now, iDate))

        ' The repeater items created here are the rows whose chkReqClose and hdslno controls
        ' SaveAdmissionRequisition reads on a later postback.
        rptAdmissionRqstn.DataSource = _dt
        rptAdmissionRqstn.DataBind()
    End Sub

    ''' <summary>
    ''' Returns the business layer's result. On an exception it logs and falls through to VB's
    ''' default return of False.
    ''' </summary>
    Private Function SaveAdmissionRequisition() As Boolean
        Try
            Dim _Obj As New List(Of AdmissionRequisitionDto)
            ' Only ticked rows become DTOs, each stamped as closed by the session user at the
            ' current time. With nothing ticked, an empty list is still sent to the update.
            For k As Integer = 0 To rptAdmissionRqstn.Items.Count - 1
                If CType(rptAdmissionRqstn.Items(k).FindControl("chkReqClose"), HtmlControls.HtmlInputCheckBox).Checked = True Then
                    Dim fObj As New AdmissionRequisitionDto
                    fObj.VRC_CLOSE = "Y"
                    fObj.VRC_CLOSEDUSCODE = Session("UserCode")
                    fObj.CLOSEDDATE = DateTime.Now
                    fObj.VRQ_SLNO = CType(rptAdmissionRqstn.Items(k).FindControl("hdslno"), HtmlControls.HtmlInputHidden).Value
                    _Obj.Add(fObj)
                End If
            Next
            Return _IPAdmissionBLL.UpdateAdmissionRequisition(_Obj)
        Catch ex As Exception
            _genFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Function
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If (addScriptTag = True) Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ' The timestamp plus random suffix gives each registration its own key, so two calls in
        ' the same request are not merged as a duplicate script block.
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), DateTime.Now.ToString("yyyyMMddHHmmss") & CStr(Rnd(1500)), Script, True)
    End Sub

    Protected Sub BtnLoadData_ServerClick(sender As Object, e As EventArgs) Handles BtnLoadData.ServerClick
        BindData()
    End Sub

    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        Try
            ' Rebinding before the message makes the grid reflect the rows just closed.
            If SaveAdmissionRequisition() = True Then
                BindData()
                RunScript("ShowError('Info','Data Updated Successfully ')", False)
            Else
                RunScript("ShowError('Info','Data cannot be saved. ')", False)
            End If
        Catch ex As Exception
            _genFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
