Imports Xunit

' RA-bill reports, reports by category and the browse-report viewer (issue 17), through the running site.
Public Class ReportTests

    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with two projects, two contractors, a work order of the first
    ''' project and contractor, and two RA bills on it.</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        Public ReadOnly ProjNo, ContNo, WoNo, Bill1, Bill2 As Integer

        Public Sub New()
            Dim g = User.GUID
            ProjNo = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower A', 1), (@G, 'Tower B', 1); SELECT MIN(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g))
            ContNo = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'), (@G, 'Beta Works'); SELECT MIN(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            WoNo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id) VALUES (@S, @C, @P); SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@S", "WO/" & g, "@C", ContNo, "@P", ProjNo))
            Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No) VALUES (@W)", "@W", WoNo)
            Bill1 = NewBill(1)
            Bill2 = NewBill(2)
            Site = User.SignedIn()
        End Sub

        Private Function NewBill(srNo As Integer) As Integer
            Return CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, WO_No, Proj_No, Cont_No, `Date`) VALUES (@N, @W, @P, @C, '2026-11-30'); SELECT MAX(RA_BillNo) FROM HighriseContracting..RABills WHERE WO_No = @W",
                               "@N", srNo, "@W", WoNo, "@P", ProjNo, "@C", ContNo))
        End Function

        ''' <summary>The viewer opened with the encrypted parameters the print code builds.</summary>
        Public Function Viewer(query As String) As String
            Return Site.GetPage("ViewBrowseReport.aspx?" & TestUser.Encrypt(query & "&GUID=" & User.GUID))
        End Function
    End Class

    <Fact>
    Public Sub RABillReportPrintsTheBillPickedForTheProjectsWorkOrder()
        Dim o As New Org()
        Const Page As String = "RABillReport.aspx"
        Dim picks As New Dictionary(Of String, String) From {{C & "SearchPopupProject$ddlSearchDropDown", CStr(o.ProjNo)}}
        Dim text = o.Site.PostBack(Page, o.Site.GetPage(Page), picks, C & "SearchPopupProject$ddlSearchDropDown")
        picks(C & "SearchPopContractor$ddlSearchDropDown") = CStr(o.ContNo)
        text = o.Site.PostBack(Page, text, picks, C & "SearchPopContractor$ddlSearchDropDown")
        Dim search As New Dictionary(Of String, String)(picks) From {{C & "SearchPopWorkOrder$imgSearch.x", "1"}, {C & "SearchPopWorkOrder$imgSearch.y", "1"}}
        text = o.Site.PostBack(Page, text, search)
        Assert.Contains(">WO/" & o.User.GUID & "<", text)
        text = o.Site.PostBack(Page, text, picks, SiteClient.PostBackTarget(text, "DataListSearch$ctl00$btnGridName"))
        Assert.Contains("<option value=""" & o.Bill2 & """>2</option>", text)
        Assert.Contains(">Beta Works<", text)
        Dim print As New Dictionary(Of String, String)(picks) From {{C & "ddlRABillNo", CStr(o.Bill2)}, {C & "btnPrint", "Print"}}
        text = o.Site.PostBack(Page, text, print)
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=RABillPrint&RABill=" & o.Bill2 & "&SelectionFormulas=%7bWork_Completion.raBill_id%7d+%3d+" & o.Bill2 & "'", text)
    End Sub

    <Fact>
    Public Sub RABillReportWantsAProjectBeforePrinting()
        Dim o As New Org()
        Const Page As String = "RABillReport.aspx"
        Dim text = o.Site.PostBack(Page, o.Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "btnPrint", "Print"}})
        Assert.Contains(">Select Project<", text)
        Assert.DoesNotContain("window.open", text)
    End Sub

    <Fact>
    Public Sub BrowseReportViewerShowsTheRABillPrint()
        Dim o As New Org()
        Dim text = o.Viewer("FileName=RABillPrint&RABill=" & o.Bill1)
        Assert.Contains("Report: rptRABill.rpt", text)
        Assert.Contains("RABillNo = " & o.Bill1, text)
        Assert.Contains("{RA_bills.RA_BillNo} = " & o.Bill1, text)
    End Sub

End Class
