' Drives the work order browse page and the ViewWOBudgetReport viewer through the running site.
' Each test builds an Org that writes two unapproved work orders with three lines, the user's
' rights on the project, a work-order document folder on disk and the work-flow switch, then signs
' in. Browse posts the filter, Details finds an order's serial link on that list and raises its
' postback, ChangeStatus ticks lines on a detail page through CheckBoxOf and posts the change, and
' Method calls a page web method and unwraps its string answer. Viewer tests read the report name
' and selection the viewer prints, and the rows it stages for the report.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Work order browse: workorderbrowse.aspx through the running site.
Public Class WorkOrderBrowseTests

    Private Const Page As String = "workorderbrowse.aspx"
    ''' <summary>
    ''' Control-name prefix of the content area; field names and postback targets are built as C
    ''' &amp; the control id.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with a project, a contractor, the labour items Mason and Helper,
    ''' two tasks and two un-approved work orders (WO A: Mason 10 x 100 and Helper 20 x 50 on task 1; WO B: Mason 5 x 100
    ''' on task 2), the document folder for work-order PDFs and the work flow on.</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' Ids set once in the constructor: the two orders, their three lines (A1 and A2 on WoA, B1
        ''' on WoB) and the two tasks.
        ''' </summary>
        Public ReadOnly ProjNo, ContNo, WoA, WoB, LineA1, LineA2, LineB1, Task1, Task2 As Integer
        ''' <summary>
        ''' A new temporary folder per Org, ending in the directory separator so a file name can be
        ''' appended by plain concatenation, as the attachments test does.
        ''' </summary>
        Public ReadOnly DocDir As String = Path.Combine(Path.GetTempPath(), "wodocs" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

        ''' <summary>
        ''' Nothing gives the default rights; a list replaces them, so {128} alone leaves out the
        ''' right a status change needs.
        ''' </summary>
        Public Sub New(Optional rights As Integer() = Nothing)
            Dim g = User.GUID
            ' libNo and the labour ids stay local; tests that need them read them back, for
            ' example from WO_Detail.
            Dim libNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
            Dim mason = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Mason'); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", libNo))
            Dim helper = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Helper'); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", libNo))
            ProjNo = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", libNo))
            Task1 = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, Tree_Id, tasknm) VALUES (@P, '1.1', 'Footings'); SELECT MAX(taskno) FROM SyroTec..Task WHERE ProjNO = @P", "@P", ProjNo))
            Task2 = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, Tree_Id, tasknm) VALUES (@P, '2.1', 'Columns'); SELECT MAX(taskno) FROM SyroTec..Task WHERE ProjNO = @P", "@P", ProjNo))
            ContNo = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            ' Serials carry the user's GUID, so each is unique to the test and can be searched for
            ' as ">serial<" in page text.
            WoA = NewWo("A" & g)
            WoB = NewWo("B" & g)
            ' Worked amounts: WO A is 10 × 100 + 20 × 50 = 2000 and WO B is 5 × 100 = 500, the
            ' figures the summary and report tests expect.
            LineA1 = NewLine(WoA, Task1, mason, 10, 100)
            LineA2 = NewLine(WoA, Task1, helper, 20, 50)
            LineB1 = NewLine(WoB, Task2, mason, 5, 100)
            ' One rights row per number, each scoped to this project and the user's role.
            For Each r In If(rights, {37, 128, 129, 130})
                Scalar("INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@R, 14, @P, @Id, 1)", "@R", User.RoleId, "@P", ProjNo, "@Id", r)
            Next
            ' The folder is made before a Document_Path row names it as the default location of
            ' document type 2, the type the attachment web methods are called with.
            Directory.CreateDirectory(DocDir)
            ' The second INSERT turns the work flow on for the organisation; the approval test
            ' reads its result back through WorkFlow_Transaction.
            Scalar("INSERT INTO TeldarexAdmin..Document_Path (GUID, DocType_Id, DocType_Name, Default_Location) VALUES (@G, 2, 'Work Order', @D);" &
                   "INSERT INTO HighriseContracting..WorkFlow_Config (GUID, WorkFlow) VALUES (@G, 1)", "@G", g, "@D", DocDir)
            Site = User.SignedIn()
        End Sub

        Public Function NewWo(srNo As String) As Integer
            ' Each order is dated now, with type 1, title "Masonry" and no approval flag; the
            ' title is what the other-details test changes. The returned id is the project's
            ' largest WO_No.
            Return CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id, Wo_Date, WOType_Id, WO_Title, User_Name) VALUES (@S, @C, @P, NOW(), 1, 'Masonry', 'tests');" &
                               "SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@S", srNo, "@C", ContNo, "@P", ProjNo))
        End Function

        Public Function NewLine(wo As Integer, task As Integer, labour As Integer, qty As Integer, rate As Integer) As Integer
            ' Lines start at status 2, which the tests treat as not yet approved: 0 approves, 1
            ' cancels and 3 completes. Original_Qty is set equal to Qty, and the returned id is
            ' the order's largest line id.
            Return CInt(Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No, Task_No, Labour_No, Qty, Original_Qty, Rate, WODetail_Status) VALUES (@W, @T, @L, @Q, @Q, @R, 2);" &
                               "SELECT MAX(WODetail_Id) FROM HighriseContracting..WO_Detail WHERE WO_No = @W", "@W", wo, "@T", task, "@L", labour, "@Q", qty, "@R", rate))
        End Function

        ''' <summary>
        ''' Resends pageText's form with fields added; target names the control whose postback is
        ''' raised, and stays empty when a submit button is among the fields.
        ''' </summary>
        Public Function Post(pageText As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            Return Site.PostBack(Page, pageText, fields, target)
        End Function

        ''' <summary>The project's work orders listed (the filter's hidden fields as the page's pickers set them).</summary>
        Public Function Browse(Optional taskNo As Integer = 0) As String
            ' Gets a fresh page, then posts Show with the project's hidden id and the task number;
            ' 0 leaves the task filter off.
            Return Post(Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "hdProjID", CStr(ProjNo)}, {C & "hdwbstaskno", CStr(taskNo)}, {C & "imgbtnRefresh", "Show"}})
        End Function

        ''' <summary>The lines of work order wo (its number clicked in the header grid).</summary>
        Public Function Details(wo As Integer) As String
            ' The list is fetched anew on every call, so each detail page comes from a fresh view
            ' state.
            Dim list = Browse()
            ' Picks the lnkWODWoNo anchor whose text is exactly the order's serial; First throws
            ' if the order is not on the list's first page.
            Dim link = Regex.Matches(list, "<a[^>]*lnkWODWoNo[^>]*>[^<]*</a>").Cast(Of Match)().First(Function(m) m.Value.Contains(">" & SrNo(wo) & "<")).Value
            ' The href is HTML-decoded before the __doPostBack target inside it is read, and that
            ' target is raised with no other fields.
            Return Post(list, New Dictionary(Of String, String), Regex.Match(WebUtility.HtmlDecode(link), "__doPostBack\('([^']*)'").Groups(1).Value)
        End Function

        Public Function SrNo(wo As Integer) As String
            Return CStr(Scalar("SELECT WO_SrNo FROM HighriseContracting..WO_Header WHERE WO_No = @W", "@W", wo))
        End Function

        Public Function Status(line As Integer) As Integer
            Return CInt(Scalar("SELECT WODetail_Status FROM HighriseContracting..WO_Detail WHERE WODetail_Id = @D", "@D", line))
        End Function

        ''' <summary>The detail page's lines selected (by WODetail_Id) and the status changed.</summary>
        Public Function ChangeStatus(details As String, lines As Integer(), newStatus As Integer, remark As String) As String
            ' The new status, its remark and the Update Status button go in as fields; each line
            ' then adds its own checkbox, ticked.
            Dim f As New Dictionary(Of String, String) From {{C & "ddlChangeStatus", CStr(newStatus)}, {C & "txtStatusChangeRemark", remark}, {C & "btnUpdateStatus", "Update Status"}}
            For Each line In lines
                f(CheckBoxOf(details, line)) = "on"
            Next
            Return Post(details, f)
        End Function

        ''' <summary>The string a WebMethod of the page answers with (args: its JSON object).</summary>
        Public Function Method(name As String, Optional args As String = "{}") As String
            ' Web methods wrap their answer as the string "d". The pattern takes everything
            ' between its quotes up to the final closing brace, across lines, and Regex.Unescape
            ' turns the escaped quotes back so callers can match plain JSON. An answer of any
            ' other shape gives "".
            Dim answer = Site.PostJson(Page & "/" & name, args)
            Return Regex.Unescape(Regex.Match(answer, """d"":""(.*)""}\s*$", RegexOptions.Singleline).Groups(1).Value)
        End Function
    End Class

    ''' <summary>The name of the cbSelect of a line on the detail page of its work order (rows in line order).</summary>
    Private Shared Function CheckBoxOf(details As String, line As Integer) As String
        ' Collects the row prefix of every cbSelect on the detail page, in page order.
        Dim rows = Regex.Matches(details, "name=""([^""]*gvWoDetailBrowse\$ctl\d+\$)cbSelect""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
        ' The line's position is the count of lines on the same order with a smaller id. For
        ' example, LineA2 has one such line (LineA1), so it takes the second checkbox. This holds
        ' while the grid lists lines in id order.
        Dim index = CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..WO_Detail d JOIN HighriseContracting..WO_Detail x ON x.WO_No = d.WO_No AND x.WODetail_Id < d.WODetail_Id WHERE d.WODetail_Id = @D", "@D", line))
        Return rows(index) & "cbSelect"
    End Function

    <Fact>
    Public Sub Browse_ListsTheProjectsWorkOrdersWithTheirCountAndSummary()
        Dim o As New Org()
        Dim page = o.Browse()
        Assert.Contains(">" & o.SrNo(o.WoA) & "<", page)
        Assert.Contains(">" & o.SrNo(o.WoB) & "<", page)
        ' The heading's count is the project's two orders.
        Assert.Matches("lblWOSummaryHeading""[^>]*>2<", page)
        ' the summary row of WO A: labour 10 x 100 + 20 x 50, staged for the report
        Assert.Contains(">2000<", page)
        ' The same summary is staged per user GUID in Rpt_WOSummary.
        Assert.Equal(2000.0, CDbl(Scalar("SELECT LabourAmt FROM HighriseContracting..Rpt_WOSummary WHERE WO_NO = @W AND GUID = @G", "@W", o.WoA, "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub Summary_ShowsTheBillsAndApprovedVouchersOfTheWorkOrder()
        Dim o As New Org()
        ' Two bills (600 with 50 of material, and 400) and five vouchers by type; the last, type 3
        ' for 999, is not approved and must stay out of the totals.
        Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, WO_No, Proj_No, Cont_No, Tot_Amt, Mat_Amt) VALUES (1, @W, @P, @C, 600, 50), (2, @W, @P, @C, 400, 0);" &
               "INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, WO_No, Proj_no, Cont_No, Amount, Is_Approved) VALUES (1, @W, @P, @C, 70, 1), (2, @W, @P, @C, 30, 1), (3, @W, @P, @C, 500, 1), (4, @W, @P, @C, -200, 1), (3, @W, @P, @C, 999, 0)",
               "@W", o.WoA, "@P", o.ProjNo, "@C", o.ContNo)
        Dim page = o.Browse()
        ' 1050 equals the two bills' 1000 plus the 50 of material.
        Assert.Contains(">1050<", page)
        Dim staged = Function(column As String) CDbl(Scalar("SELECT " & column & " FROM HighriseContracting..Rpt_WOSummary WHERE WO_NO = @W AND GUID = @G", "@W", o.WoA, "@G", o.User.GUID))
        ' Worked figures: bills 600 + 400 = 1000 and material 50. Type 1 gives 70, type 2 gives
        ' 30, and type 3 gives 500 without the unapproved 999. The type-4 amount of -200 is staged
        ' as 200.
        Assert.Equal(1000.0, staged("Labour_Bill"))
        Assert.Equal(50.0, staged("Material_Bill"))
        Assert.Equal(70.0, staged("Total_DN"))
        Assert.Equal(30.0, staged("Total_CN"))
        Assert.Equal(500.0, staged("Total_Advance"))
        Assert.Equal(200.0, staged("Total_Advance_Rec"))
        Assert.Equal(70.0, staged("Advance_Balance"))
        ' WO B has no vouchers, so its staged advance is 0; one order's totals do not spill into
        ' another's.
        Assert.Equal(0.0, CDbl(Scalar("SELECT Total_Advance FROM HighriseContracting..Rpt_WOSummary WHERE WO_NO = @W AND GUID = @G", "@W", o.WoB, "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub Details_ShowTheLinesOfTheClickedWorkOrder()
        Dim o As New Org()
        Dim page = o.Details(o.WoA)
        Assert.Contains(">Helper<", page)
        Assert.Contains(">Footings<", page)
        ' Columns is WO B's task, so its absence shows that only WO A's lines are listed.
        Assert.DoesNotContain(">Columns<", page)
    End Sub

    <Fact>
    Public Sub Approve_SetsTheLinesApprovedAndWritesTheWorkOrderPdf()
        Dim o As New Org()
        ' Approves both lines of WO A with status 0; WO B's line must stay at 2.
        Dim page = o.ChangeStatus(o.Details(o.WoA), {o.LineA1, o.LineA2}, 0, "ok")
        Assert.Contains("Status updation process have completed.", page)
        Assert.Equal(0, o.Status(o.LineA1))
        Assert.Equal(0, o.Status(o.LineA2))
        Assert.Equal(2, o.Status(o.LineB1))
        ' The approval records a work-flow transaction for the order, whose Filename1 is a file on
        ' disk; its text carries the order's labour total of 2000.
        Dim file = CStr(Scalar("SELECT Filename1 FROM H2kAdmin..WorkFlow_Transaction WHERE Ref_Id = @W", "@W", o.WoA))
        Assert.True(IO.File.Exists(file))
        Assert.Contains("TOTWOLABAMT = 2000", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub ChangeStatus_WithoutTheRight_LeavesTheLineAndSaysSo()
        ' Only right 128 is granted, so the change is refused and the line stays at 2.
        Dim o As New Org({128})
        Dim page = o.ChangeStatus(o.Details(o.WoA), {o.LineA1}, 0, "")
        Assert.Contains("You do not have rights to change WO status.", page)
        Assert.Equal(2, o.Status(o.LineA1))
    End Sub

    <Fact>
    Public Sub CompleteAnUnapprovedLine_IsRefused_CancelIsDone()
        Dim o As New Org()
        Dim details = o.Details(o.WoA)
        ' Completing (3) a line still at 2 is refused.
        Dim page = o.ChangeStatus(details, {o.LineA1}, 3, "done")
        Assert.Contains("Only an approved line can be completed or foreclosed.", page)
        Assert.Equal(2, o.Status(o.LineA1))
        ' A fresh detail page is fetched before the second change; cancelling (1) an unapproved
        ' line is allowed, and the remark is stored on the line.
        o.ChangeStatus(o.Details(o.WoA), {o.LineA2}, 1, "not needed")
        Assert.Equal(1, o.Status(o.LineA2))
        Assert.Equal("not needed", CStr(Scalar("SELECT Status_Remark FROM HighriseContracting..WO_Detail WHERE WODetail_Id = @D", "@D", o.LineA2)))
    End Sub

    <Fact>
    Public Sub WbsFilter_ListsTheWorkOrdersOfTheTask()
        Dim o As New Org()
        ' Task 2 carries only WO B's line, so only WO B is listed.
        Dim page = o.Browse(o.Task2)
        Assert.Contains(">" & o.SrNo(o.WoB) & "<", page)
        Assert.DoesNotContain(">" & o.SrNo(o.WoA) & "<", page)
    End Sub

    <Fact>
    Public Sub Lookups_AnswerTheStatusesTypesAndRevisions()
        Dim o As New Org()
        ' Most lookups take no arguments; the revision lookup answers revision 0 for an order
        ' never revised.
        Assert.Contains("""Status_id"":4,""Status"":""Foreclose""", o.Method("GETWOStatus"))
        Assert.Contains("""WOType_Name"":""Labour""", o.Method("GETWOType"))
        Assert.Contains("""Data"":[{""Revision"":0}]", o.Method("GetWORevisionNumber", "{""ProjNo"":" & o.ProjNo & ",""WONO"":" & o.WoA & "}"))
    End Sub

    <Fact>
    Public Sub SaveOtherDetails_ChangesTheWorkOrdersTitleAndDates_AndRefusesABadDate()
        Dim o As New Org()
        Dim list = o.Browse()
        Dim row = Regex.Match(list, "name=""([^""]*gvWOHeaderBrowse\$ctl\d+\$)txtWOTitle""[^>]*value=""Masonry""").Groups(1).Value
        ' Takes row prefixes from the names of the grid's "lnl" controls, picking the first for WO
        ' B and the second otherwise, so it relies on WO B's row being listed before WO A's.
        Dim rowOf = Function(wo As Integer) Regex.Matches(list, "name=""([^""]*gvWOHeaderBrowse\$ctl\d+\$)lnl").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()(If(wo = o.WoB, 0, 1))
        Dim p = rowOf(o.WoA)
        ' Dates are posted day-first, and the save link's name and caption are posted as a field.
        Dim form = New Dictionary(Of String, String) From {{p & "txtWODate", "01/12/2026"}, {p & "txtValidTillDate", "31/12/2027"}, {p & "txtCommencementDate", "05/12/2026"},
            {p & "txtCompletionDate", "30/06/2027"}, {p & "txtWOTitle", "Masonry works"}, {p & "txtWORemark", "revised"}, {p & "lnlBtnSaveOtherDetailRemark", "Save"}}
        Dim saved = o.Post(list, form)
        ' "succeessfully" is spelled as the page writes it.
        Assert.Contains("Record modified succeessfully", saved)
        Assert.Equal("Masonry works", CStr(Scalar("SELECT WO_Title FROM HighriseContracting..WO_Header WHERE WO_No = @W", "@W", o.WoA)))
        ' The valid-till date is stored as posted and read back as yyyy-MM-dd.
        Assert.Equal("2027-12-31", CDate(Scalar("SELECT ValidTill_Date FROM HighriseContracting..WO_Header WHERE WO_No = @W", "@W", o.WoA)).ToString("yyyy-MM-dd"))

        ' Month 31 cannot be parsed; with it, the new title must not be saved either, so the save
        ' is all or nothing.
        form(p & "txtValidTillDate") = "31/31/2027"
        form(p & "txtWOTitle") = "Other"
        Assert.DoesNotContain("Record modified succeessfully", o.Post(list, form))
        Assert.Equal("Masonry works", CStr(Scalar("SELECT WO_Title FROM HighriseContracting..WO_Header WHERE WO_No = @W", "@W", o.WoA)))
    End Sub

    <Fact>
    Public Sub Remarks_AreListedAndDeleted()
        Dim o As New Org()
        ' A remark heading has Parent_Id 0, and a remark line points at its heading; type 4 is
        ' used for these work-order remarks throughout.
        Dim heading = CInt(Scalar("INSERT INTO HighriseContracting..Remark_Master (GUID, Type, Parent_Id, Header_Name) VALUES (@G, 4, 0, 'Quality'); SELECT MAX(Header_ID) FROM HighriseContracting..Remark_Master WHERE GUID = @G", "@G", o.User.GUID))
        Dim line = CInt(Scalar("INSERT INTO HighriseContracting..Remark_Master (GUID, Type, Parent_Id, Header_Name) VALUES (@G, 4, @H, 'Finish'); SELECT MAX(Header_ID) FROM HighriseContracting..Remark_Master WHERE GUID = @G", "@G", o.User.GUID, "@H", heading))
        ' The master list includes the child line by name.
        Assert.Contains("""Header_Name"":""Finish""", o.Method("GetRemarkMaster"))

        ' A remark detail under the line, tied to WO A by Ref_ID.
        Scalar("INSERT INTO HighriseContracting..Remark_Detail (Header_ID, Description, Remark_Date, Type, Ref_ID, GUID) VALUES (@H, 'Smooth plaster', NOW(), 4, @W, @G)", "@H", line, "@W", o.WoA, "@G", o.User.GUID)
        Assert.Contains("""Description"":""Smooth plaster""", o.Method("GetRemarkdetails", "{""WO_No"":" & o.WoA & "}"))
        Assert.DoesNotContain("Smooth plaster", o.Method("GetRemarkdetails", "{""WO_No"":" & o.WoB & "}"))

        ' The detail id is read back so the delete method can be called with it.
        Dim detail = CInt(Scalar("SELECT Detail_ID FROM HighriseContracting..Remark_Detail WHERE Ref_ID = @W AND Type = 4", "@W", o.WoA))
        ' The argument object is wrapped as objRemDet, the name of the method's parameter.
        Assert.Contains("""Result"":""Success""", o.Method("RemarkDetail_Delete", "{""objRemDet"":{""Detail_ID"":" & detail & "}}"))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Remark_Detail WHERE Ref_ID = @W AND Type = 4", "@W", o.WoA)))
    End Sub

    <Fact>
    Public Sub SaveRemark_StoresTheLinesWrittenUnderTheClickedWorkOrder()
        Dim o As New Org()
        Dim heading = CInt(Scalar("INSERT INTO HighriseContracting..Remark_Master (GUID, Type, Parent_Id, Header_Name) VALUES (@G, 4, 0, 'Quality'); SELECT MAX(Header_ID) FROM HighriseContracting..Remark_Master WHERE GUID = @G", "@G", o.User.GUID))
        Scalar("INSERT INTO HighriseContracting..Remark_Master (GUID, Type, Parent_Id, Header_Name) VALUES (@G, 4, @H, 'Finish')", "@G", o.User.GUID, "@H", heading)
        Dim details = o.Details(o.WoA)
        ' The detail page shows remark lines under their heading as labels.
        Assert.Contains(">Finish</span>", details)
        ' The text box of the ctl03 row of gvRemark, the row the test writes into; its name stays
        ' the same on the page the save returns.
        Dim box = Regex.Match(details, "name=""([^""]*gvRemark\$ctl03\$txtRemark)""").Groups(1).Value
        Dim saved = o.Post(details, New Dictionary(Of String, String) From {{box, "Smooth plaster"}, {C & "btnSaveRemark", "Save Remark"}})
        ' The success message comes back inside a client-side script as text:'...'.
        Assert.Contains("text:'Record Saved Successfully'", saved)
        Assert.Equal("Smooth plaster", CStr(Scalar("SELECT Description FROM HighriseContracting..Remark_Detail WHERE Ref_ID = @W AND Type = 4", "@W", o.WoA)))
        ' saved again from the page it shows: the line is updated, not added twice
        o.Post(saved, New Dictionary(Of String, String) From {{box, "Rough plaster"}, {C & "btnSaveRemark", "Save Remark"}})
        ' GROUP_CONCAT over all of the order's type-4 details returns only the new text, so the
        ' second save updated the existing row.
        Assert.Equal("Rough plaster", CStr(Scalar("SELECT GROUP_CONCAT(Description) FROM HighriseContracting..Remark_Detail WHERE Ref_ID = @W AND Type = 4", "@W", o.WoA)))
    End Sub

    <Fact>
    Public Sub AddRemark_StoresItUnderTheWorkOrderWithTodaysDate()
        Dim o As New Org()
        Dim line = CInt(Scalar("INSERT INTO HighriseContracting..Remark_Master (GUID, Type, Parent_Id, Header_Name) VALUES (@G, 4, 0, 'Safety'); SELECT MAX(Header_ID) FROM HighriseContracting..Remark_Master WHERE GUID = @G", "@G", o.User.GUID))
        ' Detail_ID 0 asks for a new row; the answer echoes the order id as a string.
        Dim answer = o.Method("RemarkDetail_InsertUpdate", "{""objRemDet"":{""Header_ID"":" & line & ",""Detail_ID"":0,""Description"":""Helmets on site"",""Ref_ID"":" & o.WoA & "}}")
        Assert.Equal("{""Result"":""Success"",""Ref_ID"":""" & o.WoA & """}", answer)
        Assert.Contains("""Description"":""Helmets on site""", o.Method("GetRemarkdetails", "{""WO_No"":" & o.WoA & "}"))
        ' Remark_Date is set by the server to today, with no time part.
        Assert.Equal(Date.Today, CDate(Scalar("SELECT Remark_Date FROM HighriseContracting..Remark_Detail WHERE Ref_ID = @W AND Type = 4 AND Header_ID = @H", "@W", o.WoA, "@H", line)))
        Assert.DoesNotContain("Helmets on site", o.Method("GetRemarkdetails", "{""WO_No"":" & o.WoB & "}"))
    End Sub

    <Fact>
    Public Sub Attachments_AreListedDownloadedAndDeleted()
        Dim o As New Org()
        ' The file name carries the user's GUID so it is unique, and it goes straight into DocDir,
        ' the folder the document path row names.
        Dim name = "spec" & o.User.GUID & ".txt"
        IO.File.WriteAllText(o.DocDir & name, "specification")
        ' The document row stores only the file name as Location, with type 2, tied to WO A.
        Dim docId = CInt(Scalar("INSERT INTO TeldarexAdmin..Documents (GUID, DocType_Id, Ref_Id, Location, Remark) VALUES (@G, 2, @W, @N, 'spec'); SELECT MAX(Doc_Id) FROM TeldarexAdmin..Documents WHERE GUID = @G", "@G", o.User.GUID, "@W", o.WoA, "@N", name))

        Assert.Contains(name, o.Method("FillGrid", "{""DoctypeId"":""2"",""DocRefId"":" & o.WoA & "}"))
        Assert.DoesNotContain(name, o.Method("FillGrid", "{""DoctypeId"":""2"",""DocRefId"":" & o.WoB & "}"))
        ' Called with no uploaded files, the method answers an empty JSON array.
        Assert.Equal("[]", o.Method("UploadDocument", "{""DoctypeId"":""2""}"))

        ' The method makes the file available under Temp/ and returns that relative path, which
        ' the next line fetches.
        Assert.Equal("Temp/" & name, o.Method("DownloadDocument", "{""FileName"":""" & name & """,""DocTYpeId"":2}"))
        Assert.Equal("specification", o.Site.GetPage("Temp/" & name))
        ' A name that climbs out of the folder with ../ gets an empty answer.
        Assert.Equal("", o.Method("DownloadDocument", "{""FileName"":""../" & name & """,""DocTYpeId"":2}"))

        ' "1" is the method's success answer, and the document row must then be gone.
        Assert.Equal("1", o.Method("DeleteDocument", "{""FileName"":""" & name & """,""DocTYpeId"":2,""DocId"":" & docId & "}"))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM TeldarexAdmin..Documents WHERE Doc_Id = @D", "@D", docId)))
    End Sub

    <Fact>
    Public Sub ExcelSummary_WritesTheWorkbookOfTheFilteredLines_OrSaysNoRecord()
        Dim o As New Org()
        ' Builds the method's argument: every filter is a string, the dates span every order
        ' written by the test, and Status is -999 as the test passes it.
        Dim args = Function(proj As Integer, wise As String) "{""PrintSelectedItemWise"":""" & wise & """,""ProjId"":""" & proj & """,""TreeID"":"""",""ContNo"":""0"",""LabourNo"":""0"",""WONo"":""0"",""RevisionID"":""0"",""dtFromDate"":""2000-01-01"",""dtToDate"":""2099-12-31"",""Status"":""-999""}"
        ' Each of the four groupings must succeed and name an .xlsx under Temp/, which the site
        ' then serves with status 200.
        For Each wise In {"1", "2", "3", "4"}
            Dim answer = o.Method("ExcelSummary", args(o.ProjNo, wise))
            Assert.Contains("""IsSuccess"":true", answer)
            Dim file = Regex.Match(answer, """FileNmae"":""(Temp/[^""]+\.xlsx)""").Groups(1).Value
            o.Site.GetPage(file)
            Assert.Equal(200, o.Site.LastStatus)
        Next
        ' Project -1 has no lines, so the answer carries the "No Record" message.
        Assert.Contains("""ClientMessage"":""No Record""", o.Method("ExcelSummary", args(-1, "1")))
    End Sub

    <Fact>
    Public Sub Viewer_WOBrowse_ShowsTheProjectsReportWithTheBrowseSelection()
        Dim o As New Org()
        ' The viewer prints the report file name and the selection it built; the page is HTML, so
        ' >= comes out as &gt; and quotes as &#39;.
        Dim page = o.Site.GetPage("ViewWOBudgetReport.aspx?FileName=WOBrowse&PrintSelectedItemWise=3&ProjId=" & o.ProjNo & "&ContNo=" & o.ContNo & "&Status=3&dtFromDate=01/01/2000&dtToDate=31/12/2099")
        Assert.Contains("Report: cont_wo.rpt", page)
        ' Day-first dates in the query come out as date(year,month,day).
        Assert.Contains("Selection: {Project.Projno}=" & o.ProjNo & " and {WO_Detail.WODetail_Date} &gt;= date(2000,01,01)", page)
        Assert.Contains("{WO_Detail.WOdetail_Status}=3 AND {Contractor.Contno}=" & o.ContNo, page)
        Assert.Contains("FromDate = &#39;01/01/2000&#39;", page)
    End Sub

    <Fact>
    Public Sub Viewer_WOBrowse_OfAWorkOrder_StagesItsBudgetRowsAndShowsItsTotals()
        Dim o As New Org()
        ' Given WONo, the viewer uses the single-order report and stages the order's budget rows,
        ' whose amount is WO A's 2000.
        Dim page = o.Site.GetPage("ViewWOBudgetReport.aspx?FileName=WOBrowse&WONo=" & o.WoA & "&ProjId=" & o.ProjNo & "&dtFromDate=01/01/2000&dtToDate=31/12/2099")
        Assert.Contains("Report: work order.rpt", page)
        Assert.Contains("TOTWOLABAMT = 2000", page)
        Assert.Contains("{WO_Header.WO_no}=" & o.WoA, page)
        Assert.Equal(2000.0, CDbl(Scalar("SELECT WO_Amount FROM HighriseContracting..Rpt_WOBudget WHERE WO_No = @W", "@W", o.WoA)))
    End Sub

    <Fact>
    Public Sub Browse_PagesTheWorkOrders()
        Dim o As New Org()
        For i = 1 To 10
            ' Ten more orders, each with one line (labour 0, qty 1 at 10), make 12 for the
            ' heading.
            o.NewLine(o.NewWo("P" & i & "-" & o.User.GUID), o.Task1, 0, 1, 10)
        Next
        Dim page = o.Browse()
        Assert.Matches("lblWOSummaryHeading""[^>]*>12<", page)
        Assert.Contains(">P10-" & o.User.GUID & "<", page)
        ' The first page holds the newest orders, so WO A, one of the two oldest, is not on it.
        Assert.DoesNotContain(">" & o.SrNo(o.WoA) & "<", page)
        ' Raises the pager's lnkNext link with no other fields.
        Dim nextPage = o.Post(page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "lnkNext"))
        Assert.Contains(">" & o.SrNo(o.WoA) & "<", nextPage)
        Assert.Contains(">" & o.SrNo(o.WoB) & "<", nextPage)
        Assert.DoesNotContain(">P10-" & o.User.GUID & "<", nextPage)
    End Sub

    <Fact>
    Public Sub Cancel_UnderBudgetLock_RecoversTheLinesBudget()
        Dim o As New Org()
        ' Budget_Config with Use_BudgetLock 4 and a released budget on task 1 put WO A's line
        ' under the budget lock; the header id is read back to find its consumption rows.
        Dim wb = CInt(Scalar("INSERT INTO SyroTec..Budget_Config (ProjNo, Use_BudgetLock) VALUES (@P, 4);" &
                             "INSERT INTO SyroTec..Budget_Header (ProjNo, TaskNo, Released_Budget, ValidTill_Date) VALUES (@P, @T, 100000, '2099-12-31');" &
                             "SELECT MAX(WB_Id) FROM SyroTec..Budget_Header WHERE TaskNo = @T", "@P", o.ProjNo, "@T", o.Task1))
        ' The line is approved first and then cancelled.
        o.ChangeStatus(o.Details(o.WoA), {o.LineA1}, 0, "")
        o.ChangeStatus(o.Details(o.WoA), {o.LineA1}, 1, "dropped")
        Assert.Equal(1, o.Status(o.LineA1))
        ' The recovered amount is the line's 10 × 100 = 1000, compared without its sign.
        Assert.Equal(1000D, Math.Abs(CDec(Scalar("SELECT Amount FROM SyroTec..Budget_Consume WHERE WB_Id = @W AND Ref_Id = @D", "@W", wb, "@D", o.LineA1))))
        Assert.StartsWith("Budget Recovered (Cancellation)", CStr(Scalar("SELECT Remark FROM SyroTec..Budget_Consume WHERE WB_Id = @W AND Ref_Id = @D", "@W", wb, "@D", o.LineA1)))
    End Sub

    <Fact>
    Public Sub Viewer_EnquiryFloat_ShowsTheEnquiryReportOfTheContractor()
        Dim o As New Org()
        ' The contractor ids go into an in[...] list in the selection.
        Dim page = o.Site.GetPage("ViewWOBudgetReport.aspx?FileName=EnquiryFloat&EnquiryId=5&ContractorIds=" & o.ContNo)
        Assert.Contains("Report: Enquiry.rpt", page)
        Assert.Contains("Selection: {Enquiry_Detail_Web.Enquiry_Id}=5 and {Enquiry_Float_Web.Contractor_Id} in[" & o.ContNo & "]", page)
    End Sub

    <Fact>
    Public Sub MaterialDetails_ListTheMaterialsOfTheOrderOrLine_AndTheirTermsByFilter()
        Dim o As New Org()
        Dim libNo = CInt(Scalar("SELECT Lib_No FROM SyroTec..Project WHERE Projno = @P", "@P", o.ProjNo))
        Dim material = Function(name As String, line As Integer, supply As Integer) Scalar("INSERT INTO SyroTec..Material (Lib_No, Material_Name) VALUES (@L, @N);" &
            "INSERT INTO HighriseContracting..WO_Material (WO_No, WODetail_Id, Mat_No, Supply_Type, Qty, Rate) VALUES (@W, @D, LAST_INSERT_ID(), @S, 5, 300)", "@L", libNo, "@N", name, "@W", o.WoA, "@D", line, "@S", supply)
        material("Cement", 0, 1)
        material("Steel", 0, 2)
        material("Sand", o.LineA1, 1)
        Dim details = o.Details(o.WoA)
        ' The line's row prefix, taken from its checkbox name.
        Dim row = CheckBoxOf(details, o.LineA1).Replace("cbSelect", "")

        ' Ticking cbMatForWO posts back at once, with the box as target, and fills the row's
        ' material list with the order-level materials only.
        Dim listed = o.Post(details, New Dictionary(Of String, String) From {{row & "cbMatForWO", "on"}}, row & "cbMatForWO")
        Dim options = Regex.Match(listed, "name=""" & Regex.Escape(row) & "ddlMaterial""[\s\S]*?</select>").Value
        Assert.Contains(">Cement<", options)
        Assert.Contains(">Steel<", options)
        Assert.DoesNotContain(">Sand<", options)

        ' With supply type 2 chosen, the details button lists only Steel, the one order material
        ' of that type.
        Dim terms = o.Post(listed, New Dictionary(Of String, String) From {{row & "cbMatForWO", "on"}, {row & "ddlSupplyType", "2"}}, row & "imgbtnGetMaterialDetails")
        Assert.Contains("<td>Steel</td>", terms)
        Assert.DoesNotContain("<td>Cement</td>", terms)
        ' the box not ticked: the line's own materials
        Dim ofLine = o.Post(details, New Dictionary(Of String, String), row & "imgbtnGetMaterialDetails")
        Assert.Contains("<td>Sand</td>", ofLine)
        Assert.DoesNotContain("<td>Steel</td>", ofLine)
    End Sub

    ''' <summary>
    ''' Query prefix of the report viewer, followed by the report's FileName.
    ''' </summary>
    Private Const Viewer As String = "ViewWOBudgetReport.aspx?FileName="

    <Fact>
    Public Sub Viewer_RABill_ShowsTheBillWithTheWorkOrdersTotalsToDate_OrSaysItIsUnknown()
        Dim o As New Org()
        ' Date is quoted as a column name because it is a keyword; the new bill's id is the
        ' order's largest RA_BillNo.
        Dim bill = Function(srNo As Integer, day As String, amount As Integer, ret As Integer) CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, `Date`, WO_No, Proj_No, Cont_No, Tot_Amt, Ret_Amt) VALUES (@S, @D, @W, @P, @C, @A, @R); SELECT MAX(RA_BillNo) FROM HighriseContracting..RABills WHERE WO_No = @W",
                                                 "@S", srNo, "@D", day, "@W", o.WoA, "@P", o.ProjNo, "@C", o.ContNo, "@A", amount, "@R", ret))
        bill(1, "2026-01-10", 600, 60)
        Dim second = bill(2, "2026-02-10", 400, 40)
        ' Adds a type-5 voucher of 30, and a completion on LineA1 that is approved and billed on
        ' the second bill.
        Scalar("INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, CVoucher_Date, WO_No, Proj_no, Cont_No, Amount, Is_Approved) VALUES (5, '2026-01-20', @W, @P, @C, 30, 1);" &
               "INSERT INTO HighriseContracting..Work_Completion (WODetail_Id, Qty_Completed, RABill_Id, Status) VALUES (@D, 4, @B, 1)", "@W", o.WoA, "@P", o.ProjNo, "@C", o.ContNo, "@D", o.LineA1, "@B", second)

        Dim page = o.Site.GetPage(Viewer & "RABill&RaBillsNo=" & second & "&WONo=" & o.WoA)
        Assert.Contains("Report: RABillNew.rpt", page)
        ' 2000 is WO A's amount. The totals to date match the two bills: 600 + 400 = 1000, and
        ' their retention 60 + 40 = 100 less the 30 voucher gives 70.
        Assert.Contains("WorkOrderAmount = 2000", page)
        Assert.Contains("TotWORAbillret = 70", page)
        Assert.Contains("TotWORAbillAmt = 1000", page)
        Assert.Contains("Selection: {WO_Header.WO_No}=" & o.WoA & " and {RA_bills.RA_BillNo}=" & second, page)
        ' The report rows are staged per bill, with the labour of the completion's line.
        Assert.Equal("Mason", CStr(Scalar("SELECT Labour_Name FROM HighriseContracting..RABill_Rpt WHERE RABill_Id = @B", "@B", second)))

        ' Without a bill number, the viewer lists the order's bills; Status=1 and the day-first
        ' window become the clauses checked below.
        Dim list = o.Site.GetPage(Viewer & "RABill&WONo=" & o.WoA & "&Status=1&dtFromDate=01/01/2026&dtToDate=31/12/2026")
        Assert.Contains("Report: WO_Rabills.rpt", list)
        Assert.Contains("{WO_Header.WO_no}=" & o.WoA & " and {RA_bills.Is_Approved}=1 and {RA_bills.Status}=0 and {RA_bills.Date} in date(2026,1,1) to date(2026,12,31)", list)

        ' An unknown bill id yields the error text instead of a report.
        Assert.Contains("Error in RA Bill", o.Site.GetPage(Viewer & "RABill&RaBillsNo=" & (second + 100000) & "&WONo=" & o.WoA))
    End Sub

    <Fact>
    Public Sub Viewer_RABillMaterial_ShowsTheBillsOrTheWorkOrdersMaterial()
        Dim o As New Org()
        Dim page = o.Site.GetPage(Viewer & "RABillMaterial&RaBillsNo=7")
        Assert.Contains("Report: RABillMat_Detail.rpt", page)
        ' &lt;&gt; is the HTML form of <>; a bill number picks the detail report, and an order
        ' number the summary.
        Assert.Contains("Selection: {RA_bills.RA_BillNo} =7 and {RA_bills.Status} &lt;&gt; 1", page)
        page = o.Site.GetPage(Viewer & "RABillMaterial&WONo=" & o.WoA)
        Assert.Contains("Report: RABillMat_summary.rpt", page)
        Assert.Contains("Selection: {WO_Header.WO_No} = " & o.WoA & " and {RA_bills.Status} &lt;&gt; 1", page)
    End Sub

    <Fact>
    Public Sub Viewer_Advance_ShowsTheAdvanceWithTheOrdersAndProjectsBalances_AndANote()
        Dim o As New Org()
        Dim voucher = Function(type As Integer, wo As Integer, amount As Integer) CInt(Scalar("INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, CVoucher_Date, WO_No, Proj_no, Cont_No, Amount, Is_Approved) VALUES (@T, NOW(), @W, @P, @C, @A, 1); SELECT MAX(CVoucher_Id) FROM HighriseContracting..Cont_Voucher WHERE Proj_no = @P",
                                                       "@T", type, "@W", wo, "@P", o.ProjNo, "@C", o.ContNo, "@A", amount))
        ' An approved advance (type 3) of 500 and a recovery (type 4) of -200 on WO A, and one
        ' bill of 600 with 50 of material.
        Dim advance = voucher(3, o.WoA, 500)
        voucher(4, o.WoA, -200)
        Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, WO_No, Proj_No, Cont_No, Tot_Amt, Mat_Amt) VALUES (1, @W, @P, @C, 600, 50)", "@W", o.WoA, "@P", o.ProjNo, "@C", o.ContNo)

        Dim page = o.Site.GetPage(Viewer & "Advance&cvoucher_Id=" & advance & "&CVoucher_Type=3")
        Assert.Contains("Report: Advance.rpt", page)
        ' Worked figures: the order total is 2000 and the project total 2000 + 500 = 2500. Less
        ' the bill's 650, the balances are 1350 and 1850. Advances are 500 for both order and
        ' project, and less the 200 recovered they leave 300.
        For Each f In {"wotot = 2000", "ptot = 2500", "wobal = 1350", "pbal = 1850", "wototadv = 500", "ptotadv = 500", "wobaladv = 300", "pbaladv = 300"}
            Assert.Contains(f, page)
        Next
        Assert.Contains("Selection: {Cont_Voucher.CVoucher_Type}=3 and {Cont_Voucher.CVoucher_Id}=" & advance, page)

        ' A type-1 voucher picks the debit note report instead.
        Dim note = voucher(1, o.WoA, 70)
        page = o.Site.GetPage(Viewer & "Advance&cvoucher_Id=" & note & "&CVoucher_Type=1")
        Assert.Contains("Report: Debit Note.rpt", page)
        Assert.Contains("Selection: {Cont_Voucher.CVoucher_Type}=1 and {Cont_Voucher.CVoucher_Id}=" & note, page)

        ' an advance on no work order shows no report
        Assert.DoesNotContain("Report:", o.Site.GetPage(Viewer & "Advance&cvoucher_Id=" & voucher(3, 0, 10) & "&CVoucher_Type=3"))
    End Sub

    <Fact>
    Public Sub Viewer_Advance_ShowsARetentionReleaseWithTheOrdersBillsAdvancesAndNetRetention()
        Dim o As New Org()
        Dim voucher = Function(type As Integer, amount As Integer) CInt(Scalar("INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, CVoucher_Date, WO_No, Proj_no, Cont_No, Amount, Is_Approved) VALUES (@T, NOW(), @W, @P, @C, @A, 1); SELECT MAX(CVoucher_Id) FROM HighriseContracting..Cont_Voucher WHERE Proj_no = @P",
                                                       "@T", type, "@W", o.WoA, "@P", o.ProjNo, "@C", o.ContNo, "@A", amount))
        voucher(3, 500)
        voucher(4, -200)
        ' The bill carries 120 of retention; the release voucher (type 5) pays 80 of it.
        Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, WO_No, Proj_No, Cont_No, Tot_Amt, Mat_Amt, Ret_Amt) VALUES (1, @W, @P, @C, 600, 50, 120)", "@W", o.WoA, "@P", o.ProjNo, "@C", o.ContNo)
        Dim release = voucher(5, 80)

        Dim page = o.Site.GetPage(Viewer & "Advance&cvoucher_Id=" & release & "&CVoucher_Type=5")
        Assert.Contains("Report: Retention Release.rpt", page)
        ' Of these, WORABILLS is the bill's 600 + 50 = 650, and WOBALRET is the retention 120 less
        ' the 80 released, 40.
        For Each f In {"wotot = 2000", "WORABILLS = 650", "WOBALRET = 40", "pbal = 300", "wobaladv = 500"}
            Assert.Contains(f, page)
        Next
        Assert.Contains("Selection: {Cont_Voucher.CVoucher_Type}=5 and {Cont_Voucher.CVoucher_Id}=" & release, page)
    End Sub

    <Fact>
    Public Sub Viewer_AdvanceDebit_ShowsTheVouchersOfTheBrowseFilter()
        Dim o As New Org()
        ' Each query value adds a clause to the selection checked below, joined with AND, and the
        ' day-first window becomes Date(...) to date(...).
        Dim page = o.Site.GetPage(Viewer & "AdvanceDebit&ContractorID=" & o.ContNo & "&ProjId=" & o.ProjNo & "&WONo=" & o.WoA & "&Pending=True&Approve=True&Status=2&dtFromDate=01/02/2026&dtToDate=28/02/2026")
        Assert.Contains("Report: Advance Browse.rpt", page)
        Assert.Contains("Selection: {Cont_Voucher.CVoucher_Date} in Date (2026,2,1) to date(2026,2,28) AND {Cont_Voucher.Cont_No}=" & o.ContNo & " AND {Cont_Voucher.Proj_No}=" & o.ProjNo &
                        " AND {Cont_Voucher.wo_No}=" & o.WoA & " AND {Cont_Voucher.RAbill_id}=0 AND {Cont_Voucher.is_Approved} = 1  AND {Cont_Voucher.Status}=0", page)
        Assert.Contains("From = &#39;01/02/2026&#39;", page)
    End Sub

    <Fact>
    Public Sub Viewer_LabourControlReport_StagesTheProjectsLabourLeadTimes()
        Dim o As New Org()
        Dim mason = CInt(Scalar("SELECT Labour_No FROM HighriseContracting..WO_Detail WHERE WODetail_Id = @D", "@D", o.LineA1))
        ' Lead_Time 7 and WO_LeadTime 3 for Mason on the project.
        Scalar("INSERT INTO HighriseContracting..Labour_Control (Labour_No, Proj_No, Lead_Time, WO_LeadTime) VALUES (@L, @P, 7, 3)", "@L", mason, "@P", o.ProjNo)
        Dim page = o.Site.GetPage(Viewer & "LabourControlReport&materialNo=" & mason & "&ProjectList=" & o.ProjNo)
        Assert.Contains("Report: Labour_Control.rpt", page)
        Assert.Contains("Selection: {Rpt_LabourControl.User_Name}=", page)
        ' The staged row reads project/labour/LeadTime/POLeadTime, so WO_LeadTime lands in
        ' LeadTime and Lead_Time in POLeadTime.
        Assert.Equal("Tower/Mason/3/7", CStr(Scalar("SELECT CONCAT(ProjNm, '/', Labour_Name, '/', LeadTime, '/', POLeadTime) FROM HighriseContracting..Rpt_LabourControl WHERE GUID = @G", "@G", o.User.GUID)))
        ' shown again: the user's earlier rows are replaced
        o.Site.GetPage(Viewer & "LabourControlReport&materialNo=" & mason & "&ProjectList=" & o.ProjNo)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Rpt_LabourControl WHERE GUID = @G", "@G", o.User.GUID)))
        ' no labour picked (the page hands an empty materialNo): every labour of the projects
        Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) SELECT Lib_No, 'Bar bender' FROM SyroTec..Labour WHERE Labour_No = @L;" &
               "INSERT INTO HighriseContracting..Labour_Control (Labour_No, Proj_No, Lead_Time, WO_LeadTime) VALUES (LAST_INSERT_ID(), @P, 2, 1)", "@L", mason, "@P", o.ProjNo)
        Assert.Contains("Report: Labour_Control.rpt", o.Site.GetPage(Viewer & "LabourControlReport&materialNo=&ProjectList=" & o.ProjNo))
        ' Two rows now, one for each labour item with control data on the project.
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Rpt_LabourControl WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub Viewer_QuotationComparison_StagesTheComparedQuotations()
        Dim o As New Org()
        Dim mason = CInt(Scalar("SELECT Labour_No FROM HighriseContracting..WO_Detail WHERE WODetail_Id = @D", "@D", o.LineA1))
        ' A second contractor to compare against.
        Dim other = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Beta Works'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", o.User.GUID))
        Dim comp = CInt(Scalar("INSERT INTO HighriseContracting..QuotComp_Header (Proj_Id, Compare_date) VALUES (@P, NOW()); SELECT MAX(QuotComp_Id) FROM HighriseContracting..QuotComp_Header WHERE Proj_Id = @P", "@P", o.ProjNo))
        ' One quotation detail and one comparison line per contractor, 10 units at 120 and 10 at
        ' 110; Quote_Id 0 ties the detail to no quotation header.
        For Each q In {Tuple.Create(o.ContNo, 120), Tuple.Create(other, 110)}
            Scalar("INSERT INTO HighriseContracting..Cont_Quotation_Detail (Quote_Id, Labour_Id, Qty, Rate) VALUES (0, @L, 10, @R);" &
                   "INSERT INTO HighriseContracting..QuotComp_Detail (QuotComp_Id, Contractor_Id, Labour_Id, Comparison_Qty, QuotDetail_Id) VALUES (@Q, @C, @L, 10, LAST_INSERT_ID())",
                   "@L", mason, "@R", q.Item2, "@Q", comp, "@C", q.Item1)
        Next
        Dim page = o.Site.GetPage(Viewer & "QuotationComparison&QuotationCompareId=" & comp)
        Assert.Contains("Report: QuotationComparision.rpt", page)
        Assert.Contains("Selection: {TempQotationComparison.QuotComp_Id}=" & comp, page)
        ' Staged amounts are quantity × rate, 10 × 120 = 1200 and 10 × 110 = 1100, listed in
        ' Row_Id order and written with three decimals.
        Assert.Equal("Alpha Builders:1200.000,Beta Works:1100.000", CStr(Scalar("SELECT GROUP_CONCAT(CONCAT(Contractor_Name, ':', Amount) ORDER BY Row_Id) FROM HighriseContracting..TempQotationComparison WHERE QuotComp_Id = @Q AND Labour_Name = 'Mason'", "@Q", comp)))
    End Sub

End Class
