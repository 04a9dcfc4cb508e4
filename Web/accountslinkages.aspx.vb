' Code-behind for an account linkage page. Its shared web methods return JSON strings built as
' {"Result":"Success","Data":...} or {"Result":"Error","ErrorDesc":...}, so a caller always gets a
' reply it can branch on. One method saves an account linkage. The rest load dropdown lists
' through business or data layer objects. Most list methods keep their table in the ASP.NET cache
' for an hour and reload it early when the stored row count differs from a fresh count query. The
' page lifecycle handlers only run the base load and register client scripts.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text
Imports BusinessLogicLayer
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.Web.Configuration
Imports System.Web.Caching
Imports Newtonsoft.Json
Imports System.Web.HttpServerUtility
Imports HEntityFramework
Imports DataAccessLayer


Partial Public Class AccountsLinkages
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

    Private oblSearchBl As New SearchBL
    ''' <summary>
    ''' Client script built up during the request; Page_PreRender appends SetChosen(); and registers
    ''' the whole string, so anything added before PreRender is sent to the browser.
    ''' </summary>
    Dim strRegisterClientScript As String = ""


    ' for count
    Public Shared intCachedMaterialsCount As Integer
    ''' <summary>
    ''' Both counters are Shared, so one pair of values serves every request and user. Each cached
    ''' list method overwrites them on a cache hit, and they hold whatever the last such call
    ''' compared.
    ''' </summary>
    Public Shared intDataBaseMaterialsCount As Integer

    ''' <summary>
    '''PAGE LOAD
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The base page load runs first, before anything else this page does on load.
        MyBase.Page_Load(sender, e)
        Try
        Catch ex As Exception

            'you can drop error logging or display message here
            Dim strAdditionalInfo As New StringBuilder
            ' The username and company name are taken from session. ExceptionHandler prefixes the
            ' username again, so it appears twice in the logged text.
            strAdditionalInfo.Append("User=" & Session("username"))
            strAdditionalInfo.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strAdditionalInfo.ToString)
        End Try
    End Sub

    Protected Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
        ' Appended last so SetChosen runs after any script queued earlier. The key "ajax" with
        ' addScriptTags True lets the framework wrap the code in script tags.
        strRegisterClientScript &= "SetChosen();"
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "ajax", strRegisterClientScript, True)
    End Sub
    ''' <summary>
    ''' Sends the exception and context text to Services.ErrorHandlingService. If that logging call
    ''' throws, the second exception is written straight into the response as a red error heading.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)

        Try

            Dim strBuild As New StringBuilder
            strBuild.Append("User=" & Session("username"))
            ' Additional info is appended only when non-empty, so an empty string gives just
            ' "User=...".
            If strAdditionalInfo.Length > 0 Then
                strBuild.Append("; Additional Info=" & strAdditionalInfo)
            End If
            ' "AccountLinkages" is joined to the built text with no separator, for example
            ' "AccountLinkagesUser=...".
            Services.ErrorHandlingService(ex, "AccountLinkages" & strBuild.ToString)

        Catch ex2 As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex2.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a swal popup whose title comes from the ModuleName app setting and whose type is the
    ''' MessageType text.
    ''' </summary>
    Protected Sub ShowMessage(ByVal [Message] As String, ByVal MessageType As String)
        Dim ModuleName As String = System.Configuration.ConfigurationManager.AppSettings("ModuleName")
        ' The message must fit inside a single-quoted JavaScript string. Backslashes are doubled
        ' first so that only the original ones are escaped, then line breaks and apostrophes are
        ' dropped. For example, "Can't save" followed by a line break and "now" becomes "Cant
        ' savenow".
        [Message] = [Message].Replace("\", "\\").Replace(vbCrLf, String.Empty).Replace(vbCr, String.Empty).Replace(vbLf, String.Empty).Replace("'", String.Empty)
        ' The doubled braces give literal braces in String.Format, producing swal({title:'...',
        ' text:'...', type:'...'});.
        Dim strScript As String = String.Format("swal({{title:'{0}', text:'{1}', type:'{2}'}});", ModuleName, [Message], MessageType)
        Dim script As New StringBuilder()
        script.Append("<script language='javascript'>")
        script.Append(strScript)
        script.Append("</script>")
        ' addScriptTags is False because the script tags are added by hand. The fixed key
        ' "showMessage" allows only one such popup per page response.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "showMessage", script.ToString(), False)

    End Sub

#Region "For Get & Save of Account Date"

    ''' <summary>
    ''' Saves an account linkage from client JSON. JavaScriptSerializer.ConvertToType maps the
    ''' posted object onto AccountLinkages.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetSubmitionAccountDetails(objectAcc As Object) As String
        Dim str As String

        Try
            Dim strSuccess As Integer
            Dim AccLinkDet As AccountLinkages
            Dim AccLinkDets As New JavaScriptSerializer()
            AccLinkDet = AccLinkDets.ConvertToType(Of AccountLinkages)(objectAcc)
            Dim _ACCLinkBeal As New AccLinkBL()
            ' type is forced to 2 and STACNO and ECACNO to 0 whatever the client sent. ACNTLINK
            ' then runs before ACNTLINKInertUpdate on the same object.
            AccLinkDet.type = 2
            AccLinkDet.STACNO = 0
            AccLinkDet.ECACNO = 0
            strSuccess = _ACCLinkBeal.ACNTLINK(AccLinkDet)
            strSuccess = _ACCLinkBeal.ACNTLINKInertUpdate(AccLinkDet)
            ' The integer results of both calls are not examined, so Success is reported whenever
            ' neither call throws.
            str = "{""Result"":""Success""}"
        Catch ex As Exception
            ' ex.Message goes through JsonConvert, so quotes and backslashes in it become a valid
            ' JSON string literal.
            str = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
        Return str
    End Function

#End Region

    ''' <summary>
    ''' Returns the account dropdown list for a project. Nothing is cached, so every call reaches
    ''' the business layer.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetAccountNames(ProjNo As Integer) As String
        Dim str As String
        Try
            Dim _accBeal As New AccLinkBL()
            ' Val turns ProjNo into a Double and CInt turns it back, so an Integer argument passes
            ' through unchanged.
            Dim dt As DataTable = _accBeal.GetDDList(CInt(Val(ProjNo)))
            ' Newtonsoft serializes a DataTable as an array of objects, one per row keyed by
            ' column name.
            str = "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dt) & "}"

        Catch ex As Exception
            str = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
        Return str
    End Function


    ''' <summary>
    ''' Returns dropdown rows filtered by Action, project and contractor. The three values pass
    ''' through unchecked, and nothing is cached.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function SelectDropDownOnCont(Action As String, ProjNo As Integer, Cont As Integer) As String
        Dim str As String
        Try
            Dim _accBeal As New AccLinkBL()
            Dim dt As DataTable = _accBeal.GetDDList_AsPer_LinkedAccounts(Action, ProjNo, Cont)
            str = "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dt) & "}"

        Catch ex As Exception
            str = "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
        Return str
    End Function


#Region "TO FETCH PROJECT EXPENSES"
    ''' <summary>
    ''' To get Project list GUID WISE
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetLibraryListGUIDWise() As String 'As DataTable
        ' Any exception, including a missing session value, is caught and returned as the Error
        ' JSON.
        Try

            Dim _SearchBAL As New BusinessLogicLayer.SearchBL()
            Dim dt As New DataTable()
            ' The cache key is scoped by SessionManager.GUID. On a miss the list is loaded and
            ' inserted with an absolute expiry one hour from now and no sliding expiry. A hit is
            ' trusted only after its row count matches the database count.
            If IsNothing(TryCast(HttpContext.Current.Cache("LibraryListGuid_" & SessionManager.GUID.ToString()), DataTable)) Then
                dt = _SearchBAL.GetLibraryList(SessionManager.GUID)
                HttpContext.Current.Cache.Insert("LibraryListGuid_" & SessionManager.GUID.ToString(), dt, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
            Else
                dt = TryCast(HttpContext.Current.Cache("LibraryListGuid_" & SessionManager.GUID.ToString()), DataTable)
                ' Suppose the cache holds 40 rows and GetLibraryListCount returns 41. The counts
                ' differ, so the list is reloaded and reinserted, restarting the hour. If rows
                ' change but the count stays the same, the cached copy is served until it expires.
                intCachedMaterialsCount = dt.Rows.Count
                intDataBaseMaterialsCount = _SearchBAL.GetLibraryListCount(SessionManager.GUID)

                If Not intCachedMaterialsCount = intDataBaseMaterialsCount Then
                    dt = _SearchBAL.GetLibraryList(SessionManager.GUID)
                    HttpContext.Current.Cache.Insert("LibraryListGuid_" & SessionManager.GUID.ToString(), dt, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
                End If

            End If
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dt) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function


    ''' <summary>
    ''' Project list per username and GUID, cached as a DataSet. Only Tables(0) is counted and
    ''' returned.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetProjectList() As String 'As DataTable
        Try

            Dim _SearchBAL As New BusinessLogicLayer.SearchBL()
            Dim ds As New DataSet()
            ' The key joins the session username and the GUID, so each user within a GUID gets a
            ' separate entry.
            If IsNothing(TryCast(HttpContext.Current.Cache("ProjectList_" + HttpContext.Current.Session("username") + "_" + SessionManager.GUID.ToString()), DataSet)) Then
                ' An empty string is passed as the first filter argument in both the load and the
                ' count call.
                ds = _SearchBAL.GetProjectistUC("", HttpContext.Current.Session("username"), SessionManager.GUID)
                HttpContext.Current.Cache.Insert("ProjectList_" + HttpContext.Current.Session("username") + "_" + SessionManager.GUID.ToString(), ds, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
            Else
                ds = TryCast(HttpContext.Current.Cache("ProjectList_" + HttpContext.Current.Session("username") + "_" + SessionManager.GUID.ToString()), DataSet)
                intCachedMaterialsCount = ds.Tables(0).Rows.Count
                intDataBaseMaterialsCount = _SearchBAL.GetProjectistUCount("", HttpContext.Current.Session("username"), SessionManager.GUID)

                If Not intCachedMaterialsCount = intDataBaseMaterialsCount Then
                    ds = _SearchBAL.GetProjectistUC("", HttpContext.Current.Session("username"), SessionManager.GUID)
                    HttpContext.Current.Cache.Insert("ProjectList_" + HttpContext.Current.Session("username") + "_" + SessionManager.GUID.ToString(), ds, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
                End If
            End If
            ' Only the first table of the DataSet reaches the client.
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(ds.Tables(0)) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' To get Project list as per Library Wise
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetProjectListLIbraryWise(ByVal Libid As Integer) As String
        ' Projects for one library. The cache key combines the trimmed session UserId, Libid and
        ' GUID.
        Try
            Dim _DdlBal = New BusinessLogicLayer.LabourControlBL()
            Dim dt As New DataTable()
            ' Session("UserId").ToString throws if that session value is absent, and the catch
            ' then returns the Error JSON.
            If IsNothing(TryCast(HttpContext.Current.Cache("ProjectListLibrarywise_" + HttpContext.Current.Session("UserId").ToString.Trim + "_" + Libid.ToString() + "_" + SessionManager.GUID.ToString()), DataTable)) Then
                ' The trimmed RoleId and UserId from session are passed to both the load and the
                ' count query, so the two are computed over the same filter.
                dt = _DdlBal.GetProjectistLibraryWise(HttpContext.Current.Session("RoleId").ToString.Trim, Libid, SessionManager.GUID, HttpContext.Current.Session("UserId").ToString.Trim)
                HttpContext.Current.Cache.Insert("ProjectListLibrarywise_" + HttpContext.Current.Session("UserId").ToString.Trim + "_" + Libid.ToString() + "_" + SessionManager.GUID.ToString(), dt, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
            Else
                dt = TryCast(HttpContext.Current.Cache("ProjectListLibrarywise_" + HttpContext.Current.Session("UserId").ToString.Trim + "_" + Libid.ToString() + "_" + SessionManager.GUID.ToString()), DataTable)
                intCachedMaterialsCount = dt.Rows.Count
                intDataBaseMaterialsCount = _DdlBal.GetProjectistLibraryWiseCount(HttpContext.Current.Session("RoleId").ToString.Trim, Libid, SessionManager.GUID, HttpContext.Current.Session("UserId").ToString.Trim)

                If Not intCachedMaterialsCount = intDataBaseMaterialsCount Then
                    dt = _DdlBal.GetProjectistLibraryWise(HttpContext.Current.Session("RoleId").ToString.Trim, Libid, SessionManager.GUID, HttpContext.Current.Session("UserId").ToString.Trim)
                    HttpContext.Current.Cache.Insert("ProjectListLibrarywise_" + HttpContext.Current.Session("UserId").ToString.Trim + "_" + Libid.ToString() + "_" + SessionManager.GUID.ToString(), dt, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
                End If
            End If
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dt) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' To get Contractor list GUID Wise UC
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetContractorListGUIDWISE() As String 'As DataTable
        ' Contractor list cached per GUID only, so every user with that GUID shares one entry.
        Try

            Dim _SearchBAL As New BusinessLogicLayer.SearchBL()
            Dim ds As New DataSet()
            If IsNothing(TryCast(HttpContext.Current.Cache("ContractorListGUID_" & SessionManager.GUID.ToString()), DataSet)) Then
                ds = _SearchBAL.GetContractorListUC("", SessionManager.GUID)
                HttpContext.Current.Cache.Insert("ContractorListGUID_" & SessionManager.GUID.ToString(), ds, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
            Else
                ds = TryCast(HttpContext.Current.Cache("ContractorListGUID_" & SessionManager.GUID.ToString()), DataSet)
                ' The count check uses the first table, which is also the only table returned.
                intCachedMaterialsCount = ds.Tables(0).Rows.Count
                intDataBaseMaterialsCount = _SearchBAL.GetContractorListUCCount("", SessionManager.GUID)

                If Not intCachedMaterialsCount = intDataBaseMaterialsCount Then
                    ds = _SearchBAL.GetContractorListUC("", SessionManager.GUID)
                    HttpContext.Current.Cache.Insert("ContractorListGUID_" & SessionManager.GUID.ToString(), ds, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
                End If
            End If
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(ds.Tables(0)) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function


    ''' <summary>
    ''' To get Labour Category List from library
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetLabourCategoryListFromLib(ByVal Libid As Integer) As String
        ' Labour categories for a library. The key holds only Libid, so all users share the cached
        ' table for the same library.
        Try

            Dim _SearchBAL As New BusinessLogicLayer.SearchBL()
            Dim dt As New DataTable()
            If IsNothing(TryCast(HttpContext.Current.Cache("LabourCategoryListFromLib_" & Libid.ToString()), DataTable)) Then
                dt = _SearchBAL.GetLabourCategoryList(Libid)
                HttpContext.Current.Cache.Insert("LabourCategoryListFromLib_" & Libid.ToString(), dt, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
            Else
                dt = TryCast(HttpContext.Current.Cache("LabourCategoryListFromLib_" & Libid.ToString()), DataTable)
                intCachedMaterialsCount = dt.Rows.Count
                intDataBaseMaterialsCount = _SearchBAL.GetLabourCategoryListCount(Libid)

                If Not intCachedMaterialsCount = intDataBaseMaterialsCount Then
                    dt = _SearchBAL.GetLabourCategoryList(Libid)
                    HttpContext.Current.Cache.Insert("LabourCategoryListFromLib_" & Libid.ToString(), dt, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
                End If
            End If
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dt) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' To get Labour List from library category GUID WISE
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetLabourListFromLibCat(ByVal Libid As Integer, ByVal catID As Integer, ByVal LabourName As String) As String
        ' Labour list filtered by library, category and name text. The raw LabourName forms part
        ' of the key, so each distinct search string gets its own hour-long entry, and an empty
        ' name gives a key ending in "_".
        Try

            Dim _SearchBAL As New BusinessLogicLayer.SearchBL()
            Dim ds As New DataSet
            If IsNothing(TryCast(HttpContext.Current.Cache("GetLabourListFromCategory_" & Libid.ToString() & "_" & catID.ToString() & "_" & LabourName), DataSet)) Then
                ds = _SearchBAL.LabourListCategoryAndProjectWiseUC(Libid, catID, LabourName)
                HttpContext.Current.Cache.Insert("GetLabourListFromCategory_" & Libid.ToString() & "_" & catID.ToString() & "_" & LabourName, ds, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
            Else
                ds = TryCast(HttpContext.Current.Cache("GetLabourListFromCategory_" & Libid.ToString() & "_" & catID.ToString() & "_" & LabourName), DataSet)
                intCachedMaterialsCount = ds.Tables(0).Rows.Count
                ' The count query takes the same three arguments as the list query, so the
                ' comparison covers the same filtered set.
                intDataBaseMaterialsCount = _SearchBAL.LabourListCategoryAndProjectWiseUCCount(Libid, catID, LabourName)

                If Not intCachedMaterialsCount = intDataBaseMaterialsCount Then
                    ds = _SearchBAL.LabourListCategoryAndProjectWiseUC(Libid, catID, LabourName)
                    HttpContext.Current.Cache.Insert("GetLabourListFromCategory_" & Libid.ToString() & "_" & catID.ToString() & "_" & LabourName, ds, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
                End If
            End If
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(ds.Tables(0)) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function

    ''' <summary>
    ''' Tax schemes cached per GUID. This list is read through DataAccessLayer.RateMasterDL
    ''' directly, not a business layer class.
    ''' </summary>
    <WebMethod()>
    <ScriptMethod(ResponseFormat:=ResponseFormat.Json)>
    Public Shared Function GetTaxGUIDWISE() As String 'As DataTable
        Try

            Dim _SearchBAL As New DataAccessLayer.RateMasterDL()
            Dim dt As New DataTable()
            If IsNothing(TryCast(HttpContext.Current.Cache("GetTaxGuidWise_" & SessionManager.GUID.ToString()), DataTable)) Then
                dt = _SearchBAL.GetTaxScheme(SessionManager.GUID)
                HttpContext.Current.Cache.Insert("GetTaxGuidWise_" & SessionManager.GUID.ToString(), dt, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
            Else
                dt = TryCast(HttpContext.Current.Cache("GetTaxGuidWise_" & SessionManager.GUID.ToString()), DataTable)
                intCachedMaterialsCount = dt.Rows.Count
                ' A differing GetTaxSchemeCount result forces a reload and reinsert, as in the
                ' other cached lists.
                intDataBaseMaterialsCount = _SearchBAL.GetTaxSchemeCount(SessionManager.GUID)

                If Not intCachedMaterialsCount = intDataBaseMaterialsCount Then
                    dt = _SearchBAL.GetTaxScheme(SessionManager.GUID)
                    HttpContext.Current.Cache.Insert("GetTaxGuidWise_" & SessionManager.GUID.ToString(), dt, Nothing, DateTime.Now.AddHours(1), Cache.NoSlidingExpiration)
                End If
            End If
            Return "{""Result"":""Success"",""Data"":" & JsonConvert.SerializeObject(dt) & "}"
        Catch ex As Exception
            Return "{""Result"":""Error"",""ErrorDesc"":" & JsonConvert.SerializeObject(ex.Message) & "}"
        End Try
    End Function
#End Region


End Class
