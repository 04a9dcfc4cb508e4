' Code-behind for a page that merges one contractor record into another. On load it copies the
' session's user and company names into hidden fields. On PreRender it registers a startup script
' that calls SetChosen. The client calls the shared web method MergeContractorDetails with a JSON
' object. That method fills in the session user, rejects identical contractor ids, runs
' ContractorMergeBL.MergeContractor and returns a serialized BaseResponse.
Imports HEntityFramework
Imports BusinessLogicLayer
Imports System.Text
Imports System.Configuration
Imports System.Web.UI
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class ContractorMerge
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Script text gathered during the request; PreRender appends SetChosen() to it and registers
    ''' the whole string once.
    ''' </summary>
    Private strRegisterClientScript As String = ""
    Protected Overrides Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            hdfUserName.Value = CStr(Session("username"))
            hdfCompName.Value = CStr(Session("CompName"))
        Catch ex As Exception
            ' A failure here is logged with the session user and company instead of being
            ' rethrown, so the page still renders.
            Dim strAdditionalInfo As New StringBuilder()
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString())
        End Try
    End Sub

    Protected Sub Page_PreRender(sender As Object, e As System.EventArgs) Handles Me.PreRender
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"

        ' True makes ScriptManager wrap the text in script tags itself.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "ajax", strRegisterClientScript, True)
    End Sub

#Region " Get Account Linking "

    ''' <summary>
    ''' Shape of the JSON reply; RecordCount carries the number returned by the business layer.
    ''' </summary>
    Public Class BaseResponse
        Public Property IsSuccess As Boolean
        Public Property Message As String
        Public Property RecordCount As Integer
    End Class

    ''' <summary>
    ''' EnableSession is needed because this shared method reads the session through
    ''' HttpContext.Current.
    ''' </summary>
    <WebMethod(EnableSession:=True)> _
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)> _
    Public Shared Function MergeContractorDetails(objectMerge As Object) As String

        Dim objBaseResponse = New BaseResponse()
        Try
            Dim js As New JavaScriptSerializer
            ' ConvertToType maps the posted dictionary onto ContractorMergeOffline by property
            ' name.
            Dim contractorMergeObj As ContractorMergeOffline = js.ConvertToType(Of ContractorMergeOffline)(objectMerge)
            Dim objContractorMergeBL As New ContractorMergeBL
            contractorMergeObj.intContractorTobeMerge = contractorMergeObj.intContractorTobeMerge
            contractorMergeObj.intContractorMergeInto = contractorMergeObj.intContractorMergeInto
            ' The user name comes from the server session, not from the client payload.
            contractorMergeObj.strUserName = CStr(System.Web.HttpContext.Current.Session("username"))
            contractorMergeObj.strHostName = contractorMergeObj.strHostName
            ' Equal ids are rejected before the business layer runs, and the outer catch turns
            ' this message into the response.
            If contractorMergeObj.intContractorTobeMerge = contractorMergeObj.intContractorMergeInto Then
                Throw New System.Exception("Both contractor can not be the same.")
            End If

            Dim i As Integer = 0
            Try
                ' A return of 3 gives IsSuccess True, "Contractor merged successfully." and
                ' RecordCount 3. A return of 0 or less still gives IsSuccess True, with "Nothing
                ' to Merge".
                i = objContractorMergeBL.MergeContractor(contractorMergeObj)
                If i > 0 Then
                    objBaseResponse.IsSuccess = True
                    objBaseResponse.Message = "Contractor merged successfully."
                    objBaseResponse.RecordCount = i
                Else
                    objBaseResponse.IsSuccess = True
                    objBaseResponse.Message = "Nothing to Merge"
                    objBaseResponse.RecordCount = i
                End If
            Catch ex As System.Exception
                ' Only the message is kept, so the outer catch reports it as text.
                Throw New System.Exception(ex.Message.ToString())
            End Try

            Return JsonConvert.SerializeObject(objBaseResponse)

        Catch ex As Exception
            ' Failures reach the caller as a normal reply with IsSuccess False and the exception
            ' message.
            objBaseResponse.IsSuccess = False
            objBaseResponse.Message = ex.Message.ToString()
            objBaseResponse.RecordCount = 0
        End Try

        Return JsonConvert.SerializeObject(objBaseResponse)
    End Function
#End Region

    ''' <summary>
    ''' Logs through Services.ErrorHandlingService, prefixing "AccountLinkages" to the user details.
    ''' If logging itself throws, that error is written straight into the response as a red heading.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strErrorMessage As New StringBuilder
            strErrorMessage.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then strErrorMessage.Append("; Additional Info=" & strAdditionalInfo)
            Services.ErrorHandlingService(ex, "AccountLinkages" & strErrorMessage.ToString())
        Catch exx As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exx.ToString())
        End Try
    End Sub

    Protected Sub ShowMessage(Message As String, MessageType As String)
        Dim strModuleName As String
        strModuleName = ConfigurationManager.AppSettings("ModuleName")
        ' Doubles backslashes and strips line breaks and single quotes so the text fits inside a
        ' single-quoted JavaScript literal; for example It's\ok becomes Its\\ok.
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim alertMsg As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", strModuleName, Message, MessageType)
        Dim script As New StringBuilder()
        script.Append("<script language='javascript'>")
        script.Append(alertMsg)
        script.Append("</script>")
        ' False because the script tags are already part of the string.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "showMessage", script.ToString(), False)
    End Sub

End Class
