' Builds running-account bills for a work order. Client script fills the form by calling the
' shared JSON web methods, each of which answers with a Result envelope. Loading data binds the
' work-completion grid through BindGridView, recomputes each row in CalculateTotals and lays out
' the fixed lettered summary grid grdConf. Saving validates against the work order and may first
' ask for confirmation in a popup. insertRABill then sends the summary, the checked completion
' rows and the labour PF/ESI lines in one insert, optionally exports a PDF and raises an alert.
' Tax schemes are cached per session GUID on every load, and per-row tax breakdowns pass from
' BindGridView to gvWorkOrder_RowDataBound through ViewState.
Imports BusinessLogicLayer
Imports DocumentManagementService
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Configuration
Imports System.Collections.Generic
Imports System.Collections
Imports AjaxControlToolkit
Imports System.Text
Imports DataAccessLayer
Imports System.Web.Services
Imports System.Web.Script
Imports Newtonsoft.Json
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports HEntityFramework.Ratemaster
Imports AlertService.Service1


Partial Class RABillGeneration
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState
    Public RABillCRDR As DataAccessLayer.RABillCRDRData
    ''' <summary>
    ''' Raised by CalculateTotals when a row's retention already collected has reached its maximum.
    ''' Once true it stays true for the rest of that pass, which skips the retention recomputation
    ''' for later rows. imgBtnLoadData_Click reads it afterwards to warn the user. A new page
    ''' instance starts it at False on each request, and insertRABill sets it back to False after a
    ''' successful save.
    ''' </summary>
    Public MAXRETFLAG As Boolean = False
#Region " Web Form Designer Generated Code "
    ''' <summary>
    ''' Blank table bound to gvdetail when the detail result set has no rows, so the grid renders
    ''' empty instead of showing rows from an earlier bind.
    ''' </summary>
    Dim emptydata As New DataTable
    Dim oblSearchBl As New SearchBL
    ''' <summary>
    ''' Script text gathered during the request and emitted once in Page_PreRender; it starts empty
    ''' for each page instance.
    ''' </summary>
    Dim strRegisterClientScript As String = ""


    ''' <summary>
    ''' Page init event hander
    ''' </summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init

    End Sub


    ''' <summary>
    ''' Page prerender handler
    ''' </summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRender

        ' SetChosen() is appended last, so any script added earlier in the request runs before it
        ' inside the single startup block.
        strRegisterClientScript = strRegisterClientScript & "SetChosen();"
        ' Registered under the key "ajax" with addScriptTags True, so the accumulated text needs
        ' no script tags of its own.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "ajax", strRegisterClientScript, True)
    End Sub

    ''' <summary>
    ''' page load event hander
    ''' </summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The base page load runs first. The tax-scheme list is then reloaded into the cache.
        ' Because Load fires before button events, gvWorkOrder_RowDataBound in the same postback
        ' reads the fresh entry.
        MyBase.Page_Load(sender, e)

        ' Rate Master Scheme
        Try

            TaxScheme()

        Catch ex As Exception
            ' Log details carry the session user and company name. ExceptionHandler prepends the
            ' user again, so the logged text holds the user twice.
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Sends the exception to the central error service with text of the form "RAbill Browse"
    ''' followed by "User=&lt;name&gt;; Additional Info=&lt;info&gt;". The info part is left out
    ''' when it is empty. If the service call itself throws, a red error heading and the second
    ''' exception's text are written straight into the response, so no exception leaves this method.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)

        Try
            Dim strMessage As New System.Text.StringBuilder
            strMessage.Append("User=" & Session.Item("username"))

            If strAdditionalInfo.Length > 0 Then
                strMessage.Append("; Additional Info=" + strAdditionalInfo)
            End If

            Services.ErrorHandlingService(ex, "RAbill Browse" + strMessage.ToString)

        Catch exHandling As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> " & "<br />" & exHandling.ToString)
        End Try

    End Sub

    ''' <summary>
    '''  show message
    ''' </summary>
    ''' <param name="Message">String</param>
    ''' <param name="MessageType">String</param>
    ''' <remarks></remarks>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        ' The dialog title comes from the ModuleName app setting; it is not escaped, so it must
        ' not contain a single quote.
        Dim strModuleName As String = System.Configuration.ConfigurationManager.AppSettings("ModuleName")
        ' The message is placed inside single-quoted JavaScript. Backslashes are doubled, carriage
        ' returns and line feeds are dropped and apostrophes are removed, so "Can't save" followed
        ' by vbCrLf becomes "Cant save".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' Doubled braces are literal in String.Format, giving for example swal({title:'<module>',
        ' text:'Cant save', type:'error'}); callers pass "error" or "success" as the type.
        Dim msg As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", strModuleName, Message, MessageType)

        Dim strScript As New StringBuilder()

        strScript.Append("<script language='javascript'>")
        strScript.Append(msg)
        strScript.Append("</script>")

        ' Script tags are written by hand above, so addScriptTags is False; each call in a request
        ' registers under the same fixed key "showMessage".
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "showMessage", strScript.ToString(), False)
    End Sub

#End Region 'Functions


    ''' <summary>
    ''' Loads the tax schemes for the session GUID and inserts them under "dsTaxDetails1_" plus the
    ''' GUID, with a one-hour absolute expiry and no sliding expiry, replacing any earlier entry.
    ''' Because Page_Load calls it on every request, the entry is renewed on each round trip, and
    ''' gvWorkOrder_RowDataBound reads it back by the same key.
    ''' </summary>
    Public Sub TaxScheme()
        Dim oDaLayer1 As New DataAccessLayer.RateMasterDL()
        Dim dsTaxDetails1 As New DataTable

        dsTaxDetails1 = oDaLayer1.GetTaxScheme(SessionManager.GUID)
        System.Web.HttpContext.Current.Cache.Insert("dsTaxDetails1_" & SessionManager.GUID.ToString(), dsTaxDetails1, Nothing, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration)
    End Sub

    ''' <summary>
    ''' The shared web methods that follow are called from client script and return JSON text rather
    ''' than objects. Success is shaped as {"Result":"Success","Data":...}, and any exception
    ''' becomes {"Result":"Error","ErrorDesc":...}, with the message passed through JsonConvert so
    ''' it is quoted. This one returns the work orders for a project and contractor, with an empty
    ''' string as the third argument.
    ''' </summary>
    <WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GETWONO(ProjNo As Integer, Cont As Integer) As String
        Try
            Dim ds As New DataSet
            Dim _oblSearchBL As New SearchBL
            ds = _oblSearchBL.WorkOrderProjectWiseAndContractorWiseUC(ProjNo, Cont, "")

            ' Only the first table of the data set is serialized; a set without tables makes the
            ' indexer throw, and the caller then receives the Error envelope.
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(ds.Tables(0)) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the executed-by list for a work order. RABill_mat_Delete runs first for the session
    ''' user and company, so picking a work order clears that data before the list is read. If the
    ''' delete throws, the list is never fetched and the Error envelope is returned.
    ''' </summary>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    <WebMethod()>
    Public Shared Function GETExecutedBy(WONO As Integer) As String
        Try
            Dim dtType As New DataTable
            Dim oDaLayer As New DataAccessLayer.RABillDL

            oDaLayer.RABill_mat_Delete(CStr(System.Web.HttpContext.Current.Session("username")), CStr(System.Web.HttpContext.Current.Session("compname")))
            ' The list is filtered by the session GUID as well as the work order.
            dtType = oDaLayer.GetExecutedByList(WONO, SessionManager.GUID)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtType) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the account amount and percentage rows for one work order as a serialized table.
    ''' </summary>
    <WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GETWOAcctAmountPer(WONO As Integer) As String
        Try
            Dim oDaLayer As DataAccessLayer.RABillDL
            Dim dtAcct As New DataTable
            oDaLayer = New DataAccessLayer.RABillDL

            dtAcct = oDaLayer.GetWOAcctAmountPerDetails(WONO)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtAcct) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the details of one TDS account as a serialized table, letting the client fill TDS
    ''' values without a postback.
    ''' </summary>
    <WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetTDSAccountDetails(TDSAC As Integer) As String
        Try
            Dim oDaLayer As DataAccessLayer.RABillDL
            Dim dtTDS As New DataTable
            oDaLayer = New DataAccessLayer.RABillDL

            dtTDS = oDaLayer.GetTDSAccountDetails(TDSAC)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtTDS) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns WCT percentage rows for an account; the second argument is fixed at 0 here.
    ''' </summary>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    <WebMethod()>
    Public Shared Function GetWCTPercent(WCTACNO As Integer) As String
        Try
            Dim oDaLayer As DataAccessLayer.RABillDL
            Dim dtWCT As New DataTable
            oDaLayer = New DataAccessLayer.RABillDL

            dtWCT = oDaLayer.GetWCTPercent(WCTACNO, 0)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtWCT) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the RA bill types of a category as a serialized table.
    ''' </summary>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    <WebMethod()>
    Public Shared Function GetRABillType(cat_id As Integer) As String

        Try

            Dim dtType As New DataTable
            Dim oDaLayer As New DataAccessLayer.RABillDL

            dtType = oDaLayer.GetRABillType(cat_id)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtType) + "}"

        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try

    End Function

    ''' <summary>
    ''' Runs the rate-master tax calculation for a scheme on a base amount. The resulting list of
    ''' Ratemaster objects is serialized by JsonConvert as a JSON array of their public properties.
    ''' </summary>
    <WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function GetTaxCalculationsDetails1(taxSchemeid As Integer, BasAmt As Decimal) As String

        Try

            Dim oRatemaster As New List(Of HEntityFramework.Ratemaster)
            Dim oDaLayer1 As New DataAccessLayer.RateMasterDL

            oRatemaster = oDaLayer1.GetTaxCalculationsDetails(taxSchemeid, BasAmt)

            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(oRatemaster) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the labour list for the session GUID and work order. grdConf_RowDataBound makes the
    ''' same call on the server to fill the nested labour grids.
    ''' </summary>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    <WebMethod()>
    Public Shared Function GetLabourdata(ByVal hdWONo As Integer) As String
        Try
            Dim dtType As New DataTable
            Dim oDaLayer As New DataAccessLayer.RABillDL

            dtType = oDaLayer.GetLabourList(SessionManager.GUID, hdWONo)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtType) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Returns the state row for a work order as a serialized table; the state id later filters
    ''' completion rows in BindGridView through hdState.
    ''' </summary>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    <WebMethod()>
    Public Shared Function GetStateIdByWO(ByVal hdWONo As Integer) As String
        Try
            Dim dtType As New DataTable
            Dim oDaLayer As New DataAccessLayer.RABillDL

            dtType = oDaLayer.GetStateIdByWO(hdWONo)
            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(dtType) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function
    ''' <summary>
    ''' Returns the first table of SearchBL.UseBudgetLock for the project; as with GETWONO, a result
    ''' without tables turns into the Error envelope.
    ''' </summary>
    <WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function UseBudgetLock(ProjNo As Integer) As String
        Try
            Dim ds As New DataSet
            Dim _oblSearchBL As New SearchBL

            ds = _oblSearchBL.UseBudgetLock(ProjNo)

            Return "{""Result"":""Success"",""Data"":" + JsonConvert.SerializeObject(ds.Tables(0)) + "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Answers Data "True" only when the work order's current advance balance is positive and the
    ''' TDS amount is zero. This is the same test btnSave_Click uses to open its confirmation popup.
    ''' Every other case, including a zero or negative balance, answers "False". Data is the string
    ''' "True" or "False", not a JSON boolean.
    ''' </summary>
    <WebMethod()>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    Public Shared Function CheckAdvanceBalance(WONo As Integer, TDSAmount As Double) As String
        Dim jsonResult As String
        Try
            Dim pobjWOHeader As New WOHeader(Val(WONo))

            pobjWOHeader.WO_no = Val(WONo)

            If pobjWOHeader.GetAdvance_Current_Balance() > 0 And Val(TDSAmount) = 0 Then
                jsonResult = "{""Result"":""Success"",""Data"":""True""}"
            Else
                jsonResult = "{""Result"":""Success"",""Data"":""False""}"
            End If
        Catch ex As Exception
            jsonResult = "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
        Return jsonResult
    End Function

    ''' <summary>
    ''' Builds a registration status text and a colour code for a contractor in a state: "B" when
    ''' registered and "R" when unregistered. No table, no rows, or a Registered value other than 1
    ''' all count as unregistered. With Registered = 1 and Composit = 1 the text reads
    ''' "Registered(Composit) - &lt;Reg_No&gt;". Only the first row is read.
    ''' </summary>
    <System.Web.Script.Services.ScriptMethod(ResponseFormat:=System.Web.Script.Services.ResponseFormat.Json)>
    <WebMethod()>
    Public Shared Function GetContractorRegStatus(ByVal Ref_Id As Integer, ByVal State_Id As Integer) As String
        Try
            Dim ODALayer As New DataAccessLayer.RABillDL
            Dim dtContReg As New DataTable
            Dim strContReg As String
            Dim strContRegColor As String

            dtContReg = ODALayer.GetContractorRegStatus(Ref_Id, State_Id)

            'display registration status on mouse over
            strContReg = ""
            strContRegColor = ""

            If dtContReg IsNot Nothing AndAlso dtContReg.Rows.Count > 0 Then
                If Convert.ToInt32(dtContReg.Rows(0)("Registered")) = 1 Then
                    If Convert.ToInt32(dtContReg.Rows(0)("Composit")) = 1 Then
                        strContReg = "Registered(Composit) - " & dtContReg.Rows(0)("Reg_No").ToString
                        strContRegColor = "B"
                    Else
                        strContReg = "Registered - " & dtContReg.Rows(0)("Reg_No").ToString
                        strContRegColor = "B"
                    End If
                Else
                    strContReg = "Unregistered"
                    strContRegColor = "R"
                End If
            Else
                strContReg = "Unregistered"
                strContRegColor = "R"
            End If

            ' Unlike the other web methods, this reply carries Status and Color keys in place of
            ' Data.
            Return "{""Result"":""Success"",""Status"":""" + strContReg + """,""Color"":""" + strContRegColor + """}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" + JsonConvert.SerializeObject(ex.Message) + "}"
        End Try
    End Function

    ''' <summary>
    ''' Empties the work-order grid and hides its container before opening the WBS tree for the
    ''' current project, so rows bound under an earlier filter are not shown while a new node is
    ''' chosen. BindGridView later reads the selected node ids from the tree control.
    ''' </summary>
    Protected Sub imgbtnWBSFilter_Click(sender As Object, e As ImageClickEventArgs) Handles imgbtnWBSFilter.Click

        Try
            gvWorkOrder.DataSource = Nothing
            gvWorkOrder.DataBind()
            divGrid.Visible = False

            WBSTreePopUp.InitiateWBSTree(Val(hdProjNo.Value))

        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Shows the chosen node's text as the filter caption; the node ids themselves are read from
    ''' the tree only when BindGridView runs.
    ''' </summary>
    Protected Sub WBSTreePopUp_NodeSelected() Handles WBSTreePopUp.NodeSelected

        Try
            lblWBSFilterInfo.Text = WBSTreePopUp.SelectedNodeText

        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the attachment gallery for the record id held in the clicked link's CommandArgument,
    ''' with the document type fixed at 41. A non-numeric argument makes CInt throw, and the handler
    ''' below catches it.
    ''' </summary>
    Protected Sub lnkViewAttachments_Click(sender As Object, e As EventArgs)
        Try
            Dim lnkViewAttachments As LinkButton = DirectCast(sender, LinkButton)
            Dim selectedRecordID As Integer = CInt(lnkViewAttachments.CommandArgument)

            'Set id, type of record and type of attachment for which the Attachements are to be displayed and Load Attachments
            AppImageGallery1.DocRefID = selectedRecordID
            AppImageGallery1.DocTypeID = 41
            Dim noOfImages As Integer
            noOfImages = AppImageGallery1.LoadImages()

            ' The modal popup is enabled and shown only when LoadImages reports at least one
            ' image; otherwise a plain browser alert is registered under the key "r".
            If noOfImages > 0 Then
                mdlPop.Enabled = True
                mdlPop.Show()
                pnlPop.Visible = True
            Else
                Dim strmessage As String = "<script language ='javascript' type ='text/javascript'> alert('No uploads found!')</script>"
                Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", strmessage)
            End If

        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub


    ''' <summary>
    '''  bind labour PF/ESI rates
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub grdConf_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles grdConf.RowDataBound
        ' For grid rows at index 12 and 13, this binds the nested labour grid from GetLabourList.
        ' In the lettered table built by imgBtnLoadData_Click those indexes are rows M and N. The
        ' same handler shows the PF and ESI employee and employer percentages taken from the first
        ' labour row. The lookup runs once per matching row, so each bind of grdConf makes two
        ' labour queries.
        Try
            Dim ODALayer As New DataAccessLayer.RABillDL
            If e.Row.RowType = DataControlRowType.DataRow Then
                If (e.Row.RowIndex = 12 Or e.Row.RowIndex = 13) Then ' ESI PF
                    Dim lblEmpPF, lblEmployerPF, lblEmployeeESIE, lblEmployerESI As Label
                    Dim grdlabourrate As GridView

                    lblEmpPF = DirectCast(e.Row.FindControl("lblEmployeePF"), Label)
                    lblEmployerPF = DirectCast(e.Row.FindControl("lblEmployerPF"), Label)
                    lblEmployeeESIE = DirectCast(e.Row.FindControl("lblEmployeeESI"), Label)
                    lblEmployerESI = DirectCast(e.Row.FindControl("lblEmployerESI"), Label)
                    grdlabourrate = DirectCast(e.Row.FindControl("grdlabourrate"), GridView)


                    Dim DT As New DataTable
                    DT = ODALayer.GetLabourList(SessionManager.GUID, hdWONo.Value)
                    If DT.Rows.Count > 0 Then
                        grdlabourrate.DataSource = DT
                        grdlabourrate.DataBind()
                        ' "{0:0.00}" always gives two decimals, for example 12 becomes "12.00" and
                        ' 0.75 stays "0.75".
                        lblEmpPF.Text = String.Format("{0:0.00}", DT.Rows(0)("PF_EMPL_PER"))
                        lblEmployerPF.Text = String.Format("{0:0.00}", DT.Rows(0)("PF_EMPR_PER"))
                        lblEmployeeESIE.Text = String.Format("{0:0.00}", DT.Rows(0)("ESI_EMPL_PER"))
                        lblEmployerESI.Text = String.Format("{0:0.00}", DT.Rows(0)("ESI_EMPR_PER"))
                    Else
                        ' With no labour rows, the nested grid is bound to an empty list and the
                        ' four percentage labels keep their markup text.
                        grdlabourrate.DataSource = New List(Of String)
                        grdlabourrate.DataBind()
                    End If

                End If
            End If

        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' bind grid on selected w.o. no
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BindGridView()

        ' Loads completion rows for the work order, filtered by the selected WBS node ids, the
        ' work-order type, the executed-by id and the state. The node ids are an empty string when
        ' no node is chosen, and the executed-by id is 0 when its hidden field is empty or zero.
        ' The result is expected to hold two tables: table 0 feeds gvWorkOrder and table 1 feeds
        ' gvdetail.
        Try
            Dim oDaLayer As New DataAccessLayer.RABillDL
            Dim ds As New DataSet
            Dim strNodeIdList As String = ""
            Dim ExeBy As Integer = 0
            If Not IsNothing(WBSTreePopUp.SelectedNodeTreeId) Then
                strNodeIdList = WBSTreePopUp.SelectedNodeTreeId

            End If
            If Val(hdExeBy.Value) <> 0 Then

                ExeBy = Convert.ToInt32(hdExeBy.Value)
            End If
            ' hdWOtype and hdWONo are passed as text, while the state goes through Val, so a blank
            ' state becomes 0.
            ds = oDaLayer.GetCompletionListInRABill(strNodeIdList, hdWOtype.Value, ExeBy, hdWONo.Value, SessionManager.GUID, Val(hdState.Value))

            If ds.Tables(0).Rows.Count > 0 Then

                ' dtTemp is a long-format tax breakdown with one row per tax slot per completion
                ' row, keyed by WC_Id. gvWorkOrder_RowDataBound later filters it for each grid
                ' row.
                Dim dtTemp As New DataTable

                dtTemp.Columns.Add("WC_Id", GetType(Integer))
                dtTemp.Columns.Add("TaxScheme_Name", GetType(String))
                dtTemp.Columns.Add("Tax_Amt", GetType(Double))
                dtTemp.Columns.Add("ProviderTax_Amt", GetType(Double))
                dtTemp.Columns.Add("ReceiverTax_Amt", GetType(Double))

                'balance budget
                ds.Tables(0).Columns.Add("BalanceBudget", GetType(Double))
                ' BalanceBudget is added to the result before binding and filled per row from
                ' BalanceBudgetForWOPO on the row's Task_No. That is one data-layer call per row,
                ' and a non-numeric Task_No reaches it as 0 through Val.
                For Each ldr As DataRow In ds.Tables(0).Rows
                    ldr("BalanceBudget") = Convert.ToDouble(oDaLayer.BalanceBudgetForWOPO(Val(ldr("Task_No").ToString)))
                    If Not (ldr("Tax_Scheme_Name").ToString = "") Then
                        dtTemp.Rows.Add(Convert.ToInt32(ldr("WC_Id")), ldr("T1_Name").ToString(), Convert.ToDouble(ldr("T1_Amt")), Convert.ToDouble(ldr("ProviderT1_Amt")), Convert.ToDouble(ldr("ReceiverT1_Amt")))
                        dtTemp.Rows.Add(Convert.ToInt32(ldr("WC_Id")), ldr("T2_Name").ToString(), Convert.ToDouble(ldr("T2_Amt")), Convert.ToDouble(ldr("ProviderT2_Amt")), Convert.ToDouble(ldr("ReceiverT2_Amt")))
                        dtTemp.Rows.Add(Convert.ToInt32(ldr("WC_Id")), ldr("T3_Name").ToString(), Convert.ToDouble(ldr("T3_Amt")), Convert.ToDouble(ldr("ProviderT3_Amt")), Convert.ToDouble(ldr("ReceiverT3_Amt")))
                        dtTemp.Rows.Add(Convert.ToInt32(ldr("WC_Id")), ldr("T4_Name").ToString(), Convert.ToDouble(ldr("T4_Amt")), Convert.ToDouble(ldr("ProviderT4_Amt")), Convert.ToDouble(ldr("ReceiverT4_Amt")))
                        dtTemp.Rows.Add(Convert.ToInt32(ldr("WC_Id")), ldr("T5_Name").ToString(), Convert.ToDouble(ldr("T5_Amt")), Convert.ToDouble(ldr("ProviderT5_Amt")), Convert.ToDouble(ldr("ReceiverT5_Amt")))
                        dtTemp.Rows.Add(Convert.ToInt32(ldr("WC_Id")), ldr("T6_Name").ToString(), Convert.ToDouble(ldr("T6_Amt")), Convert.ToDouble(ldr("ProviderT6_Amt")), Convert.ToDouble(ldr("ReceiverT6_Amt")))
                        dtTemp.Rows.Add(Convert.ToInt32(ldr("WC_Id")), ldr("T7_Name").ToString(), Convert.ToDouble(ldr("T7_Amt")), Convert.ToDouble(ldr("ProviderT7_Amt")), Convert.ToDouble(ldr("ReceiverT7_Amt")))
                        dtTemp.Rows.Add(Convert.ToInt32(ldr("WC_Id")), ldr("T8_Name").ToString(), Convert.ToDouble(ldr("T8_Amt")), Convert.ToDouble(ldr("ProviderT8_Amt")), Convert.ToDouble(ldr("ReceiverT8_Amt")))
                    End If
                Next
                ' Stored before DataBind because gvWorkOrder_RowDataBound reads it from ViewState
                ' while each row is created. Kept in view state, it also survives the following
                ' postbacks.
                ViewState("dtTemp") = dtTemp

                gvWorkOrder.DataSource = ds.Tables(0)
                gvWorkOrder.DataBind()
                ' Puts the header row inside a thead element in the rendered table.
                gvWorkOrder.HeaderRow.TableSection = TableRowSection.TableHeader

                divGrid.Visible = True
                ' Both save buttons are made visible by inline style, and only when completion
                ' rows were found.
                btnSave.Attributes.Add("style", "display:inline")
                iBtnSave.Attributes.Add("style", "display:inline")

                ' The first row's contno also becomes hdContractor. insertRABill uses it as the
                ' executor for orders other than type 4, and btnSave_Click uses it for the
                ' duplicate bill-number check.
                ddlContract.SelectedValue = ds.Tables(0).Rows(0)("contno").ToString
                hdContractor.Value = ds.Tables(0).Rows(0)("contno").ToString
            Else
                ' An empty list clears the grid. ViewState keeps its earlier dtTemp, but it is not
                ' read because no data rows are bound.
                gvWorkOrder.DataSource = New List(Of String)
                gvWorkOrder.DataBind()
            End If

            ' The detail grid is bound on its own, whether or not table 0 had rows.
            If ds.Tables(1).Rows.Count > 0 Then
                gvdetail.DataSource = ds.Tables(1)
                gvdetail.DataBind()
            Else
                gvdetail.DataSource = emptydata
                gvdetail.DataBind()
            End If


        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' row data bounnd
    ''' </summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">GridViewEventArgs</param>
    ''' <remarks></remarks>
    Protected Sub gvWorkOrder_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvWorkOrder.RowDataBound
        ' For each data row, this binds the nested tax grid with that row's breakdown rows from
        ' ViewState and fills the tax-scheme dropdown from the cached scheme table. dtTemp is read
        ' on every call, so this grid may only be bound after BindGridView has stored it.
        Try

            Dim dtTemp As DataTable = DirectCast(ViewState("dtTemp"), DataTable)
            Dim dtNew As New DataTable
            Dim selectedSchemeID As Integer = 0
            Dim ddlTaxScheme As DropDownList
            Dim hdSelectedTax As HiddenField
            Dim dtRateMasterTax As New DataTable

            ' TryCast gives Nothing when the cache entry has expired or was never added. The Rows
            ' access below then throws, and the row binding ends in the handler.
            dtRateMasterTax = TryCast(System.Web.HttpContext.Current.Cache("dsTaxDetails1_" & SessionManager.GUID.ToString), DataTable)

            If e.Row.RowType = DataControlRowType.DataRow Then
                ' Rate Master Scheme
                If dtTemp.Rows.Count > 0 Then
                    Dim lblwcidk As Label = DirectCast(e.Row.FindControl("lblWCId"), Label)

                    ' Select is used only to test whether any row matches, because CopyToDataTable
                    ' throws on an empty sequence. For WC_Id 7 the filter text is "WC_Id =7".
                    Dim drNew As DataRow() = dtTemp.Select("WC_Id =" + lblwcidk.Text)
                    If (drNew.Length > 0) Then
                        dtNew = (From row In dtTemp Where row.Field(Of Integer)("WC_Id") = Convert.ToInt32(lblwcidk.Text)).CopyToDataTable()

                        Dim griddata1 As GridView
                        griddata1 = DirectCast(e.Row.FindControl("tbldetailsTax"), GridView)
                        griddata1.DataSource = dtNew
                        griddata1.DataBind()
                    End If

                End If
                ddlTaxScheme = DirectCast(e.Row.FindControl("ddlTaxScheme"), DropDownList)
                hdSelectedTax = DirectCast(e.Row.FindControl("hdSelectedTax"), HiddenField)
                If dtRateMasterTax.Rows.Count > 0 Then
                    ddlTaxScheme.DataSource = dtRateMasterTax
                    ddlTaxScheme.DataTextField = dtRateMasterTax.Columns("Tax_Scheme_Name").ToString()
                    ddlTaxScheme.DataValueField = dtRateMasterTax.Columns("Tax_Scheme_Id").ToString()
                    ddlTaxScheme.DataBind()

                End If
                ' "--Select--" with value 0 is inserted at the top after DataBind, so binding does
                ' not remove it. The hidden field then selects the row's saved scheme, and the
                ' tooltip shows its name. A saved value of "0" shows "--Select--".
                ddlTaxScheme.Items.Insert("0", New System.Web.UI.WebControls.ListItem("--Select--", "0"))
                ddlTaxScheme.SelectedValue = hdSelectedTax.Value
                ddlTaxScheme.ToolTip = ddlTaxScheme.SelectedItem.ToString()


            End If
        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Collects the whole page into one RA bill insert. Header values come from the lettered
    ''' summary grid and hidden fields, and completion details with tax amounts come from the
    ''' checked rows. The Other amount is split over budget heads, and checked labour PF/ESI lines
    ''' are included. Budget validation and consumption go to the data layer as delegates, together
    ''' with the budget-lock flag. On success it keeps the new bill id, may export a PDF, clears the
    ''' grids and raises an alert.
    ''' </summary>
    Public Sub insertRABill()
        Try


            Dim BGSA As New BudgetUtility
            Dim validateBudgetHandler As New HEntityFramework.delValidateBudgetMultiple(AddressOf BudgetUtility.funValidateBudget)
            Dim consumeBudgetHandler As New HEntityFramework.delConsumeBudgetMultiple(AddressOf BudgetUtility.funConsumeBudget)
            Dim objBudgetService As New BudgetService.BudgetServices()
            Dim response As BudgetService.BudgetLockResponse
            Dim isUseBudgetLock As Boolean = False

            Dim intProjId As Integer = 0
            intProjId = Convert.ToInt32(hdProjNo.Value)

            ' The budget lock is used only when the budget service call succeeds and reports
            ' Use_BudgetLock 4; any other value, or a failed response, leaves it off. hdProjNo
            ' must hold an integer, or Convert.ToInt32 throws.
            response = objBudgetService.GetBudgetConfig(intProjId, True)

            If response.IsSuccess AndAlso response.Use_BudgetLock = 4 Then
                isUseBudgetLock = True
            Else
                isUseBudgetLock = False
            End If

            Dim oDaLayer As New DataAccessLayer.RABillDL
            ' The header is loaded from the hidden work-order number and supplies WO_no for the
            ' insert and for the report export.
            Dim oWOHeader As New WOHeader(Val(hdWONo.Value))

            Dim BillAmount As String = "0"
            Dim retainTion As String = "0"
            Dim OtherAmount As String = "0"
            Dim CreditAmount As String = "0"
            Dim DebitAmount As String = "0"
            Dim CheckWCTAmount As String = "0"
            Dim ServiceTaxcharge As String = "0"
            Dim TDSAmount As String = "0"
            Dim AdvanceRevoveryPercent As String = "0"
            Dim Prev_service_Tax_Amount As String = "0"
            Dim VatAmount As String = "0"
            Dim DeletedVouchIds As String = ""
            Dim ArrayListids As New ArrayList
            Dim ExecutedBy As Long
            Dim DeductTDS As Long

            ' For work-order type 4, the executor and the TDS deduction flag come from their own
            ' hidden fields. For any other type the executor is the contractor, and DeductTDS
            ' stays at its default of 0.
            If CDbl(hdWOtype.Value) = 4 Then
                ExecutedBy = CLng(Val(hdExeBy.Value))
                DeductTDS = CLng(Val(hdlDeductTDS.Value))
            Else
                ExecutedBy = CLng(Val(hdContractor.Value))
            End If

            Dim lblSrNo As Label
            Dim txtAmount As TextBox
            ' Index 15 is row P, Net Bill Amount, in the fixed table built by
            ' imgBtnLoadData_Click. Nothing is saved, and no message is shown, when its amount is
            ' negative. Val reads blank text as 0, so an empty net amount passes.
            Dim grdNetRow As GridViewRow = grdConf.Rows(15)
            txtAmount = DirectCast(grdNetRow.FindControl("txtAmount"), TextBox)
            If Val(txtAmount.Text) >= 0 Then

                ' Amounts are picked by row letter, not by position. Rows G, L, M, N, O, P, Q, R
                ' and T are not read here. Debit (B) and credit (C) rows also gather their voucher
                ' ids, skipping "0", into a comma list such as "12,15," whose last comma is
                ' removed further down.
                For Each grdRow As GridViewRow In grdConf.Rows
                    Dim hdVouchIds As HiddenField = DirectCast(grdRow.FindControl("hdVouchIds"), HiddenField)
                    lblSrNo = DirectCast(grdRow.FindControl("lblSrNo"), Label)
                    txtAmount = DirectCast(grdRow.FindControl("txtAmount"), TextBox)
                    If lblSrNo.Text = "A" Then
                        BillAmount = txtAmount.Text
                    ElseIf lblSrNo.Text = "B" Then
                        If hdVouchIds.Value <> "0" Then
                            DeletedVouchIds = DeletedVouchIds & Convert.ToString(hdVouchIds.Value) & ","
                        End If
                        DebitAmount = txtAmount.Text
                    ElseIf lblSrNo.Text = "C" Then
                        If hdVouchIds.Value <> "0" Then
                            DeletedVouchIds = DeletedVouchIds & Convert.ToString(hdVouchIds.Value) & ","
                        End If
                        CreditAmount = txtAmount.Text
                    ElseIf lblSrNo.Text = "D" Then
                        AdvanceRevoveryPercent = txtAmount.Text
                    ElseIf lblSrNo.Text = "E" Then
                        OtherAmount = txtAmount.Text
                    ElseIf lblSrNo.Text = "F" Then
                        retainTion = txtAmount.Text
                    ElseIf lblSrNo.Text = "H" Then
                        ServiceTaxcharge = txtAmount.Text
                    ElseIf lblSrNo.Text = "I" Then
                        VatAmount = txtAmount.Text
                    ElseIf lblSrNo.Text = "J" Then
                        CheckWCTAmount = txtAmount.Text
                    ElseIf lblSrNo.Text = "K" Then
                        TDSAmount = txtAmount.Text
                    ElseIf lblSrNo.Text = "S" Then
                        Prev_service_Tax_Amount = txtAmount.Text
                    End If
                Next

                'distribute other amount over the budget heads
                Dim lstBudgetTrans As New List(Of HEntityFramework.WBSBudgetTrans)
                Dim strSelectedNodeboqids As String = ""
                Dim strSelectedNodeAmt As String = ""
                Dim TotalNetAmt As Double

                ' The first pass totals the net amount of the checked rows, so the second pass can
                ' split the Other amount in proportion to each row's net.
                For Each gr As GridViewRow In gvWorkOrder.Rows
                    Dim CBox As CheckBox = DirectCast(gr.FindControl("chkSelect"), CheckBox)
                    If CBox.Checked Then
                        Dim lblNetAmt As Label = DirectCast(gr.FindControl("lblNetAmt"), Label)
                        TotalNetAmt += Convert.ToDouble(lblNetAmt.Text.Trim)
                    End If
                Next

                For Each gr As GridViewRow In gvWorkOrder.Rows
                    Dim CBox As CheckBox = DirectCast(gr.FindControl("chkSelect"), CheckBox)
                    If CBox.Checked Then
                        Dim objBudgetTrans As New HEntityFramework.WBSBudgetTrans
                        Dim lblNetAmt As Label = DirectCast(gr.FindControl("lblNetAmt"), Label)
                        Dim dblOtherAmt As Double = 0
                        If TotalNetAmt > 0 Then
                            dblOtherAmt = Convert.ToDouble(lblNetAmt.Text.Trim) / TotalNetAmt * Convert.ToDouble(OtherAmount)
                        Else
                            dblOtherAmt = Convert.ToDouble(lblNetAmt.Text.Trim) / 1 * Convert.ToDouble(OtherAmount)
                        End If
                        Dim hdfBudgetHeadId As HiddenField = DirectCast(gr.FindControl("hdfBudgetHeadId"), HiddenField)
                        objBudgetTrans.BudgetHeaderId = Convert.ToInt32(hdfBudgetHeadId.Value)
                        objBudgetTrans.Amount = dblOtherAmt
                        ' Amounts for rows sharing a budget head merge into one entry, so heads
                        ' stay unique. Two rows on head 5 with 100 and 200 give a single entry of
                        ' 300.
                        If lstBudgetTrans.Count = 0 Then
                            lstBudgetTrans.Add(objBudgetTrans)
                        Else
                            Dim isExists As Boolean = False
                            For idx As Integer = 0 To lstBudgetTrans.Count - 1
                                If lstBudgetTrans(idx).BudgetHeaderId = Convert.ToInt32(hdfBudgetHeadId.Value) Then
                                    lstBudgetTrans(idx).Amount = lstBudgetTrans(idx).Amount + dblOtherAmt
                                    isExists = True
                                End If
                            Next
                            If Not isExists Then
                                lstBudgetTrans.Add(objBudgetTrans)
                            End If
                        End If
                        Dim strSeparator As String = ","
                        Dim sbBudgetIds As New StringBuilder
                        Dim sbBudgetAmts As New StringBuilder
                        ' The id and amount strings are rebuilt after every checked row, so the
                        ' values left after the loop cover the whole list, for example "5,9" and
                        ' "300,50". Both stay empty when no row is checked.
                        For idx As Integer = 0 To lstBudgetTrans.Count - 1
                            sbBudgetIds.Append(lstBudgetTrans(idx).BudgetHeaderId).Append(strSeparator)
                            sbBudgetAmts.Append(lstBudgetTrans(idx).Amount).Append(strSeparator)
                        Next
                        If sbBudgetIds.Length > 0 Then
                            strSelectedNodeboqids = sbBudgetIds.ToString
                            strSelectedNodeboqids = strSelectedNodeboqids.Remove(strSelectedNodeboqids.LastIndexOf(","))
                            strSelectedNodeAmt = sbBudgetAmts.ToString
                            strSelectedNodeAmt = strSelectedNodeAmt.Remove(strSelectedNodeAmt.LastIndexOf(","))
                        End If
                    End If
                Next

                ' The header list is positional: entries carry no names, so the order of these Add
                ' calls must stay as it is, and inserting or moving one shifts every later value.
                ' Dates are written as yyyy/MM/dd text. Convert.ToDateTime throws on a blank or
                ' invalid date box, which stops the save in the handler.
                ArrayListids.Add(Convert.ToDateTime(txtBillDate.Text).ToString("yyyy/MM/dd"))
                ArrayListids.Add(Val(BillAmount))
                ArrayListids.Add(Val(retainTion))
                ArrayListids.Add(Val(hdProjNo.Value))
                ArrayListids.Add(Val(hdContractor.Value))
                ArrayListids.Add(oWOHeader.WO_no)
                ArrayListids.Add(Val(OtherAmount))
                ArrayListids.Add(txtRemarkDone.Text)
                ArrayListids.Add(Val(CreditAmount))
                ArrayListids.Add(Val(DebitAmount))
                ArrayListids.Add(Val(AdvanceRevoveryPercent))
                ArrayListids.Add(Val(VatAmount))
                ArrayListids.Add(Val(ServiceTaxcharge))
                ArrayListids.Add(Val(TDSAmount))
                ArrayListids.Add(Val(0.0))
                ArrayListids.Add(ExecutedBy)
                ArrayListids.Add(Val(0.0))
                ' Two consecutive entries both hold today's date.
                ArrayListids.Add(Convert.ToDateTime(System.DateTime.Now).ToString("yyyy/MM/dd"))
                ArrayListids.Add(Convert.ToDateTime(System.DateTime.Now).ToString("yyyy/MM/dd"))
                ' The entry is the session object itself, not a converted string.
                ArrayListids.Add(Session.Item("username"))
                ArrayListids.Add(Val(Prev_service_Tax_Amount))
                ' These hidden fields are filled by CalculateTotals. The receiver percent holds
                ' the value from the last grid row processed there.
                ArrayListids.Add(SERVICERECEIVER_PERCENT.Value)
                ArrayListids.Add(SERVICETAX_SCHEME_ID.Value)
                ArrayListids.Add(WCTPER.Value)
                ArrayListids.Add(WCTONPER.Value)
                ArrayListids.Add(Val(CheckWCTAmount))
                ArrayListids.Add(Val(hdbilltype.Value))
                ArrayListids.Add(Convert.ToDateTime(txtSiteInvertDate.Text).ToString("yyyy/MM/dd"))
                ArrayListids.Add(Convert.ToDateTime(txtOfficeInvertDate.Text).ToString("yyyy/MM/dd"))
                ArrayListids.Add(Convert.ToDateTime(txtContBillDate.Text).ToString("yyyy/MM/dd"))
                ArrayListids.Add(txtContBillNo.Text)
                ArrayListids.Add(txtrefno.Text)
                ArrayListids.Add(Val(hdtypebillDrCr.Value))
                ArrayListids.Add(Val(hdState.Value))
                ArrayListids.Add(DeductTDS)
                ArrayListids.Add(Val(hdftotalamtPFEMP.Value))
                ArrayListids.Add(Val(hdftotalamtPFEMPR.Value))
                ArrayListids.Add(Val(hdftotalamtesiEMP.Value))
                ArrayListids.Add(Val(hdftotalamtesiEMPR.Value))
                ArrayListids.Add(Val(hdfLABOURCESSONPERVal.Value))
                ArrayListids.Add(Val(hdfLABOURCESSPERVal.Value))
                ArrayListids.Add(Val(hdfLABOURCESSamt.Value))
                ArrayListids.Add(Val(hdfINSURANCEPERVal.Value))
                ArrayListids.Add(Val(hdfINSURANCEamt.Value))
                ArrayListids.Add(strSelectedNodeboqids)
                ArrayListids.Add(strSelectedNodeAmt)
                ' The last comma is removed only when at least one voucher id was gathered. On an
                ' empty string LastIndexOf returns -1, and Remove(-1) would throw.
                If DeletedVouchIds.Length > 0 Then
                    DeletedVouchIds = DeletedVouchIds.Remove(DeletedVouchIds.LastIndexOf(","))
                End If
                ArrayListids.Add(DeletedVouchIds)
                ArrayListids.Add(SessionManager.GUID)
                ' The due date is the last entry; like the other dates it must parse, or the save
                ' stops in the handler.
                ArrayListids.Add(Convert.ToDateTime(txtDueDate.Text).ToString("yyyy/MM/dd"))

                Dim objRABillWC As New HEntityFramework.RABillWorkCompletionHeader
                For Each gr As GridViewRow In gvWorkOrder.Rows
                    Dim CBox As CheckBox = DirectCast(gr.FindControl("chkSelect"), CheckBox)
                    If CBox.Checked Then
                        Dim objWorkCompletionDetails As New HEntityFramework.RABillWorkCompletionDetails
                        Dim lblWcID As Label = DirectCast(gr.FindControl("lblWCId"), Label)
                        Dim grddetailsTax As GridView = DirectCast(gr.FindControl("tbldetailsTax"), GridView)
                        Dim tblLabourRate As System.Web.UI.HtmlControls.HtmlTable = DirectCast(gr.FindControl("tbllabourrate"), System.Web.UI.HtmlControls.HtmlTable)

                        Dim cnt As Integer = 0
                        Dim TaxAmtArray As New ArrayList
                        For Each grdTaxrow As GridViewRow In grddetailsTax.Rows
                            Dim hdnTaxAmt As HiddenField = DirectCast(grdTaxrow.FindControl("hdTax_Amount"), HiddenField)
                            TaxAmtArray.Add(hdnTaxAmt.Value)
                        Next

                        Dim lblCurrAmt As Label = DirectCast(gr.FindControl("lblCurrAmt"), Label)
                        Dim lblWODetId As Label = DirectCast(gr.FindControl("lblWODetId"), Label)
                        Dim txtOtherAmt As TextBox = DirectCast(gr.FindControl("txtOtherAmt"), TextBox)

                        objWorkCompletionDetails.WC_Id = Val(lblWcID.Text)
                        objWorkCompletionDetails.UserName = Convert.ToString(Session.Item("username"))
                        objWorkCompletionDetails.TaxArray = TaxAmtArray
                        objWorkCompletionDetails.CurrAmt = Convert.ToDouble(lblCurrAmt.Text.Trim) + Convert.ToDouble(txtOtherAmt.Text.Trim)
                        objWorkCompletionDetails.WODetails_Id = Convert.ToInt32(lblWODetId.Text.Trim)
                        objWorkCompletionDetails.OtherAmt = Convert.ToDouble(txtOtherAmt.Text.Trim)

                        objRABillWC.RABillWorkCompletionDetailsList.Add(objWorkCompletionDetails)

                    End If
                Next

                Dim objRABillPF As New HEntityFramework.RABillPFESIHeader

                ' Labour lines are read from the nested grids in the summary rows at index 11 and
                ' 12, which are L and M. Only checked lines are added, each with attendance, rate,
                ' PF and ESI rates and amounts, both period dates set to now, status 0, and the
                ' session user and company. A missing control gives Nothing from TryCast, and the
                ' member access then throws into the handler.
                For Each row As GridViewRow In grdConf.Rows
                    If (row.RowIndex = 12 Or row.RowIndex = 11) Then
                        Dim gvinnerGridView As GridView = TryCast(row.FindControl("grdlabourrate"), GridView)

                        For Each gvinner As GridViewRow In gvinnerGridView.Rows
                            Dim CBox1 As CheckBox = TryCast(gvinner.FindControl("chklabour"), CheckBox)
                            If CBox1.Checked Then
                                Dim objRABillPFESIDetails As New HEntityFramework.RABillPFESI
                                Dim hdfEmpId As HiddenField = TryCast(gvinner.FindControl("hdfEmpId"), HiddenField)
                                Dim lblLABOURNAME As Label = TryCast(gvinner.FindControl("lblLABOURNAME"), Label)
                                Dim txtAttendanceDay As TextBox = TryCast(gvinner.FindControl("txtAttendanceDay"), TextBox)
                                Dim txtRate As TextBox = TryCast(gvinner.FindControl("txtRate"), TextBox)
                                Dim txtLabourAmount As TextBox = TryCast(gvinner.FindControl("txtAmount"), TextBox)
                                Dim lblPFEmployeeRate As Label = TryCast(gvinner.FindControl("lblPFEmployeeRate"), Label)
                                Dim txtPFEmployeeAmount As TextBox = TryCast(gvinner.FindControl("txtPFEmployeeAmount"), TextBox)
                                Dim lblPFEmployerRate As Label = TryCast(gvinner.FindControl("lblPFEmployerRate"), Label)
                                Dim txtPFEmployerAmount As TextBox = TryCast(gvinner.FindControl("txtPFEmployerAmount"), TextBox)
                                Dim lblESIEmployeeRate As Label = TryCast(gvinner.FindControl("lblESIEmployeeRate"), Label)
                                Dim txtESIEmployeeAmount As TextBox = TryCast(gvinner.FindControl("txtESIEmployeeAmount"), TextBox)
                                Dim lblESIEmployerRate As Label = TryCast(gvinner.FindControl("lblESIEmployerRate"), Label)
                                Dim txtESIEmployerAmount As TextBox = TryCast(gvinner.FindControl("txtESIEmployerAmount"), TextBox)
                                Dim txtRemark As TextBox = TryCast(gvinner.FindControl("txtRemark"), TextBox)
                                objRABillPFESIDetails.Emp_Id = CInt(hdfEmpId.Value)
                                objRABillPFESIDetails.Attended_Days = CDec(txtAttendanceDay.Text.Trim)
                                objRABillPFESIDetails.From_Date = DateTime.Now
                                objRABillPFESIDetails.To_Date = DateTime.Now
                                objRABillPFESIDetails.Rate = CDec(txtRate.Text.Trim)
                                objRABillPFESIDetails.Labour_Amount = Convert.ToDecimal(txtLabourAmount.Text.Trim)
                                objRABillPFESIDetails.PF_Empl_Rate = Convert.ToDecimal(lblPFEmployeeRate.Text)
                                objRABillPFESIDetails.PF_Empl_Amount = Convert.ToDecimal(txtPFEmployeeAmount.Text.Trim)
                                objRABillPFESIDetails.PF_Empr_Rate = Convert.ToDecimal(lblPFEmployerRate.Text)
                                objRABillPFESIDetails.PF_Empr_Amount = Convert.ToDecimal(txtPFEmployerAmount.Text.Trim)
                                objRABillPFESIDetails.ESI_Empl_Rate = Convert.ToDecimal(lblESIEmployeeRate.Text)
                                objRABillPFESIDetails.ESI_Empl_Amount = Convert.ToDecimal(txtESIEmployeeAmount.Text.Trim)
                                objRABillPFESIDetails.ESI_Empr_Rate = Convert.ToDecimal(lblESIEmployerRate.Text)
                                objRABillPFESIDetails.ESI_Empr_Amount = Convert.ToDecimal(txtESIEmployerAmount.Text.Trim)
                                objRABillPFESIDetails.Remark = txtRemark.Text.Trim
                                objRABillPFESIDetails.Status = 0
                                objRABillPFESIDetails.Entry_Date = DateTime.Now
                                objRABillPFESIDetails.UserName = CStr(Session.Item("username"))
                                objRABillPFESIDetails.Comp_Name = CStr(Session.Item("compname"))
                                objRABillPF.RABillPFESIDetailsList.Add(objRABillPFESIDetails)
                            End If
                        Next
                    End If


                Next
                ' The whole bill goes in one call, and the reply is "<message>;<value>". When the
                ' message is "Fail", the value is the error text shown to the user. Otherwise the
                ' message is the new bill number and the value is the bill id. A reply without a
                ' semicolon makes msgarray(1) throw.
                Dim returnvalues As String = oDaLayer.RABill_Insert(ArrayListids, CStr(Session.Item("username")), CStr(Session.Item("compname")), objRABillWC, objRABillPF, validateBudgetHandler, consumeBudgetHandler, isUseBudgetLock)
                Dim msgarray As String() = returnvalues.Split(";"c)

                Dim Msg As String = msgarray(0)
                Dim RABillId As String = msgarray(1)
                If Msg = "Fail" Then
                    ShowMessage(RABillId, "error")
                Else
                    ' Hidden fields keep the new bill id, the RA bill document type and the
                    ' session GUID after the grids are cleared below.
                    hdRaBillId.Value = RABillId
                    hdDocTypeID.Value = CInt(DocumentManagementUtility.DocType.raBill)
                    hdGUID.Value = SessionManager.GUID

                    ' Workflow Reports
                    ShowMessage("New RA Bill No is " & Msg & "", "success")

                    Dim Search As New DataSet
                    Dim oDaLayer1 As New DataAccessLayer.RABillDL
                    ' The PDF is exported only when the first cell of the workflow check equals 1.
                    ' An export failure is turned into an error message and does not undo the
                    ' saved bill.
                    Search = oDaLayer1.CheckworkflowExits(SessionManager.GUID)
                    'Export Report 
                    If Search.Tables(0).Rows.Count > 0 Then
                        If Convert.ToInt64(Search.Tables(0).Rows(0).Item(0).ToString()) = 1 Then
                            Try
                                ExportReport(RABillId, oWOHeader.WO_no, Msg)
                            Catch ex As Exception
                                ShowMessage(ex.Message, "error")
                            End Try
                        End If
                    End If

                    ' After a successful save, the summary and work-order grids are emptied and
                    ' Save is disabled, so the same data cannot be posted again without reloading;
                    ' Add New is enabled.
                    grdConf.DataSource = New List(Of String)
                    grdConf.DataBind()
                    grdConf.HeaderRow.TableSection = TableRowSection.TableHeader
                    gvWorkOrder.DataSource = Nothing
                    gvWorkOrder.DataBind()
                    btnSave.Enabled = False
                    MAXRETFLAG = False
                    btnAddNew.Enabled = True
                    ' The alert for event 81 goes out only when that event is valid, with the
                    ' project, bill id and user id passed as text.
                    If Services.CheckVaildEvent(CStr(81)) Then
                        Dim objAlertService As New AlertService.Service1
                        objAlertService.SendEventAlerts(CStr(81), CStr(Val(hdProjNo.Value)), CStr(Val(RABillId)), CStr(Session.Item("UserId")))
                    End If
                    ' resetAll() runs on the client through the update panel after the server-side
                    ' reset.
                    ScriptManager.RegisterStartupScript(Me.UpdatePanel1, GetType(String), "", "resetAll()", True)
                End If
            End If

        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Writes the RA bill report as a PDF into the RA bill document folder. The folder comes from
    ''' column 2 of the first row of GetDocumentPath and must exist. The file name is appended
    ''' directly, so the stored path needs a trailing separator: folder "&lt;folder&gt;\" and bill
    ''' 57 give "&lt;folder&gt;\RABILLWorkFlow57.pdf". Any failure is rethrown as a new exception
    ''' carrying only the message, and RABILLSrNO appears only in the log.
    ''' </summary>
    Private Sub ExportReport(RABillNo As String, Wo As Integer, RABILLSrNO As Integer)
        Dim oLogger As New Logger()
        Try
            oLogger.WriteToFile("Export Report Parameter: ---> RA Bill No: " & RABillNo & ", WO: " & Wo & ", RA BillSr No: " & RABILLSrNO)
            Dim reportDocument1 As ReportDocument
            Dim filePath As String
            Dim dsreport1 As New DataSet
            Dim oDaLayer1 As New DataAccessLayer.RABillDL
            Dim myDocumentManagementService As New DocumentManagementService.DocumentManagementService()
            dsreport1 = myDocumentManagementService.GetDocumentPath(DocumentManagementUtility.DocType.raBill, SessionManager.GUID)

            If Not IsNothing(dsreport1.Tables(0).Rows(0)(2).ToString.Trim) Then
                filePath = dsreport1.Tables(0).Rows(0)(2).ToString.Trim
            Else
                Throw New Exception("Document location is not set for RA Bill WorkFlow")
            End If
            If (Not Directory.Exists(filePath.Trim())) Then
                Throw New Exception("Document location is not exist for RA Bill WorkFlow ---> Doc Path ---> " & filePath)
            End If



            reportDocument1 = New ReportDocument()

            Dim path1 As String = "~\Reports\RABillNew.rpt"
            ' Report data for this bill and work order is prepared through RABILLRPT before the
            ' report file is loaded and filtered.
            oDaLayer1.RABILLRPT(RABillNo, Wo, SessionManager.GUID)
            reportDocument1.Load(Server.MapPath(path1))
            ' The selection formula limits the report to this bill number and work order.
            reportDocument1.RecordSelectionFormula = "{RA_bills.RA_BillNo} = " & RABillNo & "And {WO_Header.WO_No} = " & Wo
            Dim FilePath1 As String = filePath + "RABILLWorkFlow" + RABillNo + ".pdf"

            ' With IsExeceedReportLimit true, the export first goes to the report export service
            ' with module identity 106. When that returns anything but "Success", the report is
            ' exported locally to the same path. Both operands of And are evaluated, and
            ' Convert.ToBoolean gives False for a missing setting, so an absent key selects the
            ' local export.
            If ConfigurationManager.AppSettings("IsExeceedReportLimit") IsNot Nothing And Convert.ToBoolean(ConfigurationManager.AppSettings("IsExeceedReportLimit")) Then
                Dim _ReportService As New ReportExportService.ReportExportService()
                Dim Response As String

                oLogger.WriteToFile("Before ExportReportToPDF --------> File Path: " & FilePath1 & ", Report Name: RABillNew.rpt, Formula Fields: ({RA_bills.RA_BillNo} = " & RABillNo & "And {WO_Header.WO_No} = " & Wo & "), GUID: " & SessionManager.GUID & ", Module Identity: " & 106)

                Response = _ReportService.ExportReportToPDFWithService(FilePath1, "RABillNew.rpt", reportDocument1.RecordSelectionFormula, "Step 1", SessionManager.GUID, 106) ' call web service function

                oLogger.WriteToFile("First Attempt------------> Response: " + Response.ToString())
                If Response.ToString <> "Success" Then
                    oLogger.WriteToFile("Second Attempt With Service Start")
                    oLogger.WriteToFile("Second Attempt With Service ExportReportToPDF --------> File Path: " & FilePath1 & ", Report Name: RABillNew.rpt, Formula Fields: ({RA_bills.RA_BillNo} = " & RABillNo & "And {WO_Header.WO_No} = " & Wo & "), GUID: " & SessionManager.GUID & ", Module Identity: " & 106)
                    oLogger.WriteToFile("Export To Disk Start")
                    reportDocument1.ExportToDisk(ExportFormatType.PortableDocFormat, FilePath1)
                    oLogger.WriteToFile("Export To Disk End")
                    oLogger.WriteToFile("Second Attempt With Service ------------> Response: " + Response.ToString())
                End If
            Else
                oLogger.WriteToFile("Export To Disk Start")
                reportDocument1.ExportToDisk(ExportFormatType.PortableDocFormat, FilePath1)
                oLogger.WriteToFile("Export To Disk End")
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes each work-order row in place and writes the results back into the row labels. It
    ''' covers previous and current amounts from quantity, rate and percentage, then the material
    ''' amount, retention, VAT/WCT, service tax and the net amount. The tax-after-debit/credit
    ''' setting from the project configuration decides which deductions enter the bases. Provider
    ''' and receiver percentages land in page hidden fields that insertRABill saves later.
    ''' </summary>
    Public Sub CalculateTotals()

        Try

            Dim vouchTypeID As Integer
            Dim ds As New DataTable
            Dim dsAcctTrans As New DataTable

            Dim dsAccount As New DataTable
            Dim oDaLayer As DataAccessLayer.RABillDL
            oDaLayer = New DataAccessLayer.RABillDL
            Dim dsAmt As New DataTable
            Dim dtState As New DataTable
            ' The work order's service tax scheme goes into a hidden field, "0" when none is
            ' found; insertRABill saves it with the bill.
            dsAccount = oDaLayer.GetServicePercentage(Val(hdWONo.Value) _
                                                 , SessionManager.GUID)

            If dsAccount.Rows.Count > 0 Then
                SERVICETAX_SCHEME_ID.Value = dsAccount.Rows(0)("SERVICETAX_SCHEME_ID")
            Else
                SERVICETAX_SCHEME_ID.Value = "0"
            End If

            ds = New DataTable

            ' tax_after_drcr sets vouchTypeID for the whole pass. Without a configuration row it
            ' stays 0, which means no debit, credit, TDS or advance terms and rounded retention.
            ds = oDaLayer.GetConfiguraton(Val(hdProjNo.Value))
            If ds.Rows.Count > 0 Then
                vouchTypeID = CInt(ds.Rows(0).Item("tax_after_drcr"))
                hdTAXAFTERDRCR.Value = vouchTypeID
            End If

            Dim CurrentRet, CurrRet, NetAmt As Label
            Dim ChkSelect As CheckBox
            Dim VatAmt As Label
            Dim CurrAmt As Label
            Dim ServicePer As Label
            Dim PSPer As Label
            Dim ServiceRate As Label
            Dim ActualQty As Label
            Dim stinnerNetAmt As Label
            Dim CURR_STTAXAMOUNT As Label
            Dim PrevAmt As Label
            Dim PrevRet As Label
            Dim MatCRate As Label
            Dim MatCRateVar As Label
            Dim MatCQtyVar As Label
            Dim VatOnRateVar As Label
            Dim VatOnQtyVar As Label
            Dim STOnRateVar As Label
            Dim STOnQtyVar As Label
            Dim QtyForMaximumRet As Label
            Dim WC_WCTONPER As Label
            Dim VatonPer As Label
            Dim STPer As Label
            Dim STOnPer As Label
            Dim TotalRet As Label
            Dim CreditQualifier As Label
            Dim DebitAmount As Label
            Dim lblDebitQualifier As Label
            Dim WCTAmt As Label
            Dim vatinnerWCTAmt As Label
            Dim lblTaskCredit As Label
            Dim lblSTProviderCon As Label
            Dim lblSTReceiverCon As Label
            Dim STSRContrib As Label
            Dim lblTotalTaxP As Label
            Dim lblWC_ID As Label
            Dim lblMaxRetPer As Label
            Dim lblPSID As Label
            Dim lblvatQTY As Label
            Dim lblWODetId As Label
            Dim ActualAmt As Double
            Dim PrevAmtVal As Double
            Dim debitCredit As Double
            Dim debitTaskCredit As Double
            Dim tdsAmount As Double
            Dim adAmount As Double

            ' Each row is recomputed from its own labels, so rows do not affect one another except
            ' through MAXRETFLAG and the two percentage hidden fields.
            For Each row As GridViewRow In gvWorkOrder.Rows
                lblWC_ID = DirectCast(row.FindControl("lblWCId"), Label)
                ChkSelect = DirectCast(row.FindControl("chkSelect"), CheckBox)

                MatCRate = DirectCast(row.FindControl("lblMatC"), Label)
                MatCRateVar = DirectCast(row.FindControl("lblMatCRateVar"), Label)
                MatCQtyVar = DirectCast(row.FindControl("lblMatCQtyVar"), Label)
                VatOnRateVar = DirectCast(row.FindControl("lblCOL_VATONRATEVAR"), Label)
                VatOnQtyVar = DirectCast(row.FindControl("lblCOL_VATONQTYVAR"), Label)
                VatAmt = DirectCast(row.FindControl("lblVAT"), Label)
                vatinnerWCTAmt = DirectCast(row.FindControl("lblVATinner"), Label)
                CurrAmt = DirectCast(row.FindControl("lblCurrAmt"), Label)

                WCTAmt = DirectCast(row.FindControl("lblWork_tax"), Label)
                VatonPer = DirectCast(row.FindControl("lblVAT_On_Per"), Label)
                STOnRateVar = DirectCast(row.FindControl("lblCOL_STONRATEVAR"), Label)
                STOnQtyVar = DirectCast(row.FindControl("lblCOL_STONQTYVAR"), Label)
                WC_WCTONPER = DirectCast(row.FindControl("lblCOL_WCSTONPER"), Label)
                CURR_STTAXAMOUNT = DirectCast(row.FindControl("lblSTax"), Label)
                ServicePer = DirectCast(row.FindControl("lblCOL_WCSTPER"), Label)
                STSRContrib = DirectCast(row.FindControl("lblCOL_WCSTSRCONTRIB"), Label)
                NetAmt = DirectCast(row.FindControl("lblNetAmt"), Label)
                stinnerNetAmt = DirectCast(row.FindControl("lblNetAmtinner"), Label)
                CurrentRet = DirectCast(row.FindControl("lblCOL_WCRET"), Label)
                QtyForMaximumRet = DirectCast(row.FindControl("lblRetaintion"), Label)
                CurrRet = DirectCast(row.FindControl("lblCurrRet"), Label)
                DebitAmount = DirectCast(row.FindControl("lblDebit"), Label)
                lblDebitQualifier = DirectCast(row.FindControl("lblDebitQual"), Label)
                lblSTProviderCon = DirectCast(row.FindControl("lblSTProvider_contribution"), Label)
                lblSTReceiverCon = DirectCast(row.FindControl("lblSTReceiver_contribution"), Label)
                lblTotalTaxP = DirectCast(row.FindControl("lblTotalTaxP"), Label)

                lblPSID = DirectCast(row.FindControl("lblPSId"), Label)
                lblvatQTY = DirectCast(row.FindControl("lblPrevQty"), Label)
                lblWODetId = DirectCast(row.FindControl("lblWODetId"), Label)

                PSPer = DirectCast(row.FindControl("lblPSPer"), Label)
                ServiceRate = DirectCast(row.FindControl("lblRate"), Label)
                PrevAmt = DirectCast(row.FindControl("lblPrevAmt"), Label)
                PrevRet = DirectCast(row.FindControl("lblPrevRet"), Label)
                QtyForMaximumRet = DirectCast(row.FindControl("lblRetaintion"), Label)
                ActualQty = DirectCast(row.FindControl("lblCurrQty"), Label)
                WCTAmt = DirectCast(row.FindControl("lblWork_tax"), Label)
                VatonPer = DirectCast(row.FindControl("lblVAT_On_Per"), Label)
                lblMaxRetPer = DirectCast(row.FindControl("lblmax_ret"), Label)
                WC_WCTONPER = DirectCast(row.FindControl("lblCOL_WCSTONPER"), Label)
                STPer = DirectCast(row.FindControl("lblSTPer"), Label)
                STOnPer = DirectCast(row.FindControl("lblSTOnPer"), Label)
                TotalRet = DirectCast(row.FindControl("lblTotRet"), Label)
                CreditQualifier = DirectCast(row.FindControl("lblCreditQual"), Label)
                lblTaskCredit = DirectCast(row.FindControl("lblTaskCredit"), Label)

                If TotalRet.Text Is Nothing Then
                    TotalRet.Text = "0"
                End If
                SERVICEPROVIDER_PERCENT.Value = Convert.ToDouble(lblSTProviderCon.Text)
                SERVICERECEIVER_PERCENT.Value = Convert.ToDouble(lblSTReceiverCon.Text)

                ' The debit qualifier and debit amount are shown as absolute values. Val reads
                ' leading numeric text, so "-250" becomes 250 and text without digits becomes 0.
                lblDebitQualifier.Text = Math.Abs(Val(lblDebitQualifier.Text))
                DebitAmount.Text = Math.Abs(Val(DebitAmount.Text))
                dsAmt = New DataTable

                CurrAmt.Text = 0

                ' Amounts are quantity times rate times percent divided by 100, rounded to two
                ' decimals through Format "###.00". A previous quantity of 10, rate 250 and 40
                ' percent give 1000.00. The pattern writes values below 1 without a leading zero
                ' (0.5 becomes ".50") and zero as ".00", which Val and CDbl still read back.
                PrevAmtVal = CDbl(Format(Val(lblvatQTY.Text) * Val(ServiceRate.Text) * Val(PSPer.Text) * 0.01, "###.00"))
                PrevAmt.Text = PrevAmtVal

                ' The previous amount net of retention is kept: 1000 with 5 percent retention
                ' gives 1000 - 50 = 950.00.
                PrevRet.Text = Format(PrevAmtVal - PrevAmtVal * Val(QtyForMaximumRet.Text) * 0.01, "###.00")

                ' The current amount uses the current quantity with the same rate and percent. It
                ' stays a Double in ActualAmt for the retention formulas and is also written to
                ' lblCurrAmt.
                ActualAmt = CDbl(Format(Val(ActualQty.Text) * Val(ServiceRate.Text) * Val(PSPer.Text) * 0.01, "###.00"))
                CurrAmt.Text = ActualAmt

                MatCRate.Text = 0
                ' Material counts only when the completion has a positive Mat_Amt. The material
                ' label then takes the text of the lblPrevQty label, and the rate and quantity
                ' variations come from the result; otherwise the material amount stays 0.
                dsAmt = oDaLayer.GetMatAmount(Val(lblWC_ID.Text) _
                                              , Session.Item("username"), Session.Item("compname"))
                Dim RateVariation As Double = 0
                Dim QtyVariation As Double = 0
                If (dsAmt.Rows.Count > 0) Then
                    If (Not dsAmt.Rows(0)("Mat_Amt") Is Nothing) And (Val(dsAmt.Rows(0)("Mat_Amt").ToString) > 0) Then
                        MatCRate.Text = lblvatQTY.Text
                        RateVariation = Convert.ToDouble(dsAmt.Rows(0)("RateVar"))
                        QtyVariation = Convert.ToDouble(dsAmt.Rows(0)("QtyVar"))
                    End If
                End If


                debitCredit = 0
                tdsAmount = 0
                adAmount = 0
                debitTaskCredit = 0

                ' vouchTypeID chooses the deductions. 11 uses the debit qualifier, and 13 adds the
                ' debit amount and the task credit. 16 takes the debit qualifier as TDS and the
                ' credit qualifier as advance. Any other value leaves all four at zero.
                If vouchTypeID = 11 Then
                    debitCredit = Math.Abs(Convert.ToDouble(Val(lblDebitQualifier.Text)))
                ElseIf vouchTypeID = 13 Then
                    debitTaskCredit = Math.Abs(Convert.ToDouble(Val(DebitAmount.Text))) + Math.Abs(Convert.ToDouble(Val(lblTaskCredit.Text)))
                ElseIf vouchTypeID = 16 Then
                    tdsAmount = Math.Abs(Convert.ToDouble(Val(lblDebitQualifier.Text)))
                    adAmount = Math.Abs(Convert.ToDouble(Val(CreditQualifier.Text)))
                End If

                ' With a maximum retention percent set, retention is charged only while the total
                ' retained so far is above zero and below that maximum. At or above it, current
                ' retention is 0 and MAXRETFLAG is raised. A total of zero or less leaves CurrRet
                ' as bound. Without a maximum, retention is always computed.
                If Val(lblMaxRetPer.Text) > 0 Then
                    If Val(TotalRet.Text) > 0 Then
                        If Val(TotalRet.Text) < Val(lblMaxRetPer.Text) Then
                            If vouchTypeID = 0 Then
                                ' Type 0 rounds retention to a whole number before formatting,
                                ' while other types keep two decimals. A base of 1234 at 5 percent
                                ' gives 62.00 for type 0 and 61.70 otherwise.
                                CurrRet.Text = Format(Math.Round((ActualAmt + Val(MatCRate.Text) - debitCredit - tdsAmount + adAmount) * Val(QtyForMaximumRet.Text) * 0.01), "###.00")
                            Else
                                CurrRet.Text = Format(((ActualAmt + Val(MatCRate.Text) - debitCredit - tdsAmount + adAmount) * Val(QtyForMaximumRet.Text) * 0.01), "###.00")
                            End If
                        Else
                            CurrRet.Text = 0
                            MAXRETFLAG = True
                        End If

                    End If

                ElseIf vouchTypeID = 0 Then
                    CurrRet.Text = Format(Math.Round((ActualAmt + Val(MatCRate.Text) - debitCredit - tdsAmount + adAmount) * Val(QtyForMaximumRet.Text) * 0.01), "###.00")
                Else
                    CurrRet.Text = Format(((ActualAmt + Val(MatCRate.Text) - debitCredit - tdsAmount + adAmount) * Val(QtyForMaximumRet.Text) * 0.01), "###.00")
                End If

                Dim matrl As Double = 0
                ' matrl is the numeric material amount used by every later formula in this row.
                matrl = Convert.ToDouble(MatCRate.Text)

                MatCRate.Text = matrl

                ' Rate and quantity variations already in the labels are kept; only blank labels
                ' take the variations looked up above.
                If MatCRateVar.Text <> "" Then
                    MatCRateVar.Text = MatCRateVar.Text
                Else
                    MatCRateVar.Text = Format(RateVariation, "###.00")
                End If
                If MatCQtyVar.Text <> "" Then
                    MatCQtyVar.Text = MatCQtyVar.Text
                Else
                    MatCQtyVar.Text = Format(QtyVariation, "###.00")
                End If


                ' While no row has hit the maximum, retention is recomputed from current amount
                ' plus material, minus TDS, plus advance, replacing the value set above. Debit
                ' terms do not enter this base. Once MAXRETFLAG is true, this step is skipped for
                ' this row and every later row.
                If MAXRETFLAG = False Then
                    If vouchTypeID = 0 Then
                        CurrRet.Text = Format(Math.Round(Val(CDbl(CurrAmt.Text) + matrl - tdsAmount + adAmount) * Val(QtyForMaximumRet.Text) * 0.01), "###.00")
                    Else
                        CurrRet.Text = Format((Val(CDbl(CurrAmt.Text) + matrl - tdsAmount + adAmount) * Val(QtyForMaximumRet.Text) * 0.01), "###.00")
                    End If
                End If

                ' VAT is charged only when the work tax label is positive; otherwise it is 0.00.
                ' The base is current amount plus material, less debit, task credit and TDS, plus
                ' advance. A flag of 0 in the rate or quantity column removes the matching
                ' variation from the base. A base of 1000, work tax 4 and VAT-on 60 give 1000 * 4
                ' * 0.0001 * 60 = 24.00.
                If Convert.ToDouble(WCTAmt.Text) > 0 Then

                    If Not (vouchTypeID = 11) Or Not (vouchTypeID = 16) Or Not (vouchTypeID = 13) Then
                        '(CurrAmt+Matrial-DebitAmt-CreditAmt-TdsAmt-ADAmt)*WCTAmt*0.0001*WCTPercentage
                        If Val(VatOnRateVar.Text) = 1 And Val(VatOnQtyVar.Text) = 1 Then
                            VatAmt.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount) * Val(WCTAmt.Text) * 0.0001 * Val(VatonPer.Text), "###.00")

                        End If

                        If Val(VatOnRateVar.Text) = 1 And Val(VatOnQtyVar.Text) = 0 Then

                            VatAmt.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCQtyVar.Text)) * Val(WCTAmt.Text) * 0.0001 * Val(VatonPer.Text), "###.00")

                        End If
                        If Val(VatOnRateVar.Text) = 0 And Val(VatOnQtyVar.Text) = 1 Then

                            VatAmt.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCRateVar.Text)) * Val(WCTAmt.Text) * 0.0001 * Val(VatonPer.Text), "###.00")

                        End If
                        If Val(VatOnRateVar.Text) = 0 And Val(VatOnQtyVar.Text) = 0 Then

                            VatAmt.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCRateVar.Text) - Val(MatCQtyVar.Text)) * Val(WCTAmt.Text) * 0.0001 * Val(VatonPer.Text), "###.00")

                        End If

                    Else
                        If Val(VatOnRateVar.Text) = 1 And Val(VatOnQtyVar.Text) = 1 Then
                            VatAmt.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount) * Val(WCTAmt.Text) * 0.0001 * Val(VatonPer.Text), "###.00")

                        End If

                        If Val(VatOnRateVar.Text) = 1 And Val(VatOnQtyVar.Text) = 0 Then

                            VatAmt.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCQtyVar.Text)) * Val(WCTAmt.Text) * 0.0001 * Val(VatonPer.Text), "###.00")

                        End If
                        If Val(VatOnRateVar.Text) = 0 And Val(VatOnQtyVar.Text) = 1 Then

                            VatAmt.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCRateVar.Text)) * Val(WCTAmt.Text) * 0.0001 * Val(VatonPer.Text), "###.00")

                        End If
                        If Val(VatOnRateVar.Text) = 0 And Val(VatOnQtyVar.Text) = 0 Then

                            VatAmt.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCQtyVar.Text) - Val(lblDebitQualifier.Text)) * Val(WCTAmt.Text) * 0.0001 * Val(VatonPer.Text), "###.00")

                        End If
                    End If
                Else
                    VatAmt.Text = "0.00"

                End If

                VatAmt.DataBind()

                'STONRATEVAR  STONQTYVAR   NEW LOGIC FOR SERVICE AMT
                If Convert.ToDouble(STPer.Text) <> 0 Then


                    ' Service tax applies only when the ST percent is non-zero and the ST-on
                    ' percent is non-zero. It is the base times the service percent times the
                    ' ST-on percent divided by 10000, times the provider share divided by 100. A
                    ' base of 1000, service 12, ST-on 40 and provider 100 give 48.00. Only the 1/1
                    ' flag case also writes the receiver contribution, and that case's provider
                    ' base leaves out TDS and advance.
                    If Not (vouchTypeID = 11) Or Not (vouchTypeID = 16) Or Not (vouchTypeID = 13) Then
                        '(CurrAmt+Matrial-DebitAmt-CreditAmt-TdsAmt-ADAmt)*WCTAmt*ServicePer.Text*0.0001
                        If Val(STOnRateVar.Text) = 1 And Val(STOnQtyVar.Text) = 1 And Not Val(WC_WCTONPER.Text) = 0 Then
                            CURR_STTAXAMOUNT.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit) * Val(Val(ServicePer.Text)) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICEPROVIDER_PERCENT.Value) * 0.01, "###.00")
                            STSRContrib.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount) * Val(ServicePer.Text) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICERECEIVER_PERCENT.Value) * 0.01, "###.00")

                        End If
                        If Val(STOnRateVar.Text) = 1 And Val(STOnQtyVar.Text) = 0 And Not Val(WC_WCTONPER.Text) = 0 Then
                            CURR_STTAXAMOUNT.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCQtyVar.Text)) * Val(ServicePer.Text) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICEPROVIDER_PERCENT.Value) * 0.01, "###.00")

                        End If
                        If Val(STOnRateVar.Text) = 0 And Val(STOnQtyVar.Text) = 1 And Not Val(WC_WCTONPER.Text) = 0 Then
                            CURR_STTAXAMOUNT.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCRateVar.Text)) * Val(ServicePer.Text) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICEPROVIDER_PERCENT.Value) * 0.01, "###.00")

                        End If
                        If Val(STOnRateVar.Text) = 0 And Val(STOnQtyVar.Text) = 0 And Not Val(WC_WCTONPER.Text) = 0 Then
                            CURR_STTAXAMOUNT.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCRateVar.Text) - Val(MatCQtyVar.Text)) * Val(ServicePer.Text) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICEPROVIDER_PERCENT.Value) * 0.01, "###.00")

                        End If
                    Else
                        If Val(STOnRateVar.Text) = 1 And Val(STOnQtyVar.Text) = 1 And Not Val(WC_WCTONPER.Text) = 0 Then
                            CURR_STTAXAMOUNT.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit) * Val(Val(ServicePer.Text)) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICEPROVIDER_PERCENT.Value) * 0.01, "###.00")
                            STSRContrib.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount) * Val(ServicePer.Text) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICERECEIVER_PERCENT.Value) * 0.01, "###.00")


                        End If
                        If Val(STOnRateVar.Text) = 1 And Val(STOnQtyVar.Text) = 0 And Not Val(WC_WCTONPER.Text) = 0 Then
                            CURR_STTAXAMOUNT.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCQtyVar.Text)) * Val(ServicePer.Text) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICEPROVIDER_PERCENT.Value) * 0.01, "###.00")

                        End If
                        If Val(STOnRateVar.Text) = 0 And Val(STOnQtyVar.Text) = 1 And Not Val(WC_WCTONPER.Text) = 0 Then
                            CURR_STTAXAMOUNT.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCRateVar.Text)) * Val(ServicePer.Text) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICEPROVIDER_PERCENT.Value) * 0.01, "###.00")

                        End If
                        If Val(STOnRateVar.Text) = 0 And Val(STOnQtyVar.Text) = 0 And Not Val(WC_WCTONPER.Text) = 0 Then
                            CURR_STTAXAMOUNT.Text = Format(Val(CDbl(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(MatCRateVar.Text) - Val(MatCQtyVar.Text)) * Val(ServicePer.Text) * 0.0001 * Val(WC_WCTONPER.Text) * CDbl(SERVICEPROVIDER_PERCENT.Value) * 0.01, "###.00")

                        End If
                    End If

                Else
                    ' With a zero ST percent the service tax shows 0.00. With a zero ST-on percent
                    ' no case matches, and the label keeps its bound value.
                    CURR_STTAXAMOUNT.Text = "0.00"
                End If
                'Tax calculation added in vat and service tax  but vat is applied on basic amount


                NetAmt.Text = Format(Val(CurrAmt.Text) + matrl - debitCredit - debitTaskCredit - tdsAmount + adAmount - Val(CurrRet.Text) + Val(VatAmt.Text) + Val(CURR_STTAXAMOUNT.Text) + Val(lblTotalTaxP.Text), "###.00")
                ' The net amount just above is current amount plus material, minus debit, task
                ' credit and TDS, plus advance, minus retention, plus VAT, service tax and total
                ' tax. For example 1000 - 50 + 24 + 48 + 0 = 1022.00. The inner labels copy net
                ' and VAT so the nested display matches the row.
                stinnerNetAmt.Text = NetAmt.Text
                vatinnerWCTAmt.Text = VatAmt.Text

            Next

        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loads a fresh bill. It clears the stored CR/DR view state, rebinds the work-order grid and
    ''' records the work order's absolute debit. It then recalculates every row and builds the
    ''' lettered summary grid. CalculateTotals reads the labels bound by BindGridView, so it must
    ''' run after it, and grdConf must exist before any save because btnSave_Click rejects an empty
    ''' summary.
    ''' </summary>
    Protected Sub imgBtnLoadData_Click(sender As Object, e As EventArgs) Handles imgBtnLoadData.Click
        Try
            ViewState("RABillCRDR") = Nothing
            BindGridView()
            Dim oDaLayer As DataAccessLayer.RABillDL
            oDaLayer = New DataAccessLayer.RABillDL

            Dim dtDebitAmt As New DataTable
            ' The debit is fetched with a last argument of 1. A DBNull amount stores 0, and when
            ' no row comes back hidDebit keeps its previous value.
            dtDebitAmt = oDaLayer.GetDebitAmountForWO(Val(hdWONo.Value), Val(hdWOtype.Value), Val(hdExeBy.Value), 1)
            If dtDebitAmt.Rows.Count > 0 Then
                If Not IsDBNull(dtDebitAmt.Rows(0)("Amt")) Then
                    hidDebit.Value = Math.Abs(dtDebitAmt.Rows(0)("Amt"))
                Else
                    hidDebit.Value = 0
                End If
            End If

            CalculateTotals()

            ' MAXRETFLAG is read after CalculateTotals, which may have raised it on any row.
            If MAXRETFLAG Then
                ShowMessage("Max retention limit is reached. Retention will not be deducted.", "error")
            End If
            btnSave.Enabled = True
            Dim dtTemp As New DataTable

            'SrNo	Description	Percent	Add_Less	Amount	Expression

            dtTemp.Columns.Add("SrNo", GetType(String))
            dtTemp.Columns.Add("Description", GetType(String))
            dtTemp.Columns.Add("Percent", GetType(Double))
            dtTemp.Columns.Add("Add_Less", GetType(String))
            dtTemp.Columns.Add("Amount", GetType(Double))
            dtTemp.Columns.Add("Expression", GetType(String))

            Dim txtOther As New TextBox
            Dim html As String = "<asp:TextBox ID='txtOther' runat='server' />"

            ' Rows are added in a fixed order from A to T, so their indexes stay stable.
            ' insertRABill reads index 15 (P, Net Bill Amount), and the labour grids sit at
            ' indexes 11 to 13 (L, M, N). Every amount starts at 0, and the Expression column is
            ' display text only.
            dtTemp.Rows.Add("A", "Gross Amt (Material + Labour)", 0.0, "", 0.0, "")
            dtTemp.Rows.Add("B", "Debit", 0.0, "-", 0.0, "")
            dtTemp.Rows.Add("C", "Credit", 0.0, "+", 0.0, "")
            dtTemp.Rows.Add("D", "Adv Recovery", 0.0, "-", 0.0, "")
            dtTemp.Rows.Add("E", "Other", 0.0, "-", 0.0, "")
            dtTemp.Rows.Add("F", "Retention", 0.0, "-", 0.0, "GROSS")
            dtTemp.Rows.Add("G", "GST Provider Tax", 0.0, "+", 0.0, "")
            dtTemp.Rows.Add("H", "Service Tax", 0.0, "+", 0.0, "GROSS")
            dtTemp.Rows.Add("I", "VAT", 0.0, "+", 0.0, "GROSS") 'Changed for integration of vat
            dtTemp.Rows.Add("J", "WCT", 0.0, "-", 0.0, "GROSS - ADVRec")
            dtTemp.Rows.Add("K", "TDS", 0.0, "-", 0.0, "GROSS - ADVRec + VAT")
            dtTemp.Rows.Add("L", "PF Employee/Employer Contribution", 0.0, "+", 0.0, "")
            dtTemp.Rows.Add("M", "ESI Employee/Employer Contribution", 0.0, "+", 0.0, "")
            dtTemp.Rows.Add("N", "Insurance", 0.0, "+", 0.0, "")
            dtTemp.Rows.Add("O", "Labour Cess / LWF", 0.0, "-", 0.0, "")
            dtTemp.Rows.Add("P", "Net Bill Amount", 0.0, "", 0.0, "")

            dtTemp.Rows.Add("Q", "Total ST Service Receiver", 0.0, "-", 0.0, "")

            dtTemp.Rows.Add("R", "ST Recovered", 0.0, "-", 0.0, "")

            dtTemp.Rows.Add("S", "ST Service Receiver", 0.0, "-", 0.0, "Total ST Service Receiver-ST Recovered")

            dtTemp.Rows.Add("T", "GST Receiver Tax", 0.0, "-", 0.0, "")

            grdConf.DataSource = dtTemp
            grdConf.DataBind()
            grdConf.HeaderRow.TableSection = TableRowSection.TableHeader

            ' Only row E, Other, is editable. Its value is the Other amount that insertRABill
            ' splits over budget heads.
            For Each row As GridViewRow In grdConf.Rows
                Dim lblSrNo As Label = DirectCast(row.FindControl("lblSrNo"), Label)
                Dim txtAmount As TextBox = DirectCast(row.FindControl("txtAmount"), TextBox)
                If lblSrNo.Text = "E" Then
                    txtAmount.Enabled = True
                Else
                    txtAmount.Enabled = False
                End If
            Next
        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order before saving. A non-empty contractor bill number must not already exist
    ''' for the contractor, and the summary grid must have rows. Prior bills plus row K's amount
    ''' must not exceed the work order amount plus work and service tax, so Tot_Bills 90000 plus
    ''' 15000 against 100000 is rejected. A positive advance balance with row K at zero opens a
    ''' confirmation popup; otherwise insertRABill runs at once.
    ''' </summary>
    Protected Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Dim oWOHeader As New WOHeader(Val(hdWONo.Value))
            Dim oDaLayer As New DataAccessLayer.RABillDL
            Dim validation As Boolean = False
            Dim total_bill_amt As Double
            oWOHeader.Refresh()
            total_bill_amt = 0
            oWOHeader.WO_no = Val(hdWONo.Value)
            Dim dsverifycontbillno As DataSet
            dsverifycontbillno = oDaLayer.ValidationBillNo(hdContractor.Value.ToString, txtContBillNo.Text)
            If (dsverifycontbillno.Tables(0).Rows.Count > 0 AndAlso txtContBillNo.Text <> "") Then
                ShowMessage("Contractor Bill No already Exist.", "error")
                Exit Sub
            End If

            Dim grdCount As Integer = grdConf.Rows.Count
            If grdCount = 0 Then
                ShowMessage("RA Bill Not Saved.Please Check Work order are Presents or WO Not selected", "error")
                Exit Sub
            End If
            Dim grdlblSrNo As Label
            Dim grdtxtAmount As TextBox
            For Each grdrow As GridViewRow In grdConf.Rows
                grdlblSrNo = DirectCast(grdrow.FindControl("lblSrNo"), Label)
                If grdlblSrNo.Text = "K" Then
                    grdtxtAmount = DirectCast(grdrow.FindControl("txtAmount"), TextBox)
                    ' Row K's text is converted implicitly to Double, so blank text throws and the
                    ' save ends in the handler.
                    total_bill_amt = grdtxtAmount.Text
                End If
            Next
            If oWOHeader.Tot_Bills + Val(total_bill_amt) > (oWOHeader.TotAmt + oWOHeader.Tot_WorkTax + oWOHeader.Tot_ServiceTax) Then
                ShowMessage("Saving this bill exceeds the Work Order Amount. Cannot save this bill.", "error")
                btnSave.Enabled = True
                Exit Sub
            End If

            If (oWOHeader.GetAdvance_Current_Balance() > 0) And (Val(total_bill_amt) = 0) Then

                ' The save stops here. The popup's Yes button saves, and its No and close buttons
                ' re-enable Save.
                ModalPopupBill.Show()
                Exit Sub

            Else
                insertRABill()
            End If

        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Exports a report document to a PDF file on disk through Crystal export options. Every table
    ''' of the report gets connection details from the Reports* app settings. User id and password
    ''' are applied only when ReportsIntegratedSecurity reads "FALSE" in any letter case. Errors are
    ''' logged through ExceptionHandler rather than rethrown.
    ''' </summary>
    Private Sub Export(ByVal strFIlePath As String, ByVal rptDoc As ReportDocument)

        Try

            Dim expopts As New ExportOptions
            Dim diskOpts As New DiskFileDestinationOptions
            Dim rtfOpts As New PdfRtfWordFormatOptions
            Dim conInf As New ConnectionInfo

            'Get Report Path and assign to report document
            conInf.DatabaseName = System.Configuration.ConfigurationManager.AppSettings("ReportsInitialCatalog").ToString()
            conInf.ServerName = System.Configuration.ConfigurationManager.AppSettings("ReportsDatasourceName").ToString()
            ' The setting text is assigned to a Boolean property, so it must read True or False,
            ' or the conversion throws.
            conInf.IntegratedSecurity = System.Configuration.ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString()

            If System.Configuration.ConfigurationManager.AppSettings("ReportsIntegratedSecurity").ToString().Trim().ToUpper = "FALSE" Then
                conInf.UserID = System.Configuration.ConfigurationManager.AppSettings("ReportsUserID").ToString()
                conInf.Password = System.Configuration.ConfigurationManager.AppSettings("ReportsPassword").ToString()
            End If

            Dim subrpts As CrystalDecisions.CrystalReports.Engine.Tables
            ' Logon info is applied table by table because each table of the report carries its
            ' own connection.
            subrpts = rptDoc.Database.Tables
            For Each subrpt As CrystalDecisions.CrystalReports.Engine.Table In subrpts
                Dim logoninfos As TableLogOnInfo = subrpt.LogOnInfo
                logoninfos.ConnectionInfo = conInf
                subrpt.ApplyLogOnInfo(logoninfos)
            Next

            expopts = rptDoc.ExportOptions
            With expopts
                .ExportDestinationType = ExportDestinationType.DiskFile
                .FormatOptions = Nothing
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .DestinationOptions = diskOpts
                .FormatOptions = rtfOpts
            End With
            ' The file name is set after diskOpts was attached to the export options. This works
            ' because the options hold that same object.
            diskOpts.DiskFileName = strFIlePath
            rptDoc.Export()
            rptDoc.Refresh()
        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' Checks HasRecords up to the number of times set in the ReportDelay app setting and stops at
    ''' the first true result. There is no pause between checks, and a setting of zero skips the
    ''' loop.
    ''' </summary>
    Private Sub ReportDelay(ByVal objReportDocument As ReportDocument)

        Dim counter As Integer = 0

        Do While counter < ConfigurationManager.AppSettings("ReportDelay")

            If objReportDocument.HasRecords Then

                Exit Do
            End If

            counter += 1
        Loop

    End Sub

    ''' <summary>
    ''' Confirmation from the advance-balance popup saves the bill without repeating the checks in
    ''' btnSave_Click.
    ''' </summary>
    Protected Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        Try
            insertRABill()
        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Declining the popup only re-enables Save and leaves the page data in place for another
    ''' attempt.
    ''' </summary>
    Protected Sub btnNo_Click(sender As Object, e As EventArgs) Handles btnNo.Click
        Try
            btnSave.Enabled = True
        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Closing the popup acts like declining it: Save is enabled again and nothing is written.
    ''' </summary>
    Protected Sub imgbtnClose_Click(sender As Object, e As EventArgs) Handles imgbtnClose.Click
        Try
            btnSave.Enabled = True
        Catch ex As Exception
            Dim moreInfo As New System.Text.StringBuilder
            moreInfo.Append("User=" & Session.Item("username"))
            moreInfo.Append("; Comp=" & Session.Item("CompName"))

            ExceptionHandler(ex, moreInfo.ToString())
        End Try
    End Sub

End Class
