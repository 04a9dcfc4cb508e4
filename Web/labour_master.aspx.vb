' Maintains labour master records: it lists employees in a paged grid, filters them by name, loads
' one into an edit form, and saves the form through LabourMasterDL. On the first request,
' Page_Load fills the lookup drop-downs and binds the first grid page. After that, the pager's
' BindDataContainer event re-runs either the plain list or the name search, depending on the
' GridFlag value kept in hdGridBindType. Edit, new, back and cancel actions switch between the
' list and the form by toggling divContractorList and divAddContractor, and back and cancel also
' clear the form. Most handlers catch exceptions and pass them, with the session user and company,
' to ExceptionHandler. Shared web methods return JSON strings or arrays to client script.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Collections
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Web.UI.HtmlControls
Imports System.Collections.Generic
Imports DataAccessLayer
Imports HEntityFramework
Imports System.Web.Services



''' <summary>
''' Page class built on PageBase. A new instance handles each request, so values that must survive a
''' postback (the record being edited, which grid query to replay) are kept in hidden fields rather
''' than in the private fields below.
''' </summary>
Public Class labour_master
    Inherits PageBase

    Protected WithEvents UpdateProgress2 As UpdateProgress
    Protected WithEvents txtLabourName As TextBox
    Protected WithEvents imgSearchContractor As ImageButton
    Protected WithEvents imgbtnNew As Button
    Protected WithEvents GridViewPager As Pager
    Protected WithEvents gvLabourList As GridView
    Protected WithEvents divContractorList As HtmlGenericControl
    Protected WithEvents btnBackContractor As Button
    Protected WithEvents CollapsiblePanelExtender1 As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows As System.Web.UI.WebControls.Image
    Protected WithEvents pnlContrHead As Panel
    Protected WithEvents txtEmployeeCode As TextBox
    Protected WithEvents ddltital As DropDownList
    Protected WithEvents txtfname As TextBox
    Protected WithEvents txtmname As TextBox
    Protected WithEvents txtlname As TextBox
    Protected WithEvents ddlstatus As DropDownList
    Protected WithEvents txtJoiningDate As TextBox
    Protected WithEvents txtleaveingdate As TextBox
    Protected WithEvents ddlLeavingReasons As DropDownList
    Protected WithEvents ddlEmploymentTypes As DropDownList
    Protected WithEvents txtBiometricRefNo As TextBox
    Protected WithEvents txtDailywages As TextBox
    Protected WithEvents pnlContractor As Panel
    Protected WithEvents CollapsiblePanelExtender2 As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows1 As System.Web.UI.WebControls.Image
    Protected WithEvents pnlContactHead As Panel
    Protected WithEvents pnlContact As Panel
    Protected WithEvents CollapsiblePanelExtender3 As AjaxControlToolkit.CollapsiblePanelExtender
    Protected WithEvents imgArrows2 As System.Web.UI.WebControls.Image
    Protected WithEvents pnlOtherHead As Panel
    Protected WithEvents txtfathername As TextBox
    Protected WithEvents txtmothername As TextBox
    Protected WithEvents ddlgender As DropDownList
    Protected WithEvents txtDOB As TextBox
    Protected WithEvents RegularExpressionValidator2 As RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator3 As RegularExpressionValidator
    Protected WithEvents ddlBloodGroup As DropDownList
    Protected WithEvents ddlMaritialStatus As DropDownList
    Protected WithEvents txtSpouceName As TextBox
    Protected WithEvents txtIdentificationMarks As TextBox
    Protected WithEvents txtpan As TextBox
    Protected WithEvents txtAadharNo As TextBox
    Protected WithEvents txtUAN As TextBox
    Protected WithEvents txtpf As TextBox
    Protected WithEvents txtPFstartdate As TextBox
    Protected WithEvents RegularExpressionValidator5 As RegularExpressionValidator
    Protected WithEvents RegularExpressionValidator6 As RegularExpressionValidator
    Protected WithEvents txtesino As TextBox
    Protected WithEvents txtpassportno As TextBox
    Protected WithEvents txtpassprotissuedby As TextBox
    Protected WithEvents txtPermanentAddress As TextBox
    Protected WithEvents txtTemporaryAddress As TextBox
    Protected WithEvents txtmobile1 As TextBox
    Protected WithEvents txtmobile2 As TextBox
    Protected WithEvents txtemail1 As TextBox
    Protected WithEvents txtemail2 As TextBox
    Protected WithEvents txttelephoneoffice1 As TextBox
    Protected WithEvents txttelephoneoffice2 As TextBox
    Protected WithEvents txttelephoneResidence As TextBox
    Protected WithEvents pnlOther As Panel
    Protected WithEvents imgbtnSave As Button
    Protected WithEvents btnBack As Button
    ''' <summary>
    ''' Hidden input that sits next to the client-side SetMode and SetCancel calls; this class reads
    ''' and writes no value on it.
    ''' </summary>
    Protected WithEvents hdMode As HtmlInputHidden
    Protected WithEvents divContractorGroup As HtmlGenericControl
    Protected WithEvents btnbk As Button
    Protected WithEvents Hidden1 As HtmlInputHidden
    Protected WithEvents divRegSupplier As HtmlGenericControl
    Protected WithEvents divAddContractor As HtmlGenericControl
    ''' <summary>
    ''' Id of the labour record shown in the form. Zero means a new record. Editing a row sets it, a
    ''' save overwrites it with the id the data layer returns, and Reset and ClearControls put it
    ''' back to 0.
    ''' </summary>
    Protected WithEvents hdEid As HiddenField
    Protected WithEvents hdConnNo As HiddenField
    Protected WithEvents hdLibNo As HiddenField
    ''' <summary>
    ''' Contractor number used by the delete handler and the account-link row binding. This class
    ''' only compares it with zero and passes it on; it never assigns it.
    ''' </summary>
    Protected WithEvents hdContractorNo As HiddenField
    ''' <summary>
    ''' Holds the GridFlag value of the last grid fill ("1" for the full list, "2" for the name
    ''' search), so a pager click on a later postback replays the same kind of query.
    ''' </summary>
    Protected WithEvents hdGridBindType As HiddenField
    ''' <summary>
    ''' Set to True by the save handler; nothing in this class reads it back.
    ''' </summary>
    Protected WithEvents hdisConfirm As HiddenField
    Protected WithEvents hdContrGrpno As HiddenField
    Protected WithEvents hdDocTypeID As HiddenField
    Protected WithEvents hDDocType As HiddenField
    Protected WithEvents hdTemplateID As HiddenField
    Protected WithEvents UpPaymentSchedule As UpdatePanel

    ''' <summary>
    ''' Data-layer objects created with each page instance. Several methods declare locals with
    ''' these same names, and inside those methods the locals are used instead.
    ''' </summary>
    Dim objContractorDL As ContractorDL = New ContractorDL()
    Dim objLabourMasterDL As LabourMasterDL = New LabourMasterDL()
    Dim emptyTable As System.Data.DataTable = New System.Data.DataTable()


    ''' <summary>
    ''' Calls the base Page_Load first so PageBase's own setup runs before any grid or lookup work.
    ''' Everything else runs only on the first request. Drop-down items and grid rows then persist
    ''' through postbacks by the page's normal state handling rather than being rebuilt here.
    ''' </summary>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)
        Try
            If IsPostBack = False Then
                ' Starts from the pager's initial page size and first page, so the first bind
                ' fetches page one.
                GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
                GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
                '-----Populate Contractor Grid-----'
                BindContractorList()
                ' Must follow BindContractorList, because the bind sets PagerRecordCount and
                ' PagerMaxPageIndex, which the page links are built from.
                GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)

                ' Marital status and gender are fixed lists built with Items.Insert. Calling their
                ' loaders a second time would append duplicate entries, which is why only this
                ' first-request path calls them. The data-bound loaders below are also called
                ' again by imgbtnNew_Click.
                GetMaritialStatus(SessionManager.GUID)
                GetBloodGroup(SessionManager.GUID)
                GetStatus(SessionManager.GUID)
                GetTitale(SessionManager.GUID)
                GetLeavingReasons(SessionManager.GUID)
                GetEmploymentTypes(SessionManager.GUID)
                GetGender(SessionManager.GUID)
                BindFixedGroupList()
                ' Date boxes start with a fixed placeholder date string, not empty text, so the
                ' save path always has a date to send. Reset and ClearControls restore the same
                ' string.
                txtJoiningDate.Text = "01/01/1901"
                txtleaveingdate.Text = "01/01/1901"
                txtDOB.Text = "01/01/1901"
                txtPFstartdate.Text = "01/01/1901"
                GetCompany()

            End If
        Catch ex As Exception
            ' The context string repeats the user name, which ExceptionHandler also adds, so the
            ' logged text contains the user twice.
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Sends an exception to Services.ErrorHandlingService with a text of the form page-name,
    ''' "User=", the session user and, when present, "; Additional Info=" plus the caller's text.
    ''' The page name is joined without a separator. For user u1 and info "User=u1; Comp=C1" the
    ''' text is "Contractor.aspxUser=u1; Additional Info=User=u1; Comp=C1".
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)
        Try
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                strBuilder.Append("; Additional Info=" & strAdditionalInfo)
            End If
            Services.ErrorHandlingService(ex, "Contractor.aspx" + strBuilder.ToString())
        Catch innerEx As Exception
            ' If reporting the error fails too, the inner exception is written straight into the
            ' response under a red heading instead of being reported, so the user sees its full
            ' text.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + innerEx.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Shows a pop-up in the browser by registering a startup script that calls swal with the
    ''' ModuleName app setting as the title, the message as the text, and MessageType (such as
    ''' "success" or "error") as the type.
    ''' </summary>
    Protected Sub ShowMessage(ByVal Message As String, ByVal MessageType As String)
        Dim ModuleName As String = ConfigurationManager.AppSettings("ModuleName")

        ' The message is placed inside single-quoted JavaScript strings, so backslashes are
        ' doubled and line breaks and apostrophes are removed; any of these left in would end the
        ' literal early and break the script. For example, "Can't save" followed by CR LF becomes
        ' "Cant save".
        Message = Message.Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        Dim sweetAlert As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, Message, MessageType)
        Dim strScript As StringBuilder = New StringBuilder()
        strScript.Append("<script language='javascript'>")
        strScript.Append(sweetAlert)
        strScript.Append("</script>")
        ' Every pop-up uses the same type and key ("ajax"). ScriptManager keeps only the first
        ' script registered under a given type and key, so if two messages are raised in one
        ' request, only the first appears.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strScript.ToString(), False)
    End Sub

    ''' <summary>
    ''' Fetches one page of the labour list from the data layer and binds it. The returned DataSet
    ''' carries the page's rows in table 0 and the total row count in the first cell of table 1.
    ''' That count drives the pager's record count and page total.
    ''' </summary>
    Private Sub BindContractorList()
        Try
            Dim objContractorDL As LabourMasterDL = New LabourMasterDL()
            Dim dsContractorParams = New DataSet()
            Dim Count As Integer 'Variable to hold count for pager

            ' The pager stays hidden unless rows are found further down, so an empty list shows no
            ' page links.
            GridViewPager.Visible = False
            ' Records that the plain list, not a search, is on screen, so
            ' GridViewPager_BindDataContainer calls this method again on the next page change.
            hdGridBindType.Value = GridFlag.GridBind ' Mark Grid load


            ' Recalculate start limit for Page Number
            Dim StartLimit As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference

            ' Passes the start value, the page size and the session's GUID. This overload returns
            ' a DataSet, unlike the single-argument overload GridSearch uses.
            dsContractorParams = objContractorDL.GetLaoburList(StartLimit, GridViewPager.PagerDataContainerSize, SessionManager.GUID)
            Count = 0
            ' Count stays 0 when the count table has no rows, which then gives a page total of 0.
            If dsContractorParams.Tables(1) IsNot Nothing Then
                If dsContractorParams.Tables(1).Rows.Count > 0 Then
                    Count = CInt(dsContractorParams.Tables(1).Rows(0)(0)) 'Taking count from second table for pager

                End If
            End If

            ' With no rows, the grid is bound to Nothing. It then renders no header row, and the
            ' pager keeps the hidden state set above.
            If dsContractorParams.Tables(0).Rows.Count > 0 Then ' If data exists only 
                'set GridviewPager properties before giving Datasource n bind call
                GridViewPager.PagerRecordCount = Count
                gvLabourList.DataSource = dsContractorParams.Tables(0)
                gvLabourList.DataBind()
                ' Moves the header into a thead section for the client-side table styling and
                ' scripts. HeaderRow only exists after rows have been bound, so this line must
                ' stay inside the rows-found branch.
                gvLabourList.HeaderRow.TableSection = TableRowSection.TableHeader
                ' Decimal.Divide avoids integer division so the remainder survives before rounding
                ' up. For example, 45 records with a page size of 20 give 2.25, which rounds up to
                ' 3 pages; exactly 40 records give 2.
                Dim PageDouble As Double = Convert.ToDouble(Decimal.Divide(Count, GridViewPager.PagerDataContainerSize))
                Dim PageInt As Integer = Math.Ceiling(PageDouble)
                GridViewPager.PagerMaxPageIndex = CType(Math.Ceiling(PageDouble), Integer)
                GridViewPager.Visible = True
            Else
                gvLabourList.DataSource = Nothing
                gvLabourList.DataBind()
            End If
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' Loads one labour record by id and copies its fields into the form controls in order. Setting
    ''' SelectedValue to a value a drop-down does not contain throws. The catch then reports the
    ''' error, and every control after the failing line keeps its previous text.
    ''' </summary>
    Private Sub DisplayLabourDetails(ByVal intContractorID As Integer)
        Try
            Dim objlabourmaster As New LabourMaster()
            Dim objLabourMasterdl As New LabourMasterDL()
            objlabourmaster = objLabourMasterdl.GetLabourDetails(intContractorID, SessionManager.GUID)
            ddltital.SelectedValue = objlabourmaster.TitalId
            txtEmployeeCode.Text = objlabourmaster.EmployeeCode.ToString().Trim()
            txtfname.Text = objlabourmaster.FristName.Trim()
            txtmname.Text = objlabourmaster.MiddleName.Trim()
            txtlname.Text = objlabourmaster.LastName.Trim()
            txtBiometricRefNo.Text = objlabourmaster.BiometricRefNo
            ddlstatus.SelectedValue = objlabourmaster.Status
            ddlLeavingReasons.SelectedValue = objlabourmaster.LeavingReasonID
            txtJoiningDate.Text = objlabourmaster.JoiningDate
            txtleaveingdate.Text = objlabourmaster.LeavingDate
            txtfathername.Text = objlabourmaster.FatherName
            txtmothername.Text = objlabourmaster.MotherName
            txtmobile1.Text = objlabourmaster.Mobile1
            txtmobile2.Text = objlabourmaster.Mobile2
            txtpassportno.Text = objlabourmaster.PassportNumber
            txtpassprotissuedby.Text = objlabourmaster.PassportIssuedBy
            txtpan.Text = objlabourmaster.PAN
            txtpf.Text = objlabourmaster.PFNo.Trim()
            ' Only the PF start date is formatted, using "d", the current culture's short date
            ' pattern. The other dates are assigned as they come from the entity.
            txtPFstartdate.Text = objlabourmaster.PFStartDate.ToString("d")
            txtPermanentAddress.Text = objlabourmaster.PermanentAddress
            txtTemporaryAddress.Text = objlabourmaster.TemporaryAddress
            txttelephoneoffice1.Text = objlabourmaster.TelephoneOffice1
            txttelephoneoffice2.Text = objlabourmaster.TelephoneOffice2
            txttelephoneResidence.Text = objlabourmaster.TelephoneResidence
            txtemail1.Text = objlabourmaster.Email1
            txtemail2.Text = objlabourmaster.Email2
            txtesino.Text = objlabourmaster.ESINo
            txtUAN.Text = objlabourmaster.UAN
            txtAadharNo.Text = objlabourmaster.AadharNo
            txtDOB.Text = objlabourmaster.DOB
            ddlgender.SelectedValue = objlabourmaster.Gender
            ' Blood group and marital status are checked with FindByValue first, so a stored value
            ' missing from the list leaves the current selection unchanged instead of throwing and
            ' stopping the rest of the load.
            If (ddlBloodGroup.Items.FindByValue(Convert.ToString(objlabourmaster.BloodGroup).Trim())) IsNot Nothing Then
                ddlBloodGroup.SelectedValue = Convert.ToString(objlabourmaster.BloodGroup).Trim()
            End If
            If (ddlMaritialStatus.Items.FindByValue(Convert.ToString(objlabourmaster.MaritialStatus).Trim())) IsNot Nothing Then
                ddlMaritialStatus.SelectedValue = Convert.ToString(objlabourmaster.MaritialStatus).Trim()
            End If
            txtIdentificationMarks.Text = objlabourmaster.IdentificationMarks
            txtSpouceName.Text = objlabourmaster.SpouceName
            ddlstatus.SelectedValue = objlabourmaster.Status
            ddlEmploymentTypes.SelectedValue = objlabourmaster.EmploymentTypeId
            txtDailywages.Text = objlabourmaster.ACTC
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Puts the form back to the new-record state: the id becomes 0, text boxes are emptied, date
    ''' boxes get the placeholder date, and drop-downs return to index 0.
    ''' </summary>
    Private Sub Reset()
        Try
            hdEid.Value = 0
            txtEmployeeCode.Text = String.Empty
            ' Index 0 is the "--Select--" item that every lookup loader inserts at the top of its
            ' list.
            ddltital.SelectedIndex = 0

            txtfname.Text = String.Empty
            txtmname.Text = String.Empty
            txtlname.Text = String.Empty
            txtJoiningDate.Text = "01/01/1901"
            txtleaveingdate.Text = "01/01/1901"

            ddlLeavingReasons.SelectedIndex = 0
            ddlEmploymentTypes.SelectedIndex = 0
            txtBiometricRefNo.Text = String.Empty
            txtfathername.Text = String.Empty
            txtmothername.Text = String.Empty
            txtmobile1.Text = String.Empty
            txtmobile2.Text = String.Empty
            txtpan.Text = String.Empty
            txtpassportno.Text = String.Empty
            txtpassprotissuedby.Text = String.Empty
            txtIdentificationMarks.Text = String.Empty
            txtUAN.Text = String.Empty
            txtemail1.Text = String.Empty
            txtemail2.Text = String.Empty
            txtesino.Text = String.Empty
            txtTemporaryAddress.Text = String.Empty
            txttelephoneoffice1.Text = String.Empty
            txttelephoneoffice2.Text = String.Empty
            txttelephoneResidence.Text = String.Empty
            txtSpouceName.Text = String.Empty
            txtpf.Text = String.Empty
            txtPFstartdate.Text = "01/01/1901"

            ddlgender.SelectedIndex = 0
            ddlMaritialStatus.SelectedIndex = 0
            ddlBloodGroup.SelectedIndex = 0
            txtIdentificationMarks.Text = String.Empty

            txtDOB.Text = "01/01/1901"
            txtAadharNo.Text = String.Empty
            txtPermanentAddress.Text = String.Empty
            txtDOB.Text = "01/01/1901"

            ' An empty list (bound to Nothing) has no header row.
            If gvLabourList.HeaderRow IsNot Nothing Then gvLabourList.HeaderRow.TableSection = TableRowSection.TableHeader
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try


    End Sub

    ''' <summary>
    ''' Builds the marital status list by hand. Each value equals its label, so that same text is
    ''' what is saved and later matched by DisplayLabourDetails. The "--Select--" item has an empty
    ''' value. The string positions "0" to "5" are converted to integer indexes.
    ''' </summary>
    Private Sub GetMaritialStatus(ByVal GUID As Integer)
        Try
            ddlMaritialStatus.Items.Insert("0", New ListItem("--Select--", ""))
            ddlMaritialStatus.Items.Insert("1", New ListItem("Married", "Married"))
            ddlMaritialStatus.Items.Insert("2", New ListItem("Single", "Single"))
            ddlMaritialStatus.Items.Insert("3", New ListItem("Widowed", "Widowed"))
            ddlMaritialStatus.Items.Insert("4", New ListItem("Separated", "Separated"))
            ddlMaritialStatus.Items.Insert("5", New ListItem("Divorced", "Divorced"))

            ' Right after filling, the selection is the first item, so hdLibNo receives that
            ' item's empty value.
            hdLibNo.Value = ddlMaritialStatus.SelectedValue
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub
    Private Sub GetCategoryList(ByVal LibNo As Integer)
        Try
            Dim objContractorDL As ContractorDL = New ContractorDL()
            Dim dtCategorylist As DataTable = New DataTable()
            dtCategorylist = objContractorDL.GetCategoryList(LibNo)
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub
    Private Sub GetContractorCategory(ByVal LibNo As Integer, ByVal ContractorNo As Integer)
        Try

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Binds blood groups with the Blood_Group column as both text and value, so the stored value
    ''' is the displayed text. The "--Select--" entry must be inserted after DataBind, because
    ''' DataBind replaces all existing items. The same replacement means repeated calls do not pile
    ''' up duplicates.
    ''' </summary>
    Private Sub GetBloodGroup(ByVal GUID As Integer)
        Try
            Dim objLabourMasterDL As LabourMasterDL = New LabourMasterDL()
            Dim dtBlood_Group As DataTable = New DataTable()
            dtBlood_Group = objLabourMasterDL.GetBlood_Group()
            ddlBloodGroup.DataSource = dtBlood_Group
            ddlBloodGroup.DataTextField = "Blood_Group"
            ddlBloodGroup.DataValueField = "Blood_Group"
            ddlBloodGroup.DataBind()
            ddlBloodGroup.Items.Insert(0, New ListItem("--Select--", ""))
            ddlBloodGroup.SelectedIndex = 0
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Status items carry the ID column as their value, and the "--Select--" entry gets 0. The save
    ''' handler sends SelectedValue as it is.
    ''' </summary>
    Private Sub GetStatus(ByVal GUID As Integer)
        Try
            Dim objLabourMasterDL As LabourMasterDL = New LabourMasterDL()
            Dim dtStatus As DataTable = New DataTable()
            dtStatus = objLabourMasterDL.GetEmployementStatus()
            ddlstatus.DataSource = dtStatus
            ddlstatus.DataTextField = "Status"
            ddlstatus.DataValueField = "ID"
            ddlstatus.DataBind()
            ddlstatus.Items.Insert(0, New ListItem("--Select--", 0))
            ddlstatus.SelectedIndex = 0
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Titles are valued by Title_ID. The save handler converts the selection with Val, so the
    ''' "--Select--" value "0" becomes 0.
    ''' </summary>
    Private Sub GetTitale(ByVal GUID As Integer)
        Try
            Dim objLabourMasterDL As LabourMasterDL = New LabourMasterDL()
            Dim dttitales As DataTable = New DataTable()
            dttitales = objLabourMasterDL.GetEmploymentTitle()
            ddltital.DataSource = dttitales
            ddltital.DataTextField = "Title"
            ddltital.DataValueField = "Title_ID"
            ddltital.DataBind()
            ddltital.Items.Insert(0, New ListItem("--Select--", 0))
            ddltital.SelectedIndex = 0
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Leaving reasons are valued by LeavingReason_No, with "--Select--" as 0. As with the other
    ''' data-bound lists, DataBind clears earlier items before the top entry is inserted.
    ''' </summary>
    Private Sub GetLeavingReasons(ByVal GUID As Integer)
        Try
            Dim objLabourMasterDL As LabourMasterDL = New LabourMasterDL()
            Dim dtableLeavingReasons As DataTable = New DataTable()
            dtableLeavingReasons = objLabourMasterDL.getLeavingReasons()

            ddlLeavingReasons.DataSource = dtableLeavingReasons
            ddlLeavingReasons.DataTextField = "LeavingReason_Name"
            ddlLeavingReasons.DataValueField = "LeavingReason_No"
            ddlLeavingReasons.DataBind()
            ddlLeavingReasons.Items.Insert(0, New ListItem("--Select--", 0))
            ddlLeavingReasons.SelectedIndex = 0

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try


    End Sub
    ''' <summary>
    ''' Employment types are valued by EmpType_Id, with "--Select--" as 0. The save handler passes
    ''' the selection through Val, so an empty value would also give 0.
    ''' </summary>
    Private Sub GetEmploymentTypes(ByVal GUID As Integer)
        Try
            Dim objLabourMasterDL As LabourMasterDL = New LabourMasterDL()
            Dim dtEmploymentTypes As DataTable = New DataTable()
            dtEmploymentTypes = objLabourMasterDL.GetEmploymentTypes()

            ddlEmploymentTypes.DataSource = dtEmploymentTypes
            ddlEmploymentTypes.DataTextField = "Emp_Type"
            ddlEmploymentTypes.DataValueField = "EmpType_Id"
            ddlEmploymentTypes.DataBind()
            ddlEmploymentTypes.Items.Insert(0, New ListItem("--Select--", 0))
            ddlEmploymentTypes.SelectedIndex = 0

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try


    End Sub
    ''' <summary>
    ''' Fixed gender list with values "M" and "F" and "0" for no choice. Items.Insert adds entries
    ''' without clearing, so a second call would show each option twice.
    ''' </summary>
    Private Sub GetGender(ByVal GUID As Integer)
        Try

            ddlgender.Items.Insert("0", New ListItem("--Select--", "0"))
            ddlgender.Items.Insert("1", New ListItem("Male", "M"))
            ddlgender.Items.Insert("2", New ListItem("Female", "F"))
            ddlgender.SelectedValue = "0"
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub
    Private Sub GetCompany()
        Try
            Dim objContractorDL As ContractorDL = New ContractorDL()
            Dim dtContractorParams As DataTable = New DataTable()
            dtContractorParams = objContractorDL.GetCompany(SessionManager.GUID, 0, 5000)
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Reads the contractor groups for the session's GUID. When there are none, it adds one blank
    ''' row, so the table always has at least one row.
    ''' </summary>
    Private Sub BindContractorGroup()
        Try

            Dim objContractorDL As ContractorDL = New ContractorDL()
            Dim dtContractorGroup As DataTable = New DataTable()
            dtContractorGroup = objContractorDL.GetContractorGroup(SessionManager.GUID)
            If dtContractorGroup.Rows.Count = 0 Then
                Dim _ldr As DataRow = dtContractorGroup.NewRow()
                dtContractorGroup.Rows.Add(_ldr)
            End If

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    Private Sub BindFixedGroupList()
        Try
            Dim objContractorDL As ContractorDL = New ContractorDL()
            Dim dsFixedGroupList As New DataSet()
            dsFixedGroupList = objContractorDL.GetAccountDetails(SessionManager.GUID)
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' Resets the same fields as Reset, then calls GetCompany. The cancel, back-to-list and delete
    ''' paths use this method, while btnBack_Click uses Reset.
    ''' </summary>
    Private Sub ClearControls()
        Try
            hdEid.Value = 0

            txtEmployeeCode.Text = String.Empty
            ddltital.SelectedIndex = 0
            txtfname.Text = String.Empty
            txtmname.Text = String.Empty
            txtlname.Text = String.Empty
            txtJoiningDate.Text = "01/01/1901"
            txtleaveingdate.Text = "01/01/1901"
            ddlLeavingReasons.SelectedIndex = 0
            ddlEmploymentTypes.SelectedIndex = 0
            txtBiometricRefNo.Text = String.Empty
            txtfathername.Text = String.Empty
            txtmothername.Text = String.Empty
            txtmobile1.Text = String.Empty
            txtmobile2.Text = String.Empty
            txtpan.Text = String.Empty
            txtpassportno.Text = String.Empty
            txtpassprotissuedby.Text = String.Empty
            txtIdentificationMarks.Text = String.Empty
            txtUAN.Text = String.Empty
            txtemail1.Text = String.Empty
            txtemail2.Text = String.Empty
            txtesino.Text = String.Empty
            txtTemporaryAddress.Text = String.Empty
            txttelephoneoffice1.Text = String.Empty
            txttelephoneoffice2.Text = String.Empty
            txttelephoneResidence.Text = String.Empty
            txtSpouceName.Text = String.Empty
            txtpf.Text = String.Empty
            txtPFstartdate.Text = "01/01/1901"
            ddlgender.SelectedIndex = 0
            ddlMaritialStatus.SelectedIndex = 0
            ddlBloodGroup.SelectedIndex = 0
            txtDOB.Text = "01/01/1901"
            txtPermanentAddress.Text = String.Empty
            txtAadharNo.Text = String.Empty
            GetCompany()

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    Private Sub SaveTDSAcc()
        Try
            Dim objContractorDL As ContractorDL = New ContractorDL()
            Dim dt As New ArrayList()
            ShowMessage("TDS Account Saved Successfully", "success")
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    Private Sub SaveContractorAcc()
        Try
            Dim objContractorDL As ContractorDL = New ContractorDL()
            Dim dt As New ArrayList()
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try


    End Sub
    Private Sub ContGRidBind()
        Try

            Dim dtContRecord As DataSet = Nothing


            Dim dt As DataTable = dtContRecord.Tables(0)

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try


    End Sub

    Protected Sub btnSaveRegCont_Click(sender As Object, e As EventArgs)
        Try

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Name search: loads the full labour list, keeps the rows whose EmployeeName contains the
    ''' search text, then cuts out the current page with Services.FilterDataPageWise.
    ''' FilterDataPageWise returns the same page-rows-plus-count DataSet shape that
    ''' BindContractorList receives from the data layer.
    ''' </summary>
    Private Sub GridSearch()
        Try
            Dim dtBudgetHead As System.Data.DataTable = New System.Data.DataTable()
            Dim dtBudgetHeadFiltered As System.Data.DataTable = New System.Data.DataTable()
            Dim objContractorDL As LabourMasterDL = New LabourMasterDL()
            dtBudgetHead = objContractorDL.GetLaoburList(SessionManager.GUID)
            Dim objDs As DataSet = New DataSet()
            Dim dtTable As DataTable = New DataTable()
            GridViewPager.Visible = False

            ' Same page-number-to-start conversion as in BindContractorList, so both paths page
            ' the same way.
            Dim startLimit As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
            ' Records that a search is on screen, so pager clicks re-run this filter instead of
            ' the full list.
            hdGridBindType.Value = GridFlag.GridSearch ' Mark Grid search
            ' The text typed by the user is escaped before it is placed in the quoted LIKE
            ' pattern. For example, A'b% becomes the filter EmployeeName Like '%A''b[%]%', which
            ' matches the literal text A'b%.
            If dtBudgetHead.Select("EmployeeName Like '%" & EscapeLikeValue(txtLabourName.Text) & "%'").Length > 0 Then

                dtBudgetHeadFiltered = dtBudgetHead.Select("EmployeeName Like '%" & EscapeLikeValue(txtLabourName.Text) & "%'").CopyToDataTable()


                ' Pages the filtered rows in memory, using the same start value and page size the
                ' pager uses for the full list.
                objDs = Services.FilterDataPageWise(dtBudgetHeadFiltered, startLimit, GridViewPager.PagerDataContainerSize) 'For filter

                Dim pagerCount As Integer = 0
                If objDs.Tables(1) IsNot Nothing Then
                    If objDs.Tables(1).Rows.Count > 0 Then
                        pagerCount = CInt(objDs.Tables(1).Rows(0)(0)) 'Taking count from second table for pager

                    End If
                End If
                If objDs.Tables(0).Rows.Count > 0 Then
                    GridViewPager.PagerRecordCount = pagerCount
                    dtTable = objDs.Tables(0)
                    ' Sorting is set on the table's DefaultView, which the grid binds through. The
                    ' rows are therefore ordered by Employee_No only within the page already cut,
                    ' not across all matches.
                    dtTable.DefaultView.Sort = "Employee_No ASC"
                    gvLabourList.DataSource = dtTable
                    gvLabourList.DataBind()

                    gvLabourList.HeaderRow.TableSection = TableRowSection.TableHeader

                    ' Same ceiling calculation as the full list; for example, 7 matches with a
                    ' page size of 5 give 2 pages.
                    Dim PageDouble As Double = Convert.ToDouble(Decimal.Divide(pagerCount, GridViewPager.PagerDataContainerSize))
                    Dim PageInt As Integer = Math.Ceiling(PageDouble)
                    GridViewPager.PagerMaxPageIndex = CType(Math.Ceiling(PageDouble), Integer)
                    GridViewPager.Visible = True
                End If

            Else
                ' With no matching names, the grid is emptied and the user is told no records were
                ' found. The pager was already hidden above.
                gvLabourList.DataSource = Nothing
                gvLabourList.DataBind()
                ShowMessage("Records Not Found", "error")

            End If


        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' Escapes text for a DataColumn LIKE expression inside single quotes. Brackets, star and
    ''' percent are wrapped in brackets so they match literally, and an apostrophe is doubled so it
    ''' does not end the quoted value. Nothing gives an empty string, and the pattern '%%' then
    ''' matches every non-null name.
    ''' </summary>
    Private Shared Function EscapeLikeValue(ByVal value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Dim sb As New StringBuilder()
        For Each ch As Char In value
            Select Case ch
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Called by the pager when the user changes page. It leaves edit mode, then replays whichever
    ''' query last filled the grid. The hidden field's string is compared numerically with the enum,
    ''' so "1" matches GridBind and "2" matches GridSearch, and any other value binds nothing.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        gvLabourList.EditIndex = -1
        If (hdGridBindType.Value = GridFlag.GridBind) Then
            BindContractorList()
        ElseIf (hdGridBindType.Value = GridFlag.GridSearch) Then
            GridSearch()
        End If

    End Sub

    Protected Sub txtGroupNameFooter_TextChanged(sender As Object, e As EventArgs)
        Try
            Dim txtGroupname As TextBox = DirectCast(sender, TextBox)

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Handles the row's EditRow command. It finds the clicked row through the LinkButton's naming
    ''' container, reads the record id from that row's lblContractorId label, and opens the form
    ''' filled with that record. A label text that is not numeric throws in Convert.ToInt32, and the
    ''' catch reports it.
    ''' </summary>
    Protected Sub gvLabourList_RowCommand(sender As Object, e As GridViewCommandEventArgs) Handles gvLabourList.RowCommand
        Try
            If (e.CommandName = "EditRow") Then
                Dim clickedRowPointer As GridViewRow = CType(CType(e.CommandSource, LinkButton).NamingContainer, GridViewRow)

                Dim intContractorID As Integer = Convert.ToInt32(CType(clickedRowPointer.FindControl("lblContractorId"), Label).Text.Trim())
                Dim strContractorName As String = CType(clickedRowPointer.FindControl("lblContractorName"), Label).Text.Trim()

                ' Storing the id before loading means a later save sends this id, not 0.
                hdEid.Value = intContractorID
                DisplayLabourDetails(intContractorID)
                GetCompany()
                ' Shows the form and hides the list. Only one of the two is visible at a time.
                divAddContractor.Visible = True
                divContractorList.Visible = False
                If hdContractorNo.Value > 0 Then
                End If


            End If
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Runs when a group is picked in a grid row's ddlGroupName. The sibling labels are found
    ''' through the row that contains the drop-down. Value 0 is the "--Select--" item, so the fixed
    ''' group lookup runs only for a real group, and the first returned row fills the fixed group
    ''' name and number labels.
    ''' </summary>
    Protected Sub ddlGroupName_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            Dim ddl As DropDownList = DirectCast(sender, DropDownList)
            Dim gvrow As GridViewRow = DirectCast(ddl.NamingContainer, GridViewRow)
            Dim objContractorDL As ContractorDL = New ContractorDL()
            Dim dtContractorGroup As DataTable = New DataTable()
            Dim lblFixedGroup As Label = TryCast(gvrow.FindControl("lblFixedGroup"), Label)
            Dim lblFixedGrID As Label = TryCast(gvrow.FindControl("lblFixedGrID"), Label)
            Dim ddlGroupName As DropDownList = TryCast(gvrow.FindControl("ddlGroupName"), DropDownList)
            If ddlGroupName.SelectedValue > 0 Then
                dtContractorGroup = objContractorDL.GetFixedAccountGroupWise(ddlGroupName.SelectedValue, SessionManager.GUID)
                If dtContractorGroup.Rows.Count > 0 Then
                    lblFixedGroup.Text = dtContractorGroup.Rows(0)("Group_Name").ToString()
                    lblFixedGrID.Text = dtContractorGroup.Rows(0)("Group_No").ToString()


                End If
            End If
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    Protected Sub ddlLibrary_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Copies every form field into a LabourMaster entity, sends it to InsertUpdateLabourMaster
    ''' with the session's GUID and user name, and stores the returned id so that later saves of the
    ''' same form update that record.
    ''' </summary>
    Protected Sub imgbtnSave_Click(sender As Object, e As EventArgs) Handles imgbtnSave.Click
        Try
            Dim dt As New DataTable()
            Dim objlabourmasterdl As New LabourMasterDL()
            Dim objlaboutmaster As New LabourMaster()
            If dt.Rows.Count > 0 Then
            Else
                hdisConfirm.Value = True
            End If
            ' The hidden field holds 0 for a new record or the id of the record being edited.
            objlaboutmaster.EID = hdEid.Value
            ' Convert.ToInt32 throws on empty or non-numeric text. The catch then only reports the
            ' error, so nothing is saved and no pop-up appears.
            objlaboutmaster.EmployeeCode = Convert.ToInt32(txtEmployeeCode.Text.Trim())
            objlaboutmaster.FristName = txtfname.Text.Trim()
            objlaboutmaster.MiddleName = txtmname.Text.Trim()
            objlaboutmaster.LastName = txtlname.Text.Trim()
            ' Val reads leading digits and yields 0 for empty text, so "--Select--" values become
            ' 0. For example, Val("12") gives 12.
            objlaboutmaster.TitalId = Val(ddltital.SelectedValue)
            objlaboutmaster.JoiningDate = txtJoiningDate.Text.Trim()
            objlaboutmaster.LeavingDate = txtleaveingdate.Text.Trim()
            objlaboutmaster.LeavingReasonID = Val(ddlLeavingReasons.SelectedValue)
            objlaboutmaster.EmploymentTypeId = Val(ddlEmploymentTypes.SelectedValue)
            objlaboutmaster.BiometricRefNo = txtBiometricRefNo.Text
            objlaboutmaster.FatherName = txtfathername.Text.Trim()
            objlaboutmaster.MotherName = txtmothername.Text.Trim()
            ' An unchosen gender goes as "0", and an unchosen blood group or marital status goes
            ' as an empty string, matching the values of their "--Select--" items.
            objlaboutmaster.Gender = ddlgender.SelectedValue
            objlaboutmaster.DOB = txtDOB.Text
            objlaboutmaster.BloodGroup = ddlBloodGroup.SelectedValue
            objlaboutmaster.MaritialStatus = ddlMaritialStatus.SelectedValue
            objlaboutmaster.SpouceName = txtSpouceName.Text.Trim()
            objlaboutmaster.IdentificationMarks = txtIdentificationMarks.Text.Trim()
            objlaboutmaster.PAN = txtpan.Text.Trim()
            objlaboutmaster.UAN = txtUAN.Text.Trim()
            objlaboutmaster.ESINo = txtesino.Text.Trim()
            objlaboutmaster.AadharNo = txtAadharNo.Text.Trim()
            objlaboutmaster.PassportNumber = txtpassportno.Text.Trim()
            objlaboutmaster.PassportIssuedBy = txtpassprotissuedby.Text.Trim()
            objlaboutmaster.PermanentAddress = txtPermanentAddress.Text.Trim()
            objlaboutmaster.PFStartDate = txtPFstartdate.Text.Trim()
            objlaboutmaster.PFNo = txtpf.Text.Trim()
            objlaboutmaster.TemporaryAddress = txtTemporaryAddress.Text.Trim()
            objlaboutmaster.TelephoneOffice1 = txttelephoneoffice1.Text.Trim()
            objlaboutmaster.TelephoneOffice2 = txttelephoneoffice2.Text.Trim()
            objlaboutmaster.TelephoneResidence = txttelephoneResidence.Text.Trim()
            objlaboutmaster.Mobile1 = txtmobile1.Text
            objlaboutmaster.Mobile2 = txtmobile2.Text
            objlaboutmaster.Email1 = txtemail1.Text.Trim()
            objlaboutmaster.Status = ddlstatus.SelectedValue
            objlaboutmaster.ACTC = txtDailywages.Text.Trim()
            objlaboutmaster.Email2 = txtemail2.Text.Trim()
            ' The returned id replaces the hidden value, so a new record becomes an existing one
            ' for the next save on the same form.
            hdEid.Value = objlabourmasterdl.InsertUpdateLabourMaster(objlaboutmaster, SessionManager.GUID, Session("username"))

            ' The success pop-up appears only when the data layer returns a positive id.
            If hdEid.Value > 0 Then
                ShowMessage("Record Saved Successfully!!!", "success")
            End If
            ' Asks the browser to run the page's SetMode function. The block uses the key "scr",
            ' so another block registered with that key in the same request is not added.
            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "scr", "javascript:SetMode();", True)

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Leaves the form: clears it, rebinds the full list (which also sets the grid flag back to the
    ''' plain list) and shows the list again.
    ''' </summary>
    Protected Sub btnCancel_Click(sender As Object, e As EventArgs)
        Try

            ClearControls()
            BindContractorList()
            divAddContractor.Visible = False
            divContractorGroup.Visible = False
            divContractorList.Visible = True
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    Protected Sub ShowGSTRegister(sender As Object, e As EventArgs)
        Try

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try


    End Sub

    ''' <summary>
    ''' Deletes only when hdContractorNo holds a positive number. After the delete, the form is
    ''' cleared, a success pop-up is shown and the list is rebound, in that order. Unlike the other
    ''' handlers, an error here is shown to the user as a pop-up instead of being reported through
    ''' ExceptionHandler.
    ''' </summary>
    Protected Sub imgbtnDelete_Click(sender As Object, e As EventArgs)
        Dim objContractorDL As New ContractorDL()
        Try
            If hdContractorNo.Value > 0 Then
                objContractorDL.DeleteContractor(hdContractorNo.Value, Session("username").ToString())
                ClearControls()
                ShowMessage("Record Deleted Successfully!!!", "success")
                BindContractorList()

            End If
        Catch ex As Exception
            ShowMessage(ex.Message, "error")
        End Try
    End Sub

    Protected Sub gvRemark_RowDataBound(sender As Object, e As GridViewRowEventArgs)
        Try


        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' Fills one data row of the account-link grid. It binds the TDS account list, the group list
    ''' and the return group list for the row's company, clears the account labels, and, when a
    ''' contractor is selected, copies that contractor's saved link for the company into the row.
    ''' </summary>
    Protected Sub gvAccountLink_RowDataBound(sender As Object, e As GridViewRowEventArgs)

        Try


            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim lblCompanyID As Label = CType(e.Row.FindControl("lblCompanyID"), Label)
                Dim ddlGroupName As DropDownList = CType(e.Row.FindControl("ddlGroupName"), DropDownList)
                Dim lblAccountNo As Label = CType(e.Row.FindControl("lblAccountNo"), Label)
                Dim lblFixedGroup As Label = CType(e.Row.FindControl("lblFixedGroup"), Label)
                Dim lblFixedGrID As Label = CType(e.Row.FindControl("lblFixedGrID"), Label)
                Dim lblGroupId As Label = CType(e.Row.FindControl("lblGroupId"), Label)
                Dim chkApply As CheckBox = CType(e.Row.FindControl("chkApply"), CheckBox)

                Dim lblAccount As Label = CType(e.Row.FindControl("lblAccount"), Label)
                Dim ddlRetGroup As DropDownList = CType(e.Row.FindControl("drpRetGroup"), DropDownList)
                Dim lblRetAcc As Label = CType(e.Row.FindControl("lblRentAccount"), Label)
                Dim ddlTDSAccount As DropDownList = CType(e.Row.FindControl("drpTDSAccount"), DropDownList)
                Dim objContractorDL As ContractorDL = New ContractorDL()
                Dim dtTDSAcc As DataTable = New DataTable()

                ' Accounts are requested with group 0 and 30 as the second argument, with the
                ' company id read from the row's label through Val.
                dtTDSAcc = objContractorDL.GetAccounts(0, 30, Val(lblCompanyID.Text))
                ddlTDSAccount.DataSource = dtTDSAcc
                ' Columns(name).ToString() returns the column's name, so this is the same as
                ' assigning the literal field name.
                ddlTDSAccount.DataTextField = dtTDSAcc.Columns("Account_Name").ToString()
                ddlTDSAccount.DataValueField = dtTDSAcc.Columns("Account_NO").ToString()
                ddlTDSAccount.DataBind()
                ' "--Select--" is inserted after DataBind so it survives the bind, and its value
                ' "0" is what the later SelectedValue assignments fall back to.
                ddlTDSAccount.Items.Insert("0", New ListItem("--Select--", "0"))

                Dim dtGroupname As DataTable = New DataTable()
                Dim dtGroupDetails As DataTable = New DataTable()

                dtGroupname = objContractorDL.GetAccountGroupCompanyWise(Val(lblCompanyID.Text))
                ddlGroupName.DataSource = dtGroupname
                ddlGroupName.DataTextField = dtGroupname.Columns("Group_Name").ToString()

                ddlGroupName.DataValueField = dtGroupname.Columns("group_no").ToString()
                ddlGroupName.DataBind()
                ddlGroupName.Items.Insert("0", New ListItem("--Select--", "0"))

                ' The return group list reuses the same company group table as ddlGroupName, so
                ' both offer the same choices.
                ddlRetGroup.DataSource = dtGroupname
                ddlRetGroup.DataTextField = dtGroupname.Columns("Group_Name").ToString()
                ddlRetGroup.DataValueField = dtGroupname.Columns("group_no").ToString()
                ddlRetGroup.DataBind()
                ddlRetGroup.Items.Insert("0", New ListItem("--Select--", "0"))

                lblAccount.Text = String.Empty
                lblAccountNo.Text = 0
                lblFixedGrID.Text = 0
                lblFixedGroup.Text = String.Empty

                ' Starts on the "--Select--" item before any saved link is applied.
                ddlGroupName.SelectedValue = 0
                If hdContractorNo.Value <> 0 Then

                    Dim dtCompany As DataTable = New DataTable()
                    dtCompany = objContractorDL.GetContractorAccount(hdContractorNo.Value, lblCompanyID.Text, SessionManager.GUID)
                    If dtCompany.Rows.Count > 0 Then

                        ' Values come from the first row only. A saved group, return group or TDS
                        ' account that is missing from its list throws when selected, and the rest
                        ' of the row is then left as already set.
                        lblAccount.Text = dtCompany(0)("account_name").ToString()
                        lblAccountNo.Text = dtCompany(0)("Cr_Account_No").ToString()
                        lblFixedGrID.Text = dtCompany(0)("FixedGrID").ToString()
                        lblFixedGroup.Text = dtCompany(0)("FixedGrName").ToString()
                        ddlGroupName.SelectedValue = dtCompany(0)("group_no").ToString()
                        lblGroupId.Text = dtCompany(0)("group_no").ToString()
                        ddlRetGroup.SelectedValue = dtCompany(0)("Ret_group_no").ToString()
                        lblRetAcc.Text = dtCompany(0)("Ret_Account_name").ToString()
                        ddlTDSAccount.SelectedValue = dtCompany(0)("TDS_Account").ToString()
                    End If


                End If
                ' Reapplies the group from lblGroupId. Val turns an empty label into 0, which
                ' selects "--Select--".
                ddlGroupName.SelectedValue = Val(lblGroupId.Text)

                chkApply.Checked = False
                ' The apply box is checked whenever lblGroupId holds any text, which includes a
                ' row whose saved group was copied in above.
                If lblGroupId.Text.Trim() <> "" Then
                    chkApply.Checked = True
                End If

            End If
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Hides cells 7 to 10 in both the header and the data rows, so the columns stay aligned.
    ''' RowCreated also runs when rows are rebuilt on a postback, so the cells are hidden again each
    ''' time.
    ''' </summary>
    Protected Sub gvAccountLink_RowCreated(sender As Object, e As GridViewRowEventArgs)
        Try
            If e.Row.RowType = DataControlRowType.DataRow Or e.Row.RowType = DataControlRowType.Header Then
                e.Row.Cells(7).Visible = False
                e.Row.Cells(8).Visible = False
                e.Row.Cells(9).Visible = False
                e.Row.Cells(10).Visible = False
            End If
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Shows cell 10 of the row whose image button was clicked. Because RowCreated hides that cell
    ''' again whenever the row is rebuilt, it stays visible only until the row is next recreated.
    ''' </summary>
    Protected Sub gvAccountLink_RetTdsAccount(sender As Object, e As EventArgs)

        Try
            Dim clickedRowPointer As GridViewRow
            Dim clickedButtonPointer As ImageButton = CType(sender, ImageButton)
            clickedRowPointer = CType(clickedButtonPointer.NamingContainer, GridViewRow)

            If (clickedRowPointer.RowType = DataControlRowType.DataRow) Or (clickedRowPointer.RowType = DataControlRowType.Header) Then
                clickedRowPointer.Cells(10).Visible = True

            End If
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    Protected Sub gvAccountLink_PageIndexChanging(sender As Object, e As GridViewPageEventArgs)

    End Sub

    Protected Sub ddlFixedGroup_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try


        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    Protected Sub chkHeader_CheckedChanged(sender As Object, e As EventArgs)
        Try
            GetCompany()
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    ''' <summary>
    ''' Runs the account save, refreshes the fixed group data and reports success. On failure, it
    ''' shows the exception message as an error pop-up instead of reporting it through
    ''' ExceptionHandler.
    ''' </summary>
    Protected Sub btnSaveAcc_Click(sender As Object, e As EventArgs)
        Try
            SaveContractorAcc()
            BindFixedGroupList()
            ShowMessage("Account Saved Successfully!!!", "success")
        Catch ex As Exception
            Dim errmess As String
            ' When the message contains the long run of spaces, only the text before the first
            ' lowercase "v" is shown; otherwise the whole message, trimmed, is shown.
            If ex.Message.Contains("                     ") Then
                errmess = ex.Message.Split("v")(0)
            Else
                errmess = ex.Message.Trim
            End If
            ShowMessage(errmess, "error")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the empty form and hides the list and group panels. The data-bound lookups are
    ''' reloaded, which is harmless because DataBind replaces their items. Marital status and gender
    ''' are not reloaded here, since their loaders would append duplicates.
    ''' </summary>
    Protected Sub imgbtnNew_Click(sender As Object, e As EventArgs) Handles imgbtnNew.Click
        Try
            divAddContractor.Visible = True
            divContractorGroup.Visible = False
            divContractorList.Visible = False
            GetCompany()
            GetBloodGroup(SessionManager.GUID)
            GetStatus(SessionManager.GUID)
            GetEmploymentTypes(SessionManager.GUID)
            GetTitale(SessionManager.GUID)
            GetLeavingReasons(SessionManager.GUID)
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Shows the contractor group panel alone, after preparing the group data, and runs the client
    ''' SetMode function under the shared "scr" key.
    ''' </summary>
    Protected Sub btnAddGroup_Click(sender As Object, e As EventArgs)
        Try
            BindContractorGroup()
            divAddContractor.Visible = False
            divContractorGroup.Visible = True
            divContractorList.Visible = False

            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "scr", "javascript:SetMode();", True)

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try


    End Sub
    ''' <summary>
    ''' Shows only the supplier registration panel, hiding the form, the list and the group panel.
    ''' </summary>
    Protected Sub btnregSupplier_Click(sender As Object, e As EventArgs)
        Try
            divAddContractor.Visible = False
            divContractorGroup.Visible = False
            divContractorList.Visible = False
            divRegSupplier.Visible = True
            Dim objContractorDL As ContractorDL = New ContractorDL()
            Dim dtRegSupplier As DataTable = objContractorDL.GetContractorList(SessionManager.GUID)
            ContGRidBind()

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try


    End Sub
    ''' <summary>
    ''' Cancelling a row edit in the group grid reloads the group data and runs the client SetCancel
    ''' function.
    ''' </summary>
    Protected Sub gvContractorGroupDetails_RowCancelingEdit(sender As Object, e As GridViewCancelEditEventArgs)
        Try
            BindContractorGroup()
            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "scr", "javascript:SetCancel();", True)

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' On a Save command, only the client SetCancel function is registered, using the same "scr"
    ''' key as the other client blocks.
    ''' </summary>
    Protected Sub gvContractorGroupDetails_RowCommand(sender As Object, e As GridViewCommandEventArgs)
        Try
            If (e.CommandName = "Save") Then
                Dim objContractorDL As ContractorDL = New ContractorDL()

                Dim ExistsCode As Integer = 0
                Dim ExistName As String = ""

                ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "scr", "javascript:SetCancel();", True)

            End If
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub
    Protected Sub gvContractorGroupDetails_RowDeleting(sender As Object, e As GridViewDeleteEventArgs)
        Try

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Entering edit mode in the group grid reloads the group data and runs the client SetMode
    ''' function.
    ''' </summary>
    Protected Sub gvContractorGroupDetails_RowEditing(sender As Object, e As GridViewEditEventArgs)
        Try
            BindContractorGroup()
            ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), "scr", "javascript:SetMode();", True)

        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try
    End Sub
    Protected Sub gvContractorGroupDetails_RowUpdating(sender As Object, e As GridViewUpdateEventArgs)

    End Sub
    ''' <summary>
    ''' Returns to the list and clears the form with Reset. The list is not re-queried here.
    ''' </summary>
    Protected Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        Try
            divAddContractor.Visible = False
            divContractorGroup.Visible = False
            divContractorList.Visible = True
            Reset()
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try

    End Sub

    Protected Sub imgbtnCreateAccount_Click(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' Builds a jQuery script that keeps the header of a table with class gridview_style visible
    ''' while scrolling. On the first scroll, it records the header's top. Once the window scrolls
    ''' past that point, each header cell is fixed at 40px from the top, at a left position and
    ''' width saved once in its orginal_left and orginal_width attributes, with a one-pixel
    ''' adjustment for some browsers. Scrolling back up clears the fixed position.
    ''' </summary>
    Private Sub FreezeHeaderRowUponScroll()
        Dim jScript As String = vbCr & vbLf & "<script type=""text/javascript"">" & vbCr & vbLf & "var gridview_header_top_position = 0;" & vbCr & vbLf & "$(document).ready(function() {" & vbCr & vbLf & " $(window).scroll(function() " & vbCr & vbLf & "{" & vbCr & vbLf & "try{" & vbCr & vbLf & " var jHeaderRow = $('table.gridview_style tr th');" & vbCr & vbLf & "if(gridview_header_top_position == 0)" & vbCr & vbLf & " gridview_header_top_position = jHeaderRow.offset().top;" & vbCr & vbLf & "" & vbCr & vbLf & "if ($(window).scrollTop() >= gridview_header_top_position) " & vbCr & vbLf & " {" & vbCr & vbLf & " //Persist the value of the left, the width and save them in the attribute" & vbCr & vbLf & "jHeaderRow.each(function() {" & vbCr & vbLf & " var jHeaderCell = $(this);" & vbCr & vbLf & "if(jHeaderCell.attr('orginal_left') == null) //Make sure the attribute is assigned in one time deal." & vbCr & vbLf & "{" & vbCr & vbLf & "var left = jHeaderCell.offset().left;" & vbCr & vbLf & "var browserInfo = navigator.userAgent.toLowerCase();" & vbCr & vbLf & "" & vbCr & vbLf & "//The overlapping border between adjacent cells occurs." & vbCr & vbLf & "//There is no absolute solution for that. Must apply the workaround for each browser." & vbCr & vbLf & "if(browserInfo.indexOf('firefox') > -1) //For FireFox" & vbCr & vbLf & "{" & vbCr & vbLf & "jHeaderCell.attr('orginal_left', left - 1); //Must substract 1 pixel for FireFox" & vbCr & vbLf & " jHeaderCell.attr('orginal_width', jHeaderCell.width());" & vbCr & vbLf & "}" & vbCr & vbLf & " else" & vbCr & vbLf & "if(browserInfo.indexOf('ie') > -1 || browserInfo.indexOf('chrome') > -1 || browserInfo.indexOf('opera') > -1)" & vbCr & vbLf & "{" & vbCr & vbLf & "jHeaderCell.attr('orginal_left', left);" & vbCr & vbLf & " //For browswers Chrome, Opera: Add up 1 pixel for the header cell's width" & vbCr & vbLf & " jHeaderCell.attr('orginal_width', jHeaderCell.width() + 1);" & vbCr & vbLf & " }" & vbCr & vbLf & "else" & vbCr & vbLf & "{" & vbCr & vbLf & "jHeaderCell.attr('orginal_left', left);" & vbCr & vbLf & "jHeaderCell.attr('orginal_width', jHeaderCell.width());" & vbCr & vbLf & "}" & vbCr & vbLf & "}" & vbCr & vbLf & "});" & vbCr & vbLf & "" & vbCr & vbLf & "jHeaderRow.each(function() {" & vbCr & vbLf & "var jHeaderCell = $(this);" & vbCr & vbLf & "//var left = jHeaderCell.offset().left;" & vbCr & vbLf & "" & vbCr & vbLf & "jHeaderCell.css('position', 'fixed');" & vbCr & vbLf & "jHeaderCell.css('top', '40px');" & vbCr & vbLf & "" & vbCr & vbLf & "//Restore the left and width after changing cell's position" & vbCr & vbLf & "jHeaderCell.css('left', jHeaderCell.attr('orginal_left') + 'px');" & vbCr & vbLf & "jHeaderCell.css('width', jHeaderCell.attr('orginal_width') + 'px');" & vbCr & vbLf & "});" & vbCr & vbLf & "}" & vbCr & vbLf & "else" & vbCr & vbLf & "{" & vbCr & vbLf & "jHeaderRow.css('position', ''); //Put it back where the orginal position belongs" & vbCr & vbLf & "jHeaderRow.css('top', gridview_header_top_position + 'px');" & vbCr & vbLf & "}" & vbCr & vbLf & "} catch(e) {alert(e);}" & vbCr & vbLf & "});" & vbCr & vbLf & "}); " & vbCr & vbLf & "</script>" & vbCr & vbLf & "    "

        ' Registered as a startup script under the key "script_scroll", so only one copy is added
        ' per request.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "script_scroll", jScript, False)

    End Sub


    ''' <summary>
    ''' Page method called from client script. It returns the accounts of a group and company as a
    ''' JSON array of objects with Name and Id, for example [{"Name":"A1","Id":"7"}]. When no
    ''' account rows come back, the result is "[]".
    ''' </summary>
    <System.Web.Services.WebMethod>
    Public Shared Function GetAccounts(groupNo As Integer, companyId As Integer) As String

        Dim json As New System.Web.Script.Serialization.JavaScriptSerializer()
        Dim list As New List(Of Account)()
        Dim acc As New Account()
        Dim dtTDSAcc As New DataTable()
        Dim objContractorDL As ContractorDL = New ContractorDL()

        dtTDSAcc = objContractorDL.GetAccounts(groupNo, 0, Val(companyId))

        ' Each row gets a new Account object, so the list holds separate entries instead of one
        ' object added repeatedly.
        For Each row As DataRow In dtTDSAcc.Rows()
            acc = New Account()
            acc.Name = row("Account_Name").ToString()
            acc.Id = row("Account_NO").ToString()
            list.Add(acc)
        Next


        Dim strJson As String = json.Serialize(list)

        Return strJson

    End Function


    ''' <summary>
    ''' Plain container that GetAccounts serializes. JavaScriptSerializer writes its public
    ''' properties, so the JSON keys are Name and Id.
    ''' </summary>
    Public Class Account
        Private _name As String
        Private _id As String

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

        Public Property Id As String
            Get
                Return _id
            End Get
            Set(value As String)
                _id = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Starts a new name search: the pager goes back to the initial page size and the first page,
    ''' the filter runs, the page links are rebuilt from the new match count, and the pager's
    ''' page-number box is set to "1".
    ''' </summary>
    Protected Sub imgSearchContractor_Click(sender As Object, e As ImageClickEventArgs) Handles imgSearchContractor.Click
        Try
            GridViewPager.PagerDataContainerSize = GridViewPager.PagerInitialDataContainerSize
            GridViewPager.PagerCurrentPage = GridViewPager.FirstPage
            '-----Populate Contractor Grid-----'
            GridSearch()
            GridViewPager.PopulatePager(GridViewPager.PagerCurrentPage)
            Dim txtbx As TextBox = CType(GridViewPager.FindControl("txtPageNumber"), TextBox)
            txtbx.Text = "1" 'On Grid Search it should show the page number one
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Values written into hdGridBindType. The hidden field stores them as the strings "1" and "2",
    ''' which the pager event compares back against these members.
    ''' </summary>
    Enum GridFlag
        GridBind = 1
        GridSearch = 2
    End Enum

    ''' <summary>
    ''' Same steps as btnCancel_Click: clears the form, rebinds the full list and shows it.
    ''' </summary>
    Protected Sub btnbackContractor_Click(sender As Object, e As EventArgs)
        Try

            ClearControls()
            BindContractorList()
            divAddContractor.Visible = False
            divContractorGroup.Visible = False
            divContractorList.Visible = True
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' Redirects to the current URL and ends the response. The browser then makes a fresh GET
    ''' request, so IsPostBack is False and Page_Load rebuilds the page from scratch.
    ''' </summary>
    Protected Sub btnbk_Click(sender As Object, e As EventArgs) Handles btnbk.Click
        Response.Redirect(HttpContext.Current.Request.Url.ToString(), True)
    End Sub

    Protected Sub ddlCont_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            ContGRidBind()
        Catch ex As Exception
            Dim strBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            strBuilder.Append("User=" & Session("username"))
            strBuilder.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strBuilder.ToString())

        End Try
    End Sub

    ''' <summary>
    ''' Page method that turns the category rows for a library id into ProductDetails items, filling
    ''' only the category code and name. The contractor fields of each item stay Nothing.
    ''' </summary>
    <WebMethod>
    Public Shared Function BindCategory(Lib_Id As Integer) As ProductDetails()
        Dim objcont As ContractorDL = New ContractorDL()
        Dim dtCategorylist As DataTable = New DataTable()
        Dim ListCategory = New List(Of ProductDetails)
        dtCategorylist = objcont.GetCategoryList(Lib_Id)
        For Each drow As DataRow In dtCategorylist.Rows
            Dim category As ProductDetails = New ProductDetails
            category.m_Category_Code = drow("Category_code").ToString()
            category.Category_name = drow("Category_name").ToString()
            ListCategory.Add(category)
        Next
        Return ListCategory.ToArray
    End Function
    ''' <summary>
    ''' Page method that returns the contractors for the session's GUID. A row with "0" and a select
    ''' label in its first two columns is inserted at position 0, so client lists receive that
    ''' choice before the real contractors.
    ''' </summary>
    <WebMethod>
    Public Shared Function BindContractor() As ProductDetails()
        Dim objcont As ContractorDL = New ContractorDL()
        Dim dtContlist As DataTable = New DataTable()
        Dim ListContractor = New List(Of ProductDetails)
        Dim drow_cont As DataRow
        dtContlist = objcont.GetContractorGuidWise(SessionManager.GUID)

        drow_cont = dtContlist.NewRow()

        drow_cont(0) = "0"
        drow_cont(1) = "---Select-"
        dtContlist.Rows.InsertAt(drow_cont, 0)

        For Each drow As DataRow In dtContlist.Rows
            Dim contnm As ProductDetails = New ProductDetails
            contnm.Contno = drow("Contno").ToString()
            contnm.Contnm = drow("Contnm").ToString()
            ListContractor.Add(contnm)
        Next
        Return ListContractor.ToArray
    End Function

    ''' <summary>
    ''' Page method that turns the loosely typed object posted by client script into a ContractorGST
    ''' with JavaScriptSerializer.ConvertToType, then saves it through InsertUpdateGSTReg. The
    ''' caller gets a small JSON string with a Result field instead of a thrown error.
    ''' </summary>
    <WebMethod()>
    Public Shared Function InsertUpdate(ByVal objGst As Object) As String
        Try
            Dim objcont As ContractorDL = New ContractorDL()
            Dim json As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim gst As ContractorGST

            gst = json.ConvertToType(Of HEntityFramework.ContractorGST)(objGst)

            Dim strTerminal As String

            Dim MyIpAddress() = System.Net.Dns.GetHostAddresses(System.Net.Dns.GetHostName())
            Dim MyIp = ""
            If MyIpAddress.Length > 1 Then
                MyIp = MyIpAddress(1).ToString
            Else
                MyIp = MyIpAddress(0).ToString
            End If
            strTerminal = MyIp
            objcont.InsertUpdateGSTReg(gst)

            Return "{""Result"":""Success""}"

        Catch ex As Exception
            ' The message is serialized with Json.NET so quotes and backslashes inside it are
            ' escaped; for example, the message a"b becomes "a\"b" in the returned JSON.
            Return "{""Result"":""Error"",""ErrorDesc"":" + Newtonsoft.Json.JsonConvert.SerializeObject(ex.Message) + "}"
        End Try


    End Function

    ''' <summary>
    ''' Transfer object shared by BindCategory and BindContractor. Its public fields and its
    ''' properties are both written out when the arrays are serialized. Tax_Scheme_Name reads and
    ''' writes the same Category_name field, so one name appears under both keys.
    ''' </summary>
    Public Class ProductDetails
        Public m_Category_Code As String
        Public Category_name As String
        Public m_Contno As String
        Public m_Contnm As String

        Public Property Category_Code() As String
            Get
                Return m_Category_Code
            End Get
            Set(value As String)
                m_Category_Code = value
            End Set
        End Property

        Public Property Tax_Scheme_Name() As String
            Get
                Return Category_name
            End Get
            Set(value As String)
                Category_name = value
            End Set
        End Property

        Public Property Contno() As String
            Get
                Return m_Contno
            End Get
            Set(value As String)
                m_Contno = value
            End Set
        End Property

        Public Property Contnm() As String
            Get
                Return m_Contnm
            End Get
            Set(value As String)
                m_Contnm = value
            End Set
        End Property

    End Class

End Class
