Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' RA bills (issue 16): RABillApprove.aspx, RABillBrowse.aspx and RABillGeneration.aspx through the running site.
Public Class RABillTests

    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with a project, a contractor, a work order (Mason 10 x 100 on a
    ''' stage of 100 %, Helper 20 x 50 on a stage of 50 %), an approved work completion of each line and RA bill 1 of the
    ''' work order holding both (unapproved: total 1250, retention 50).</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        Public ReadOnly ProjNo, ContNo, Wo, Bill, Wc1, Wc2 As Integer

        Public Sub New(Optional rights As Integer() = Nothing)
            Dim g = User.GUID
            Dim libNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
            Dim mason = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Mason'); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", libNo))
            Dim helper = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Helper'); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", libNo))
            ProjNo = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", libNo))
            Dim task = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, Tree_Id, tasknm) VALUES (@P, '1.1', 'Footings'); SELECT MAX(taskno) FROM SyroTec..Task WHERE ProjNO = @P", "@P", ProjNo))
            ContNo = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            Wo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id, Wo_Date, WOType_Id, WO_Title, Is_Approved, User_Name) VALUES (@S, @C, @P, NOW(), 1, 'Masonry', 1, 'tests');" &
                             "SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@S", "WO" & g, "@C", ContNo, "@P", ProjNo))
            Bill = CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, `Date`, Due_Date, Proj_No, Cont_No, WO_No, Tot_Amt, Ret_Amt, Exec_By, User_Name) VALUES (1, NOW(), NOW(), @P, @C, @W, 1250, 50, @C, 'tests');" &
                               "SELECT MAX(RA_BillNo) FROM HighriseContracting..RABills WHERE WO_No = @W", "@P", ProjNo, "@C", ContNo, "@W", Wo))
            Wc1 = NewCompletion(task, mason, 10, 100, 100, 10)
            Wc2 = NewCompletion(task, helper, 20, 50, 50, 0)
            For Each r In If(rights, {38})
                Scalar("INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@R, 14, @P, @Id, 1)", "@R", User.RoleId, "@P", ProjNo, "@Id", r)
            Next
            Site = User.SignedIn()
        End Sub

        Private Function NewCompletion(task As Integer, labour As Integer, qty As Integer, rate As Integer, percent As Integer, retention As Integer) As Integer
            Dim line = CInt(Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No, Task_No, Labour_No, Qty, Original_Qty, Rate, Retaintion, WODetail_Status) VALUES (@W, @T, @L, @Q, @Q, @R, @Ret, 0);" &
                                   "SELECT MAX(WODetail_Id) FROM HighriseContracting..WO_Detail WHERE WO_No = @W", "@W", Wo, "@T", task, "@L", labour, "@Q", qty, "@R", rate, "@Ret", retention))
            Dim ps = CInt(Scalar("INSERT INTO HighriseContracting..Payment_Schedule (WoDetail_Id, PS_Description, PS_Percent) VALUES (@D, 'Stage', @P); SELECT MAX(PS_Id) FROM HighriseContracting..Payment_Schedule WHERE WoDetail_Id = @D", "@D", line, "@P", percent))
            Return CInt(Scalar("INSERT INTO HighriseContracting..Work_Completion (WODetail_Id, PS_Id, WC_Date, Qty_Completed, RABill_Id, Exec_by, Status) VALUES (@D, @P, NOW(), @Q, @B, @C, 1);" &
                               "SELECT MAX(WC_Id) FROM HighriseContracting..Work_Completion WHERE WODetail_Id = @D", "@D", line, "@P", ps, "@Q", qty, "@B", Bill, "@C", ContNo))
        End Function

        Public Function Post(page As String, pageText As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            Return Site.PostBack(page, pageText, fields, target)
        End Function

        ''' <summary>The string a WebMethod of page answers with (args: its JSON object).</summary>
        Public Function Method(page As String, name As String, Optional args As String = "{}") As String
            Dim answer = Site.PostJson(page & "/" & name, args)
            Return Regex.Unescape(Regex.Match(answer, """d"":""(.*)""}\s*$", RegexOptions.Singleline).Groups(1).Value)
        End Function

        Public Function Approved() As Integer
            Return CInt(Scalar("SELECT Is_Approved FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", Bill))
        End Function

        ''' <summary>The approve page with the bill shown (the pickers' hidden fields set as the page's script sets them).</summary>
        Public Function ApproveShown() As String
            Return Post("RABillApprove.aspx", Site.GetPage("RABillApprove.aspx"), New Dictionary(Of String, String) From {
                        {C & "hdProjNo", CStr(ProjNo)}, {C & "hdWONO", CStr(Wo)}, {C & "hdWONORABillNo", CStr(Bill)}, {C & "imgbtnRefresh", "Show"}})
        End Function

        Public Function Approve(shown As String, others As String) As String
            Return Post("RABillApprove.aspx", shown, New Dictionary(Of String, String) From {
                        {C & "txtOthers", others}, {C & "txtRemarks", "checked"}, {C & "btnApprove", "Approve"}})
        End Function

        ''' <summary>A second RA bill of the work order (number 2, approved, total 700) with no completions.</summary>
        Public Function SecondBill() As Integer
            Return CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, `Date`, Due_Date, Proj_No, Cont_No, WO_No, Tot_Amt, Ret_Amt, Is_Approved, User_Name) VALUES (2, NOW(), NOW(), @P, @C, @W, 700, 0, 1, 'tests');" &
                               "SELECT MAX(RA_BillNo) FROM HighriseContracting..RABills WHERE WO_No = @W", "@P", ProjNo, "@C", ContNo, "@W", Wo))
        End Function

        ''' <summary>The browse page with the project's bills listed.</summary>
        Public Function Browse() As String
            Return Post("RABillBrowse.aspx", Site.GetPage("RABillBrowse.aspx"), New Dictionary(Of String, String) From {{C & "hdProjNo", CStr(ProjNo)}, {C & "imgbtnRefresh", "Show"}})
        End Function

        ''' <summary>The name prefix of the header grid row of bill (rows newest first).</summary>
        Public Shared Function RowOf(list As String, bill As Integer) As String
            Dim rows = Regex.Matches(list, "name=""([^""]*gvRABillHeaderBrowse\$ctl\d+\$)txtDate""").Cast(Of Match)().Select(Function(x) x.Groups(1).Value).ToList()
            Dim ids = Regex.Matches(list, "lblHRA_BillNo""[^>]*>(\d+)<").Cast(Of Match)().Select(Function(x) CInt(x.Groups(1).Value)).ToList()
            Return rows(ids.IndexOf(bill))
        End Function
    End Class

    <Fact>
    Public Sub Approve_List_ShowsTheBillsCompletionsAndTotals()
        Dim o As New Org()
        Dim page = o.ApproveShown()
        Assert.Contains(">Mason<", page)
        Assert.Contains(">Helper<", page)
        Assert.Contains("value=""1250.00"" name=""" & C & "txtTotalAmount""", page)
        ' net: 1250 - 50 retention
        Assert.Contains("value=""1200.00"" name=""" & C & "txtNetAmount""", page)
        Assert.Contains("UnApproved", page)
    End Sub

    <Fact>
    Public Sub Approve_ApprovesTheBillAndConsumesItsBudget()
        Dim o As New Org()
        Dim page = o.Approve(o.ApproveShown(), "25")
        Assert.Contains("Approved Successfully", page)
        Assert.Equal(1, o.Approved())
        Assert.Equal(25.0, CDbl(Scalar("SELECT Others FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
        Assert.Equal(1, CInt(Scalar("SELECT Budget_Consumed FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
    End Sub

    <Fact>
    Public Sub Approve_WithoutTheRight_LeavesTheBill()
        Dim o As New Org({37})
        Dim page = o.Approve(o.ApproveShown(), "0")
        Assert.Contains("You do not have rights to Approve RA Bill.", page)
        Assert.Equal(0, o.Approved())
    End Sub

    <Fact>
    Public Sub Approve_AnApprovedBill_IsRefused()
        Dim o As New Org()
        Scalar("UPDATE HighriseContracting..RABills SET Is_Approved = 1 WHERE RA_BillNo = @B", "@B", o.Bill)
        Dim page = o.Approve(o.ApproveShown(), "0")
        Assert.Contains("Bill Already Approved", page)
    End Sub

    <Fact>
    Public Sub Approve_GetWONO_And_GetWONOANDRABillNo_ListTheProjectsWorkOrderAndPendingBill()
        Dim o As New Org()
        Assert.Contains("WO" & o.User.GUID, o.Method("RABillApprove.aspx", "GetWONO", "{""projNo"":" & o.ProjNo & "}"))
        Dim bills = o.Method("RABillApprove.aspx", "GetWONOANDRABillNo", "{""projNo"":" & o.ProjNo & ",""WONo"":" & o.Wo & ",""Checked"":1}")
        Assert.Contains("""RA_BillNo"":" & o.Bill, bills)
        Scalar("UPDATE HighriseContracting..RABills SET Is_Approved = 1 WHERE RA_BillNo = @B", "@B", o.Bill)
        Assert.DoesNotContain("""RA_BillNo"":" & o.Bill, o.Method("RABillApprove.aspx", "GetWONOANDRABillNo", "{""projNo"":" & o.ProjNo & ",""WONo"":" & o.Wo & ",""Checked"":1}"))
    End Sub

    <Fact>
    Public Sub Browse_ListsTheProjectsBillsWithCountAndTotals()
        Dim o As New Org()
        o.SecondBill()
        Dim page = o.Browse()
        Assert.Matches("lblRABillSummaryHeading""[^>]*>2<", page)
        Assert.Matches("lblAmount""[^>]*>1950.00<", page)
        Assert.Matches("lblRetentionSum""[^>]*>50.00<", page)
        Assert.Contains(">UnApproved<", page)
        Assert.Contains(">Approved<", page)
    End Sub

    <Fact>
    Public Sub Browse_ApprovedOnly_ListsOneBill()
        Dim o As New Org()
        o.SecondBill()
        Dim page = o.Post("RABillBrowse.aspx", o.Site.GetPage("RABillBrowse.aspx"), New Dictionary(Of String, String) From {{C & "hdProjNo", CStr(o.ProjNo)}, {C & "hdStatus", "1"}, {C & "imgbtnRefresh", "Show"}})
        Assert.Matches("lblRABillSummaryHeading""[^>]*>1<", page)
        Assert.Matches("lblAmount""[^>]*>700.00<", page)
    End Sub

    <Fact>
    Public Sub Browse_Details_ShowTheClickedBillsCompletions()
        Dim o As New Org()
        o.SecondBill()
        Dim list = o.Browse()
        Dim target = SiteClient.PostBackTarget(list, o.RowOf(list, o.Bill) & "lnkRABillNo")
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String), target)
        Assert.Contains(">Mason<", page)
        Assert.Contains(">Helper<", page)
        Assert.Contains(">1000<", page)
        Assert.Contains(">500<", page)
    End Sub

    <Fact>
    Public Sub Browse_Save_UpdatesTheBillNumberAndDates()
        Dim o As New Org()
        Dim list = o.Browse()
        Dim row = o.RowOf(list, o.Bill)
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {
                          {row & "txtContBillNo", "CB-17"}, {row & "txtDate", "05/03/2026"}, {row & "txtDueDate", "20/03/2026"}, {row & "btnSave", "Save"}})
        Assert.Contains("RA bill Updated successfully!", page)
        Assert.Equal("CB-17", CStr(Scalar("SELECT ContBill_No FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
        Assert.Equal(New DateTime(2026, 3, 20), CDate(Scalar("SELECT Due_Date FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
    End Sub

    <Fact>
    Public Sub Browse_SaveAnApprovedBill_IsRefused()
        Dim o As New Org()
        Dim approved = o.SecondBill()
        Dim list = o.Browse()
        Dim row = o.RowOf(list, approved)
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{row & "txtContBillNo", "X"}, {row & "btnSave", "Save"}})
        Assert.Contains("You can update only Unapproved RA bill", page)
        Assert.True(IsDBNull(Scalar("SELECT ContBill_No FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", approved)))
    End Sub

    <Fact>
    Public Sub Browse_Delete_RemovesTheBillAndFreesItsCompletions()
        Dim o As New Org()
        Dim list = o.Browse()
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{o.RowOf(list, o.Bill) & "btnRemove", "Delete"}})
        Assert.Contains("RA bill deleted successfully!", page)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", o.Bill)))
        Assert.Equal(0, CInt(Scalar("SELECT RABill_Id FROM HighriseContracting..Work_Completion WHERE WC_Id = @W", "@W", o.Wc1)))
    End Sub

    <Fact>
    Public Sub Browse_DeleteAnApprovedBill_IsRefused()
        Dim o As New Org()
        Dim approved = o.SecondBill()
        Dim list = o.Browse()
        Dim page = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{o.RowOf(list, approved) & "btnRemove", "Delete"}})
        Assert.Contains("Issue while Budget Recovery", page)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..RABills WHERE RA_BillNo = @B", "@B", approved)))
    End Sub

    <Fact>
    Public Sub Browse_Export_WritesTheListedBillsAsTabSeparatedRows()
        Dim o As New Org()
        o.SecondBill()
        Dim list = o.Browse()
        Dim sheet = o.Post("RABillBrowse.aspx", list, New Dictionary(Of String, String) From {{C & "btnExport", "Export"}})
        Dim lines = sheet.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.StartsWith("RA_BillNo" & vbTab & "RABill_SrNo", lines(0))
        Assert.Equal(3, lines.Length)
        Assert.Contains(vbTab & "1250" & vbTab, sheet)
    End Sub

    <Fact>
    Public Sub Browse_GETRAbillNo_ListsTheWorkOrdersBills()
        Dim o As New Org()
        Dim second = o.SecondBill()
        Dim answer = o.Method("RABillBrowse.aspx", "GETRAbillNo", "{""WONO"":" & o.Wo & "}")
        Assert.Contains("""RA_BillNo"":" & o.Bill & ",""RABill_SrNo"":1", answer)
        Assert.Contains("""RA_BillNo"":" & second & ",""RABill_SrNo"":2", answer)
    End Sub

End Class
