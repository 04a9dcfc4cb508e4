' Runs the labour requisition pages against the running site with data seeded for each user.
' Requirement builds a project whose tasks need Mason and Helper labour, and it adds or counts
' requisitions for that project. LoadRequirement, Fields and ExcelFile post to
' LabourRequisition.aspx and read its results, while Browse and Rows do the same for
' labourrequisitionbrowse.aspx after seeding four requisitions in known statuses. PostFile sends a
' multipart upload in the signed-in session. Each test makes its own TestUser and seeds before
' signing in, then asserts on markup, staged report rows, files or counts.
Imports System.Text.RegularExpressions
Imports Xunit

' Labour requisition through the running site: LabourRequisition.aspx, labourrequisitionbrowse.aspx and
' their report viewer ViewLabourReqReports.aspx.
Public Class LabourRequisitionTests

    ''' <summary>
    ''' Prefix of the content controls' posted names; Fields adds it to every key.
    ''' </summary>
    Private Const F As String = "ctl00$contentMain$"

    ' A project whose tasks Footing (in 5 days) and Column (in 7 days) require Mason 10 + 5 and Helper 20 (unit Day);
    ' lead times Mason 7, Helper 6 days.
    Private Class Requirement
        ''' <summary>
        ''' Ids of the seeded project, labours and tasks, used in later inserts and SQL filters.
        ''' </summary>
        Public Project, Mason, Helper, Footing, Column As Integer
        Public Sub New(user As TestUser)
            ' Each insert is paired with LAST_INSERT_ID in the same command, which returns the id
            ' generated by that insert.
            Dim libNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@GUID, 'Lib'); SELECT LAST_INSERT_ID()", "@GUID", user.GUID))
            Project = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@GUID, 'Tower', @Lib); SELECT LAST_INSERT_ID()", "@GUID", user.GUID, "@Lib", libNo))
            Dim unit = CInt(Scalar("INSERT INTO SyroTec..Unit (Lib_No, Unit_Name) VALUES (@Lib, 'Day'); SELECT LAST_INSERT_ID()", "@Lib", libNo))
            Mason = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name, Tree_ID, Unit_No) VALUES (@Lib, 'Mason', '001', @Unit); SELECT LAST_INSERT_ID()", "@Lib", libNo, "@Unit", unit))
            Helper = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name, Tree_ID, Unit_No) VALUES (@Lib, 'Helper', '002', @Unit); SELECT LAST_INSERT_ID()", "@Lib", libNo, "@Unit", unit))
            ' Start dates are relative to the run date, so dates checked on the page are computed
            ' from DateTime.Today.
            Footing = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, tasknm, Tree_Id, Task_Type, Status, Start_dt) VALUES (@P, 'Footing', '1.', 4, 2, CURDATE() + INTERVAL 5 DAY); SELECT LAST_INSERT_ID()", "@P", Project))
            Column = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, tasknm, Tree_Id, Task_Type, Status, Start_dt) VALUES (@P, 'Column', '2.', 4, 2, CURDATE() + INTERVAL 7 DAY); SELECT LAST_INSERT_ID()", "@P", Project))
            ' The requirement totals 35 across three task and labour pairs, and lead times are
            ' stored per labour and project.
            Scalar("INSERT INTO SyroTec..Task_Labour (Task_No, Labour_No, Qty_Required) VALUES (@T1, @M, 10), (@T1, @H, 20), (@T2, @M, 5);" &
                   "INSERT INTO HighriseContracting..Labour_Control (Labour_No, Proj_No, Lead_Time) VALUES (@M, @P, 7), (@H, @P, 6)",
                   "@T1", Footing, "@T2", Column, "@M", Mason, "@H", Helper, "@P", Project)
        End Sub
        ''' <summary>
        ''' Adds one requisition raised today and required in ten days, and returns its id. The
        ''' tests use status 0 for pending, 1 for approved and 2 for cancelled.
        ''' </summary>
        Public Function AddRequisition(task As Integer, labour As Integer, qty As Integer, status As Integer) As Integer
            Return CInt(Scalar("INSERT INTO HighriseContracting..Labour_Requisition (Project_Id, TaskNo, Labour_id, Requisition_Date, Requirement_Date, Qty, ReqStatus_Id) " &
                               "VALUES (@P, @T, @L, CURDATE(), CURDATE() + INTERVAL 10 DAY, @Q, @S); SELECT LAST_INSERT_ID()", "@P", Project, "@T", task, "@L", labour, "@Q", qty, "@S", status))
        End Function
        ''' <summary>
        ''' where is joined into the SQL as it stands, always together with this project's id, so
        ''' the count sees only this project's rows.
        ''' </summary>
        Public Function Count(where As String) As Long
            Return Convert.ToInt64(Scalar("SELECT COUNT(*) FROM HighriseContracting..Labour_Requisition WHERE Project_Id = @P AND " & where, "@P", Project))
        End Function
    End Class

    ''' <summary>
    ''' Turns name, value, name, value into a form dictionary with F prefixed to each name. The loop
    ''' stops at Length - 2, so with an odd count the last name is skipped. No arguments give an
    ''' empty dictionary, and a repeated name keeps its last value.
    ''' </summary>
    Private Shared Function Fields(ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i = 0 To pairs.Length - 2 Step 2
            d(F & pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    Private Shared Function LoadRequirement(site As SiteClient, r As Requirement, Optional groupBy As String = "0") As String
        Dim page = site.GetPage("LabourRequisition.aspx")
        ' Posts Load with the project and grouping over a freshly fetched page; in these tests "0"
        ' groups by labour and "1" by task.
        Return site.PostBack("LabourRequisition.aspx", page, Fields("imgBtnLoadData", "Load", "hdProjNo", CStr(r.Project), "rbGroupby", groupBy))
    End Function

    Private Shared Function ExcelFile(page As String) As String
        ' Reads the file name from the success result passed to ExportExcelCodeBehind, with the
        ' key spelled FileNmae as the page writes it, and maps it into the Web Temp folder two
        ' levels above the test binaries.
        Dim file = Regex.Match(page, "ExportExcelCodeBehind\(\{""IsSuccess"":true,[^\]]*""FileNmae"":""Temp/([^""]+)""").Groups(1).Value
        Return IO.Path.Combine(TestBin, "..", "..", "Web", "Temp", file)
    End Function

    <Fact>
    Public Sub Requisition_Load_ShowsRequirementLessRequisitioned()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        ' The pending Mason 4 on Footing is deducted, while Helper 20 with status 2 is not, as the
        ' assertions below show.
        r.AddRequisition(r.Footing, r.Mason, 4, 0)
        r.AddRequisition(r.Footing, r.Helper, 20, 2)
        Dim site = user.SignedIn()

        Dim byLabour = LoadRequirement(site, r)
        Dim byTask = LoadRequirement(site, r, "1")

        ' Labour grouping gives two rows: Helper first with 20, then Mason with 10 + 5 - 4 = 11.
        Assert.Contains("(2 records)", byLabour)
        Assert.Matches("gvLabourresulthead_ctl02_lblqty_0"">20<", byLabour)
        Assert.Matches("gvLabourresulthead_ctl03_lblqty_1"">11<", byLabour)
        ' Mason's first detail line, Footing, holds 10 - 4 = 6 in its quantity input.
        Assert.Matches("value=""6""[^>]*ctl03\$gvLabourresultdetail\$ctl02\$lblqtyDetail", byLabour)
        Assert.Contains("Footing", byTask)
        ' Grouped by task, the second row is Column, showing its start date of today plus 7 as
        ' dd/MM/yyyy.
        Assert.Matches("gvLabourresulthead_ctl03_lblstartdate_1"">" & DateTime.Today.AddDays(7).ToString("dd/MM/yyyy") & "<", byTask)
    End Sub

    <Fact>
    Public Sub Requisition_Load_PagesTheRequirementAndStartsAgainOnTheFirstPage()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        ' Adds ten labours Worker3 to Worker12 in Mason's library, each with a task Wall3 to
        ' Wall12 needing one of it and one Mason. That makes 12 labour rows, more than one page of
        ' 10.
        For i = 3 To 12
            Dim labour = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name, Tree_ID) SELECT Lib_No, @N, '003' FROM SyroTec..Labour WHERE Labour_No = @M; SELECT LAST_INSERT_ID()", "@N", "Worker" & i, "@M", r.Mason))
            Dim task = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, tasknm, Tree_Id, Task_Type, Status, Start_dt) VALUES (@P, @N, @T, 4, 2, CURDATE() + INTERVAL 5 DAY); SELECT LAST_INSERT_ID()", "@P", r.Project, "@N", "Wall" & i, "@T", i & "."))
            Scalar("INSERT INTO SyroTec..Task_Labour (Task_No, Labour_No, Qty_Required) VALUES (@T, @L, 1), (@T, @M, 1);" &
                   "INSERT INTO HighriseContracting..Labour_Control (Labour_No, Proj_No, Lead_Time) VALUES (@L, @P, 7)", "@T", task, "@L", labour, "@M", r.Mason, "@P", r.Project)
        Next
        Dim site = user.SignedIn()
        ' Counts the head rows of a page by their quantity labels.
        Dim rows = Function(page As String) Regex.Matches(page, "gvLabourresulthead_ctl\d+_lblqty_\d+""").Count

        Dim first = LoadRequirement(site, r)
        ' The next page is reached by posting the pager link as event target, with no extra
        ' fields.
        Dim second = site.PostBack("LabourRequisition.aspx", first, Fields(), F & "GridViewPager$lnkNext")
        ' Loading again from page 2 must start back on page 1.
        Dim reloaded = site.PostBack("LabourRequisition.aspx", second, Fields("imgBtnLoadData", "Load", "hdProjNo", CStr(r.Project), "rbGroupby", "0"))

        Assert.Contains("of 2 (12 records)", first)
        ' Mason's detail lists Footing, Column and the ten walls, 12 lines in one row, while the
        ' head grid shows 10 rows and then 2.
        Assert.Equal(12, Regex.Matches(first, "gvLabourresulthead\$ctl03\$gvLabourresultdetail\$ctl\d+\$lblqtyDetail""").Count)
        Assert.Equal(2, rows(second))
        Assert.Equal(10, rows(reloaded))
    End Sub

    <Fact>
    Public Sub Requisition_WBSFilter_LimitsTheRequirementToTheChosenTask()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        ' The WBS image button is posted with click coordinates, as image inputs send, and the
        ' response renders the task tree.
        Dim page = site.PostBack("LabourRequisition.aspx", site.GetPage("LabourRequisition.aspx"), Fields("hdProjNo", CStr(r.Project), "imgbtnWBSFilter.x", "1", "imgbtnWBSFilter.y", "1"))
        ' The tree: All (0), Footing (0_0), Column (0_1).
        Dim form = Fields("hdProjNo", CStr(r.Project))
        ' Path 0_1 is the second child under the root, Column, and the tree inside the popup is
        ' the event target.
        form("__EVENTARGUMENT") = "sel|0_1"
        page = site.PostBack("LabourRequisition.aspx", page, form, F & "WBSTreePopUp$tvWBS$tvSyroTec")

        Dim loaded = site.PostBack("LabourRequisition.aspx", page, Fields("imgBtnLoadData", "Load", "hdProjNo", CStr(r.Project), "rbGroupby", "0"))

        Assert.Matches("lblWBSFilterInfo"">Column", page)
        ' Only Column's requirement remains: one row of Mason 5.
        Assert.Contains("(1 records)", loaded)
        Assert.Matches("gvLabourresulthead_ctl02_lblqty_0"">5<", loaded)
    End Sub

    <Fact>
    Public Sub Requisition_Generate_SavesTheCheckedLinesWithQuantity()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        Dim page = LoadRequirement(site, r)
        ' In the head grid Helper is row ctl02 and Mason ctl03. Mason's detail rows ctl02 and
        ' ctl03 are Footing and Column.
        Const Mason = "gvLabourresulthead$ctl03$gvLabourresultdetail$", Helper = "gvLabourresulthead$ctl02$gvLabourresultdetail$"

        ' Three checked lines: Mason/Footing 10 with blank texts, Mason/Column 4 with
        ' specification and remark, and Helper/Footing with quantity 0.
        Dim saved = site.PostBack("LabourRequisition.aspx", page, Fields("imggenerateReq", "Generate",
            Mason & "ctl02$chkselect", "on", Mason & "ctl02$lblqtyDetail", "10", Mason & "ctl02$txtSpecification", "", Mason & "ctl02$txtRemark", "",
            Mason & "ctl03$chkselect", "on", Mason & "ctl03$lblqtyDetail", "4", Mason & "ctl03$txtSpecification", "Skilled", Mason & "ctl03$txtRemark", "urgent",
            Helper & "ctl02$chkselect", "on", Helper & "ctl02$lblqtyDetail", "0", Helper & "ctl02$txtSpecification", "", Helper & "ctl02$txtRemark", ""))

        Assert.Contains("text:'Requisition generated Successfully!!! ', type:'success'", saved)
        ' Both Mason lines are saved as pending, and the Column one keeps its texts. The Helper
        ' line with quantity 0 is not saved, although it was checked.
        Assert.Equal(2L, r.Count("ReqStatus_Id = 0"))
        Assert.Equal(1L, r.Count("TaskNo = " & r.Column & " AND Labour_id = " & r.Mason & " AND Qty = 4 AND Specifications = 'Skilled' AND Remark = 'urgent'"))
        Assert.Equal(0L, r.Count("Labour_id = " & r.Helper))
    End Sub

    <Fact>
    Public Sub Requisition_Print_StagesTheLinesAndOpensTheReport()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        Dim page = LoadRequirement(site, r)

        ' A Print from a never-loaded page has no project and is refused. The second Print comes
        ' from the loaded page with no labour category.
        Dim refused = site.PostBack("LabourRequisition.aspx", site.GetPage("LabourRequisition.aspx"), Fields("imgBtnPrint", "Print"))
        Dim printed = site.PostBack("LabourRequisition.aspx", page, Fields("imgBtnPrint", "Print", "hdLabourCategory", ""))

        Assert.Contains("text:'Please select Project', type:'error'", refused)
        Assert.Contains("PrintAll('ViewLabourReqReports.aspx?FileName=LabourRequisition&FromDate=", printed)
        ' Staging writes one row per task and labour: 3 rows totalling 10 + 20 + 5 = 35, checked
        ' only over rows with a task.
        Assert.Equal("3 35", CStr(Scalar("SELECT CONCAT(COUNT(*), ' ', SUM(Qty)) FROM HighrisePurchase..Rpt_Procurenment WHERE GUID = @G AND Task_No <> 0", "@G", user.GUID)))
    End Sub

    <Fact>
    Public Sub Requisition_Excel_WritesTheWorkbook()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        Dim page = LoadRequirement(site, r)

        Dim exported = site.PostBack("LabourRequisition.aspx", page, Fields("imgBtnExcel", "Excel"))

        ' The response is the failure message, so a missing file shows what the page returned.
        Assert.True(IO.File.Exists(ExcelFile(exported)), exported)
    End Sub

    ''' <summary>Posts page's form with a file (multipart, as a browser sends an upload) in site's session.</summary>
    Private Shared Function PostFile(site As SiteClient, page As String, fields As Dictionary(Of String, String), fileField As String, fileName As String, content As String) As String
        ' A new boundary on each call, unlikely to occur inside any field value or file content.
        Dim boundary = "----" & Guid.NewGuid().ToString("N"), body As New Text.StringBuilder()
        ' Starts from the page's hidden inputs, such as view state, matched only when attributes
        ' come in type, name, id, value order, with values HTML-decoded.
        Dim form = Regex.Matches(page, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""").Cast(Of Match)().
            ToDictionary(Function(m) m.Groups(1).Value, Function(m) Net.WebUtility.HtmlDecode(m.Groups(2).Value))
        ' Given fields replace hidden ones of the same name or are added.
        For Each field In fields
            form(field.Key) = field.Value
        Next
        For Each field In form
            body.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & field.Key & """" & vbCrLf & vbCrLf & field.Value & vbCrLf)
        Next
        ' The file part comes last, followed by the closing boundary, and has no content type of
        ' its own.
        body.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & fileField & """; filename=""" & fileName & """" & vbCrLf & vbCrLf & content & vbCrLf & "--" & boundary & "--" & vbCrLf)
        Dim request = DirectCast(Net.WebRequest.Create(SiteClient.BaseUrl & "LabourRequisition.aspx"), Net.HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "multipart/form-data; boundary=" & boundary
        ' The new container gets only site's authentication and session cookies, so the upload
        ' runs in the signed-in session that loaded the page.
        request.CookieContainer = New Net.CookieContainer()
        For Each name In {".MONOAUTH", "ASP.NET_SessionId"}
            If site.Cookie(name) IsNot Nothing Then request.CookieContainer.Add(site.Cookie(name))
        Next
        Dim data = Text.Encoding.UTF8.GetBytes(body.ToString())
        Using stream = request.GetRequestStream()
            stream.Write(data, 0, data.Length)
        End Using
        Using response = request.GetResponse(), reader As New IO.StreamReader(response.GetResponseStream())
            Return reader.ReadToEnd()
        End Using
    End Function

    ' FileAttachment.ascx on LabourRequisition.aspx: the documents of the loaded project (type 86, the organisation's folder).
    <Fact>
    Public Sub Attachment_UploadsListsDownloadsAndDeletesTheProjectsDocuments()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        ' Type 86 documents of this user are stored in this temporary folder, recorded as its
        ' Default_Location.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "labour-docs-" & user.GUID) & "/"
        IO.Directory.CreateDirectory(folder)
        Scalar("INSERT INTO TeldarexAdmin..Document_Path (GUID, DocType_Id, DocType_Name, Default_Location) VALUES (@G, 86, 'Labour requisition', @F)", "@G", user.GUID, "@F", folder)
        Dim site = user.SignedIn()
        ' The stored name is the project id, an underscore and the uploaded file name.
        Dim name = r.Project & "_plan.txt"

        Dim uploaded = PostFile(site, LoadRequirement(site, r), Fields("FileAttachment1$txtRemark", "site plan", "FileAttachment1$btnUpload", "Attach"), F & "FileAttachment1$fuDocument", "plan.txt", "plan one")
        ' Download and delete both post back from the upload's response, using the link targets
        ' found in it.
        Dim downloaded = site.PostBack("LabourRequisition.aspx", uploaded, Fields(), SiteClient.PostBackTarget(uploaded, "lnkDownload"))
        Dim deleted = site.PostBack("LabourRequisition.aspx", uploaded, Fields(), SiteClient.PostBackTarget(uploaded, "lnkDelete"))

        Assert.Contains(">" & name & "</a>", uploaded)
        Assert.Contains(">site plan<", uploaded)
        ' Download copies the file into Web/Temp and opens it from there; delete removes it from
        ' the list and from the document folder.
        Assert.Contains("window.open('Temp/" & name & "')", downloaded)
        Assert.Equal("plan one", IO.File.ReadAllText(IO.Path.Combine(TestBin, "..", "..", "Web", "Temp", name)))
        Assert.DoesNotContain(name, deleted)
        Assert.False(IO.File.Exists(folder & name))
    End Sub

    <Fact>
    Public Sub Viewer_ShowsTheLabourRequisitionReport()
        Dim user As New TestUser()
        Dim site = user.SignedIn()

        ' The query is URL-encoded: slashes in the dates as %2f, and braces, equals and spaces in
        ' the selection formula.
        Dim report = site.GetPage("ViewLabourReqReports.aspx?FileName=LabourRequisition&FromDate=15%2f11%2f2026&ToDate=16%2f12%2f2026&SelectionFormulas=%7bProject.Projno%7d+%3d+5")

        Assert.Contains("Labour_Req_Report.rpt", report)
        ' Replacing apostrophes with &#39; lets the check pass whether the page writes the quote
        ' raw or encoded.
        Assert.Contains("FromDate = &#39;15/11/2026&#39;", report.Replace("'", "&#39;"))
        Assert.Contains("{Project.Projno} = 5", report)
    End Sub

    ' labourrequisitionbrowse.aspx: requisitions Mason/Footing 3 pending, Helper/Footing 4 pending, Mason/Column 5 approved,
    ' Helper/Column 6 cancelled; the grid lists them in this order.
    Private Const B As String = "labourrequisitionbrowse.aspx"

    ''' <summary>
    ''' Returns the four new ids through ids in the order the grid shows them, then loads the
    ''' project with view options 0 and 1 checked and rbReq 0.
    ''' </summary>
    Private Shared Function Browse(site As SiteClient, r As Requirement, ByRef ids As Integer()) As String
        ids = {r.AddRequisition(r.Footing, r.Mason, 3, 0), r.AddRequisition(r.Footing, r.Helper, 4, 0), r.AddRequisition(r.Column, r.Mason, 5, 1), r.AddRequisition(r.Column, r.Helper, 6, 2)}
        Return site.PostBack(B, site.GetPage(B), Fields("imgBtnLoadData", "Load", "hdProjNo", CStr(r.Project), "chkViewBy$0", "0", "chkViewBy$1", "1", "rbReq", "0"))
    End Function

    ''' <summary>
    ''' Builds an action post from the button, the same view options as the load, and the checked
    ''' select box of each named row. Rows ctl02, ctl03 and ctl04 hold ids(0), ids(1) and ids(2).
    ''' </summary>
    Private Shared Function Rows(button As String, ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d = Fields(button, "Go", "chkViewBy$0", "0", "chkViewBy$1", "1", "rbReq", "0")
        For Each row In pairs
            d(F & "gvrequisitiondet$" & row & "$chkSelect") = "on"
        Next
        Return d
    End Function

    <Fact>
    Public Sub Browse_Load_ListsTheChosenStatuses()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        Dim ids As Integer() = Nothing

        Dim page = Browse(site, r, ids)

        ' Three records: the cancelled requisition is left out, and the approved one is shown with
        ' its status.
        Assert.Contains("(3 records)", page)
        Assert.Matches("lblRequisitionid[^>]*>" & ids(2) & "<", page)
        Assert.DoesNotMatch("lblRequisitionid[^>]*>" & ids(3) & "<", page)
        Assert.Contains(">Approved<", page)
    End Sub

    <Fact>
    Public Sub Browse_Load_PagesTenRequisitionsAtATime()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        ' Eight more pending requisitions plus the three listed make 11, so two pages of ten.
        For i = 1 To 8
            r.AddRequisition(r.Column, r.Mason, i, 0)
        Next
        Dim site = user.SignedIn()
        Dim ids As Integer() = Nothing

        Dim page = Browse(site, r, ids)

        Assert.Contains("of 2 (11 records)", page)
    End Sub

    <Fact>
    Public Sub Browse_Approve_ApprovesPendingAndAlerts()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        ' Grants the role right 127 of type 14 on this project and registers alert event 77 for
        ' the user; the next test shows approval refused without them.
        Scalar("INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@R, 14, @P, 127, 1);" &
               "INSERT INTO AdminTool..Alert_Event (GUID, Event_Id, Event_Name, User_Name, Alert_Type) VALUES (@G, 77, 'Labour requisition approved', @U, 3)",
               "@R", user.RoleId, "@P", r.Project, "@G", user.GUID, "@U", user.Name)
        Dim site = user.SignedIn()
        Dim ids As Integer() = Nothing
        Dim page = Browse(site, r, ids)

        ' Selects pending ids(0) and the already approved ids(2).
        Dim approved = site.PostBack(B, page, Rows("imgapproveReq", "ctl02", "ctl04"))

        Assert.Contains("Cannot approve this requisition. It is already approved.", approved)
        ' ids(0) is approved for its full quantity of 3 by this user, leaving only ids(1) pending,
        ' and the alert log records ids(0).
        Assert.Equal(1L, r.Count("Requisition_Id = " & ids(0) & " AND ReqStatus_Id = 1 AND Approved_Qty = 3 AND Approved_by = '" & user.Name & "'"))
        Assert.Equal(1L, r.Count("ReqStatus_Id = 0"))
        Assert.Equal(CStr(ids(0)), CStr(Scalar("SELECT Ref_Id FROM AdminTool..Alert_Log WHERE GUID = @G AND Event_Id = 77", "@G", user.GUID)))
    End Sub

    <Fact>
    Public Sub Browse_Approve_WithoutTheRight_ApprovesNothing()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        Dim ids As Integer() = Nothing
        Dim page = Browse(site, r, ids)

        ' Same selection without the right: the error comes back and both pending requisitions
        ' stay pending.
        Dim refused = site.PostBack(B, page, Rows("imgapproveReq", "ctl02"))

        Assert.Contains("text:'You do not have rights to Approve Labour Requisition.', type:'error'", refused)
        Assert.Equal(2L, r.Count("ReqStatus_Id = 0"))
    End Sub

    <Fact>
    Public Sub Browse_Cancel_CancelsPendingOnly()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        Dim ids As Integer() = Nothing
        Dim page = Browse(site, r, ids)

        ' Selects pending ids(1) and approved ids(2); the first becomes cancelled, and the second
        ' is reported and stays approved.
        Dim cancelled = site.PostBack(B, page, Rows("imgcancelReq", "ctl03", "ctl04"))

        Assert.Contains("Cannot Cancel requisition. It is already approved.", cancelled)
        Assert.Equal(1L, r.Count("Requisition_Id = " & ids(1) & " AND ReqStatus_Id = 2"))
        Assert.Equal(1L, r.Count("Requisition_Id = " & ids(2) & " AND ReqStatus_Id = 1"))
    End Sub

    <Fact>
    Public Sub Browse_Print_StagesTheRequisitionsAndOpensTheReport()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        Dim ids As Integer() = Nothing
        Dim page = Browse(site, r, ids)

        ' Print repeats the loaded view options, and the report opened is filtered on this user's
        ' GUID.
        Dim printed = site.PostBack(B, page, Fields("imgBtnPrint", "Print", "chkViewBy$0", "0", "chkViewBy$1", "1", "rbReq", "0"))

        Assert.Contains("PrintAll('ViewLabourReqReports.aspx?FileName=LabourRequisitionBrowse&SelectionFormulas=%7bRpt_LabourRequisition.GUID%7d+%3d" & user.GUID, printed)
        ' Staged rows are the three listed requisitions, two of them Pending; MySQL sums each true
        ' comparison as 1.
        Assert.Equal("3 2", CStr(Scalar("SELECT CONCAT(COUNT(*), ' ', SUM(ReqStatus = 'Pending')) FROM HighriseContracting..Rpt_LabourRequisition WHERE GUID = @G", "@G", user.GUID)))
        ' Opening the viewer with that same query loads the browse report file.
        Dim report = site.GetPage("ViewLabourReqReports.aspx?FileName=LabourRequisitionBrowse&SelectionFormulas=%7bRpt_LabourRequisition.GUID%7d+%3d" & user.GUID)
        Assert.Contains("rpt_LabourRequisition.rpt", report)
    End Sub

    <Fact>
    Public Sub Browse_Excel_WritesTheWorkbook()
        Dim user As New TestUser()
        Dim r As New Requirement(user)
        Dim site = user.SignedIn()
        Dim ids As Integer() = Nothing
        Dim page = Browse(site, r, ids)

        ' Same export check as on LabourRequisition.aspx, posting the browse page's view options.
        Dim exported = site.PostBack(B, page, Fields("imgBtnExcel", "Excel", "chkViewBy$0", "0", "chkViewBy$1", "1", "rbReq", "0"))

        Assert.True(IO.File.Exists(ExcelFile(exported)), exported)
    End Sub

    ' laboursummeryreport.aspx: a project with a work order (lines 10 -> 12 x 100 and 5 x 20, revisions 0 and 1) and an RA bill.
    <Fact>
    Public Sub LabourSummary_Print_OpensEachReportTypeForThePickedWorkOrder()
        Dim user As New TestUser()
        Dim g = user.GUID
        ' Two projects are inserted, and MIN returns the first one, Tower A, which the test picks.
        Dim proj = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower A', 1), (@G, 'Tower B', 1); SELECT MIN(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g))
        Dim cont = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha'); SELECT LAST_INSERT_ID()", "@G", g))
        Dim wo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id) VALUES (@S, @C, @P); SELECT LAST_INSERT_ID()", "@S", "WO/" & g, "@C", cont, "@P", proj))
        ' Line at revision 0: 12 at rate 100, originally 10. Line at revision 1: 5 at rate 20,
        ' originally 5.
        Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No, Qty, Original_Qty, Rate, Revision) VALUES (@W, 12, 10, 100, 0), (@W, 5, 5, 20, 1)", "@W", wo)
        ' The bill's serial 1 is the text the bill dropdown shows.
        Dim bill = CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, WO_No, Proj_No, Cont_No, `Date`) VALUES (1, @W, @P, @C, '2026-11-30'); SELECT LAST_INSERT_ID()", "@W", wo, "@P", proj, "@C", cont))
        Dim site = user.SignedIn()
        Const P As String = "laboursummeryreport.aspx"
        Dim picks As New Dictionary(Of String, String) From {{F & "SearchPopupProject$ddlSearchDropDown", CStr(proj)}}
        ' Choosing the project is a postback raised by the dropdown itself.
        Dim page = site.PostBack(P, site.GetPage(P), picks, F & "SearchPopupProject$ddlSearchDropDown")
        ' Opens the work order search with its image button, then posts the first result's button
        ' found in that response.
        page = site.PostBack(P, page, New Dictionary(Of String, String)(picks) From {{F & "SearchPopWorkOrder$imgSearch.x", "1"}, {F & "SearchPopWorkOrder$imgSearch.y", "1"}})
        page = site.PostBack(P, page, picks, SiteClient.PostBackTarget(page, "DataListSearch$ctl00$btnGridName"))
        ' Each print copies picks into a new dictionary before adding the report kind, revision 1,
        ' the bill and Print, so picks stays as it was.
        Dim print = Function(kind As String) site.PostBack(P, page, New Dictionary(Of String, String)(picks) From {
            {F & "rdbtnlst", kind}, {F & "ddlWORevNo", "1"}, {F & "ddlRABillNo", CStr(bill)}, {F & "btnPrint", "Print"}})

        Assert.Contains("<option value=""" & bill & """>1</option>", page)
        ' Kind 0: the work order report filtered on order, project and revision 1.
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=WOWise&SelectionFormulas=%7bWo_header.WO_NO%7d%3d" & wo & "+and+%7bWo_header.project_ID%7d%3d" & proj & "+and+%7bWO_Detail.Revision%7d+%3d+1'", print("0"))
        ' Kind 1: the labour summary with the project name, its space encoded as +.
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=LabourSummery&ProjName=Tower+A&SelectionFormulas=%7bWo_header.WO_NO%7d%3d" & wo & "+and+%7bTask.ProjNO%7d%3d" & proj & "'", print("1"))
        ' Kind 2: the RA bill report with revised value 12 x 100 + 5 x 20 = 1300 and original
        ' value 10 x 100 + 5 x 20 = 1100.
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=RABillWise&WO_RevisionValue=1300&WOoriginalvalue=1100&SelectionFormulas=+%7bRA_Bills.RA_billNo%7d%3d" & bill & "'", print("2"))
    End Sub

    <Fact>
    Public Sub LabourSummary_Print_WithoutProject_AsksForOne()
        Dim user As New TestUser()
        Dim site = user.SignedIn()

        ' A Print from a fresh page has no project, so the page asks for one and opens no window.
        Dim refused = site.PostBack("laboursummeryreport.aspx", site.GetPage("laboursummeryreport.aspx"), Fields("btnPrint", "Print"))

        Assert.Contains(">Select Project<", refused)
        Assert.DoesNotContain("window.open", refused)
    End Sub

End Class
