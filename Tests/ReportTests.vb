' These xUnit tests drive the report pages of the running site over HTTP and check the returned
' HTML or JSON together with the database rows the pages write. Each test builds its own Org,
' which inserts a project, contractor, work order and bills tagged with a new user's GUID and then
' signs that user in. Page tests follow the WebForms postback sequence: fetch the page, post back
' each drop-down or search in turn, and give every postback the previous response's text and the
' picks gathered so far. Web-method tests post JSON to ReportsbyCategory.aspx and match fields in
' the answer, and viewer tests open ViewBrowseReport.aspx with an encrypted query string.
Imports System.Text.RegularExpressions
Imports Xunit

' RA-bill reports, reports by category and the browse-report viewer, through the running site.
Public Class ReportTests

    ''' <summary>
    ''' Prefix of the posted names of controls inside the page's content area; every form key below
    ''' is this prefix followed by the control's own path.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with two projects, two contractors, a work order of the first
    ''' project and contractor, and two RA bills on it.</summary>
    Private Class Org
        ''' <summary>
        ''' The user's GUID tags the inserted projects and contractors, and its Name keys the
        ''' WPC_Report rows the WPC tests look up.
        ''' </summary>
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' ProjNo and ContNo are the smaller numbers of the two projects and two contractors
        ''' inserted; WoNo and both bills hang off that pair.
        ''' </summary>
        Public ReadOnly ProjNo, ContNo, WoNo, Bill1, Bill2 As Integer

        Public Sub New()
            Dim g = User.GUID
            ' Scalar takes the SQL and then parameter name/value pairs; both projects go in under
            ' the same GUID in one statement and MIN keeps the lower number.
            ProjNo = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower A', 1), (@G, 'Tower B', 1); SELECT MIN(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g))
            ContNo = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'), (@G, 'Beta Works'); SELECT MIN(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            ' The serial "WO/" plus the GUID is unique to this org, so the search grid's row for
            ' it can be asserted by text; the project is new, so MAX over its work orders yields
            ' this one.
            WoNo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id) VALUES (@S, @C, @P); SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@S", "WO/" & g, "@C", ContNo, "@P", ProjNo))
            Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No) VALUES (@W)", "@W", WoNo)
            ' The bills get serials 1 and 2, which the pages show as option text, so the asserts
            ' can tell the bills apart by "1" and "2".
            Bill1 = NewBill(1)
            Bill2 = NewBill(2)
            ' Site is the signed-in client every page, postback and JSON request goes through.
            Site = User.SignedIn()
        End Sub

        Private Function NewBill(srNo As Integer) As Integer
            ' Returns the highest bill number on this org's work order, which is the bill just
            ' inserted because no other bill uses that work order.
            Return CInt(Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, WO_No, Proj_No, Cont_No, `Date`) VALUES (@N, @W, @P, @C, '2026-11-30'); SELECT MAX(RA_BillNo) FROM HighriseContracting..RABills WHERE WO_No = @W",
                               "@N", srNo, "@W", WoNo, "@P", ProjNo, "@C", ContNo))
        End Function

        ''' <summary>The viewer opened with the encrypted parameters the print code builds.</summary>
        Public Function Viewer(query As String) As String
            ' The GUID is appended before encryption, so the whole query string, GUID included,
            ' travels as one encrypted value.
            Return Site.GetPage("ViewBrowseReport.aspx?" & TestUser.Encrypt(query & "&GUID=" & User.GUID))
        End Function
    End Class

    <Fact>
    Public Sub RABillReportPrintsTheBillPickedForTheProjectsWorkOrder()
        Dim o As New Org()
        Const Page As String = "RABillReport.aspx"
        ' Picking a project is posted with the drop-down itself as event target, so the page runs
        ' its change handler.
        Dim picks As New Dictionary(Of String, String) From {{C & "SearchPopupProject$ddlSearchDropDown", CStr(o.ProjNo)}}
        Dim text = o.Site.PostBack(Page, o.Site.GetPage(Page), picks, C & "SearchPopupProject$ddlSearchDropDown")
        ' The contractor pick is added to the same dictionary so the project pick is posted again
        ' with it.
        picks(C & "SearchPopContractor$ddlSearchDropDown") = CStr(o.ContNo)
        text = o.Site.PostBack(Page, text, picks, C & "SearchPopContractor$ddlSearchDropDown")
        ' An image button is submitted by posting its name with .x and .y click coordinates; the
        ' copy keeps picks free of these keys for later postbacks.
        Dim search As New Dictionary(Of String, String)(picks) From {{C & "SearchPopWorkOrder$imgSearch.x", "1"}, {C & "SearchPopWorkOrder$imgSearch.y", "1"}}
        text = o.Site.PostBack(Page, text, search)
        ' The work-order search grid lists this org's serial.
        Assert.Contains(">WO/" & o.User.GUID & "<", text)
        ' PostBackTarget reads from the response the event target of the first grid row's name
        ' link; clicking it picks the work order and fills the bill list.
        text = o.Site.PostBack(Page, text, picks, SiteClient.PostBackTarget(text, "DataListSearch$ctl00$btnGridName"))
        ' The bill list offers Bill2 with its serial 2 as text.
        Assert.Contains("<option value=""" & o.Bill2 & """>2</option>", text)
        Assert.Contains(">Beta Works<", text)
        Dim print As New Dictionary(Of String, String)(picks) From {{C & "ddlRABillNo", CStr(o.Bill2)}, {C & "btnPrint", "Print"}}
        text = o.Site.PostBack(Page, text, print)
        ' Decoded, the selection formula is "{Work_Completion.raBill_id} = " followed by Bill2:
        ' %7b and %7d are braces, %3d is the equals sign and + is a space.
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=RABillPrint&RABill=" & o.Bill2 & "&SelectionFormulas=%7bWork_Completion.raBill_id%7d+%3d+" & o.Bill2 & "'", text)
    End Sub

    <Fact>
    Public Sub RABillReportWantsAProjectBeforePrinting()
        Dim o As New Org()
        Const Page As String = "RABillReport.aspx"
        ' Print is posted on the fresh page with no project picked; the page answers with its
        ' message and opens no report window.
        Dim text = o.Site.PostBack(Page, o.Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "btnPrint", "Print"}})
        Assert.Contains(">Select Project<", text)
        Assert.DoesNotContain("window.open", text)
    End Sub

    ''' <summary>wpcreport.aspx with the project picked and the work order picked through the search popup.</summary>
    Private Shared Function WpcPicked(o As Org, ByRef picks As Dictionary(Of String, String)) As String
        ' Unlike RABillReport, this page needs no contractor pick before the work-order search.
        Const Page As String = "wpcreport.aspx"
        ' picks is ByRef so the caller can copy it and add the bill and button keys for its own
        ' postback.
        picks = New Dictionary(Of String, String) From {{C & "SearchPopupProject$ddlSearchDropDown", CStr(o.ProjNo)}}
        Dim text = o.Site.PostBack(Page, o.Site.GetPage(Page), picks, C & "SearchPopupProject$ddlSearchDropDown")
        Dim search As New Dictionary(Of String, String)(picks) From {{C & "SearchPopWorkOrder$imgSearch.x", "1"}, {C & "SearchPopWorkOrder$imgSearch.y", "1"}}
        text = o.Site.PostBack(Page, text, search)
        Return o.Site.PostBack(Page, text, picks, SiteClient.PostBackTarget(text, "DataListSearch$ctl00$btnGridName"))
    End Function

    <Fact>
    Public Sub WpcReportStagesTheCertificateOfTheBillAndOpensIt()
        Dim o As New Org()
        Dim picks As Dictionary(Of String, String) = Nothing
        Dim text = WpcPicked(o, picks)
        ' Both bills are offered; the option for Bill1 is checked here and Bill2 is printed below.
        Assert.Contains("<option value=""" & o.Bill1 & """>1</option>", text)
        Dim print As New Dictionary(Of String, String)(picks) From {{C & "ddlRABillNo", CStr(o.Bill2)}, {C & "btnPrint", "Print"}}
        text = o.Site.PostBack("wpcreport.aspx", text, print)
        ' The first formula decodes to "{WPC_Report.user_Name} = '" plus the user's name and a
        ' closing quote, %27 being the apostrophe.
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=WPCRpt&SelectionFormulas=+%7bWPC_Report.user_Name%7d+%3d+%27" & o.User.Name & "%27", text)
        Assert.Contains("%7bWPC_Report.RaBill_Id%7d+%3d+" & o.Bill2 & "'", text)
        ' Printing also stages a WPC_Report row for this user, bill and work order, carrying the
        ' bill's serial 2.
        Assert.Equal(2, CInt(Scalar("SELECT RABill_SrNo FROM HighriseContracting..WPC_Report WHERE User_Name = @U AND RaBill_Id = @B AND WO_No = @W", "@U", o.User.Name, "@B", o.Bill2, "@W", o.WoNo)))
    End Sub

    <Fact>
    Public Sub WpcReportWantsABill()
        Dim o As New Org()
        Dim picks As Dictionary(Of String, String) = Nothing
        Dim text = WpcPicked(o, picks)
        ' Print without ddlRABillNo in the post leaves no bill picked.
        text = o.Site.PostBack("wpcreport.aspx", text, New Dictionary(Of String, String)(picks) From {{C & "btnPrint", "Print"}})
        Assert.Contains(">Select RA Bill<", text)
        ' The refused print stages no WPC_Report row for the user.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..WPC_Report WHERE User_Name = @U", "@U", o.User.Name)))
    End Sub

    ''' <summary>RABillSummeryReport.aspx with the org's project picked (the bills are dated three days back).</summary>
    Private Shared Function SummaryPicked(o As Org, ByRef picks As Dictionary(Of String, String)) As String
        ' The update and pick here serve both summary tests, which then add their own keys to a
        ' copy of picks.
        Const Page As String = "RABillSummeryReport.aspx"
        ' MySQL date arithmetic; the WO_No filter moves both of the org's bills.
        Scalar("UPDATE HighriseContracting..RABills SET `Date` = CURDATE() - INTERVAL 3 DAY WHERE WO_No = @W", "@W", o.WoNo)
        picks = New Dictionary(Of String, String) From {{C & "SearchPopupProject$ddlSearchDropDown", CStr(o.ProjNo)}}
        Return o.Site.PostBack(Page, o.Site.GetPage(Page), picks, C & "SearchPopupProject$ddlSearchDropDown")
    End Function

    <Fact>
    Public Sub RABillSummaryBrowsesTheProjectsBillsAndPrintsTheSummary()
        Dim o As New Org()
        Dim picks As Dictionary(Of String, String) = Nothing
        Dim text = SummaryPicked(o, picks)
        ' Refresh lists the project's bills, each bill number shown as a link.
        text = o.Site.PostBack("RABillSummeryReport.aspx", text, New Dictionary(Of String, String)(picks) From {{C & "btnRefresh", "Refresh"}})
        Assert.Contains(">" & o.Bill1 & "</a>", text)
        Assert.Contains(">" & o.Bill2 & "</a>", text)
        text = o.Site.PostBack("RABillSummeryReport.aspx", text, New Dictionary(Of String, String)(picks) From {{C & "btnPrint", "Print"}})
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=RABillSummery&", text)
        ' Decoded, the selection is "{Project.ProjNo} =" with no space, then the project number
        ' and a space.
        Assert.Contains("%7bProject.ProjNo%7d+%3d" & o.ProjNo & "+'", text)
    End Sub

    <Fact>
    Public Sub RABillSummarySavesTheCheckedBillsUnderANewSummaryAndPrintsItsSheet()
        Dim o As New Org()
        Dim picks As Dictionary(Of String, String) = Nothing
        Dim text = SummaryPicked(o, picks)
        ' The radio list's second item has value 1; it is posted with that item's own control,
        ' rdlst$1, as event target.
        picks(C & "rdlst") = "1"
        text = o.Site.PostBack("RABillSummeryReport.aspx", text, picks, C & "rdlst$1")
        text = o.Site.PostBack("RABillSummeryReport.aspx", text, New Dictionary(Of String, String)(picks) From {{C & "btnRefresh", "Refresh"}})
        ' In a GridView the header row is ctl01 and data rows start at ctl02, so ctl03 is the
        ' second row; the asserts below show that row is Bill2.
        text = o.Site.PostBack("RABillSummeryReport.aspx", text, New Dictionary(Of String, String)(picks) From {
            {C & "gvRABillSummeryBrowse$ctl03$chkselect", "on"}, {C & "txtRemarks", "November"}, {C & "btnSave", "Save Summary"}})
        Assert.Contains(">Record Saved Successfully!<", text)
        Dim summ = CInt(Scalar("SELECT Summ_Id FROM HighriseContracting..ra_Bill_Summary WHERE Bill_id = @B AND Remark = 'November'", "@B", o.Bill2))
        ' The unchecked Bill1 gets no summary row.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..ra_Bill_Summary WHERE Bill_id = @B", "@B", o.Bill1)))
        ' The saved summary's id is now offered in ddlSummaryId, both as value and as text.
        Assert.Contains("<option value=""" & summ & """>" & summ & "</option>", text)
        ' With the summary picked, refresh lists only the bills saved under it.
        picks(C & "ddlSummaryId") = CStr(summ)
        text = o.Site.PostBack("RABillSummeryReport.aspx", text, New Dictionary(Of String, String)(picks) From {{C & "btnRefresh", "Refresh"}})
        Assert.Contains(">" & o.Bill2 & "</a>", text)
        Assert.DoesNotContain(">" & o.Bill1 & "</a>", text)
        text = o.Site.PostBack("RABillSummeryReport.aspx", text, New Dictionary(Of String, String)(picks) From {{C & "btnPrint", "Print"}})
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=RABillSummerySheet&", text)
        ' The sheet's selection decodes to "{ra_Bill_Summary.Summ_id} = " plus the summary id.
        Assert.Contains("%7bra_Bill_Summary.Summ_id%7d+%3d+" & summ & "+", text)
    End Sub

    <Fact>
    Public Sub RABillSummaryWantsAProjectBeforePrinting()
        Dim o As New Org()
        Const Page As String = "RABillSummeryReport.aspx"
        ' Same check as for RABillReport: print with no project gives the message and no window.
        Dim text = o.Site.PostBack(Page, o.Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "btnPrint", "Print"}})
        Assert.Contains(">Select Project<", text)
        Assert.DoesNotContain("window.open", text)
    End Sub

    <Fact>
    Public Sub ReportsByCategoryListsTheGroupsAndThePickedGroupsReports()
        Dim o As New Org()
        Const Page As String = "ReportsbyCategory.aspx"
        Dim text = o.Site.GetPage(Page)
        Assert.Contains(">Contractor Reports<", text)
        Assert.Contains(">RA Bill Reports<", text)
        ' Clicking the link of group item ctl03 loads that group's reports; the asserts show it is
        ' RA Bill Reports, whose label lblgrp_3 is then bold.
        text = o.Site.PostBack(Page, text, New Dictionary(Of String, String), SiteClient.PostBackTarget(text, "dtlistGrp$ctl03$lnkGroup"))
        Assert.Contains("data-report='MPCBill'", text)
        Assert.Contains("data-report='WPCRpt'", text)
        ' A report of another group is not listed once this group is picked.
        Assert.DoesNotContain("data-report='PaymentSummery'", text)
        Assert.Matches("lblgrp_3"" style=""font-weight:bold"">RA Bill Reports<", text)
    End Sub

    <Fact>
    Public Sub ReportsByCategoryWebMethodsStageTheCertificateAndListTheApprovedBills()
        Dim o As New Org()
        Const Page As String = "ReportsbyCategory.aspx/"
        ' Only Bill2 is approved, so only it should come back from the approved-bill list.
        Scalar("UPDATE HighriseContracting..RABills SET Is_Approved = 1 WHERE RA_BillNo = @B", "@B", o.Bill2)
        ' The answer holds its data as a JSON string inside the JSON, so the inner quotes appear
        ' escaped as \".
        Dim bills = o.Site.PostJson(Page & "GETApprovedRAbillNo", "{""ProjNo"":" & o.ProjNo & ",""WONO"":" & o.WoNo & ",""ExecuteBy"":0}")
        Assert.Contains("\""ra_Billno\"":" & o.Bill2 & ",\""raBill_Srno\"":2", bills)
        ' The trailing comma keeps Bill1 from matching the start of a longer number: with Bill1
        ' 12, "ra_Billno\":12" would also match 123.
        Assert.DoesNotContain("\""ra_Billno\"":" & o.Bill1 & ",", bills)
        Dim staged = o.Site.PostJson(Page & "InsertWPCReport", "{""ProjNo"":" & o.ProjNo & ",""WONO"":" & o.WoNo & ",""RabillNo"":" & o.Bill2 & "}")
        ' Staging answers Success and names the signed-in user whose rows were written.
        Assert.Contains("\""Result\"":\""Success\"",\""Uname\"":\""" & o.User.Name & "\""", staged)
        ' Exactly one row is staged for the user and bill.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..WPC_Report WHERE User_Name = @U AND RaBill_Id = @B", "@U", o.User.Name, "@B", o.Bill2)))
        Dim print = o.Site.PostJson(Page & "printAll", "{""URLstring"":""FileName=WPCRpt""}")
        Assert.Contains("\""Code\"":\""0\""", print)
    End Sub

    <Fact>
    Public Sub ReportsByCategoryListsTheMWCBillsOfTheWorkOrder_OnlyThoseWithWorkCompletion()
        Dim o As New Org()
        ' A completion row for Bill2 alone puts Bill2 in the MWC list and leaves Bill1 out.
        Scalar("INSERT INTO HighriseContracting..Work_Completion (WODetail_Id, Qty_Completed, RABill_Id) VALUES (0, 3, @B)", "@B", o.Bill2)
        Dim bills = o.Site.PostJson("ReportsbyCategory.aspx/GetMWCBillNo", "{""WONO"":" & o.WoNo & "}")
        Assert.Contains("\""Result\"":\""Success\""", bills)
        Assert.Contains("\""ra_Billno\"":" & o.Bill2 & ",\""raBill_Srno\"":2", bills)
        Assert.DoesNotContain("\""ra_Billno\"":" & o.Bill1 & ",", bills)
    End Sub

    <Fact>
    Public Sub ReportsByCategoryGivesTheApprovedAdvanceAmount_NotTheUnapproved()
        Dim o As New Org()
        ' Sums approved status-0 type-3 vouchers of the whole table, not just this org's, which is
        ' why the answer is compared against a range below.
        Const Sum As String = "SELECT IFNULL(SUM(Amount), 0) FROM HighriseContracting..Cont_Voucher WHERE CVoucher_Type = 3 AND Is_Approved = 1 AND Status = 0"
        ' The unapproved 90000000 voucher would push the answer far out of range if it were
        ' counted.
        Scalar("INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, Cont_No, Amount, Is_Approved, Proj_no, WO_No) VALUES (3, @C, 250.5, 1, @P, @W), (3, @C, 90000000, 0, @P, @W)",
               "@C", o.ContNo, "@P", o.ProjNo, "@W", o.WoNo)
        ' Reading the sum before and after the call brackets the answer even if other rows change
        ' in between.
        Dim before = CDbl(Scalar(Sum))
        Dim answer = o.Site.PostJson("ReportsbyCategory.aspx/GetVoucherAmt", "{}")
        Dim after = CDbl(Scalar(Sum))
        Assert.Contains("\""Result\"":\""Success\""", answer)
        ' The pattern also takes exponent forms such as 9E+07, and InvariantCulture reads '.' as
        ' the decimal point whatever the test machine's culture.
        Dim advance = Double.Parse(Regex.Match(answer, "\\""Advance\\"":([-0-9.E+]+)").Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
        ' Shows the approved 250.5 voucher, inserted with no Status, counts in the sum.
        Assert.True(before >= 250.5)
        Assert.InRange(advance, Math.Min(before, after), Math.Max(before, after))
    End Sub

    <Fact>
    Public Sub ReportsByCategoryExportsTheContractorsAndThoseOfACategory_OrSaysNoRecord()
        Dim o As New Org()
        Const Page As String = "ReportsbyCategory.aspx/"
        ' Only Beta Works is put in category 7, so that category has a contractor and category 8
        ' is checked for none.
        Scalar("INSERT INTO HighriseContracting..Contractor_Category (contno, Category_Code, GUID) SELECT contno, 7, GUID FROM HighriseContracting..Contractor WHERE GUID = @G AND contnm = 'Beta Works'", "@G", o.User.GUID)
        Dim all = o.Site.PostJson(Page & "excelAll", "{}")
        Assert.Contains("\""IsSuccess\"":true", all)
        ' The answer names the generated workbook under Temp; fetching it must succeed with status
        ' 200.
        o.Site.GetPage(Regex.Match(all, "(Temp/ContractorsList[0-9_]+\.xlsx)").Groups(1).Value)
        Assert.Equal(200, o.Site.LastStatus)
        ' Builds the excel method's full argument object, leaving fields this report does not use
        ' as empty strings.
        Dim args = Function(cat As String) "{""ReportName"":""Contractors_List_Category"",""Category_Code"":""" & cat & """,""ProjectName"":"""",""WO_No"":"""",""ProjNo"":"""",""Revision"":"""",""RA_billNo"":"""",""FromDate"":"""",""ToDate"":"""",""contno"":""""}"
        Dim byCategory = o.Site.PostJson(Page & "excel", args("7"))
        Assert.Contains("\""IsSuccess\"":true", byCategory)
        o.Site.GetPage(Regex.Match(byCategory, "(Temp/ContractorsListCategory[0-9_]+\.xlsx)").Groups(1).Value)
        Assert.Equal(200, o.Site.LastStatus)
        ' A category with no contractors gives the No Record message instead of a file.
        Assert.Contains("\""ClientMessage\"":\""No Record\""", o.Site.PostJson(Page & "excel", args("8")))
    End Sub

    <Fact>
    Public Sub ReportsByCategoryExportsTheLabourSummaries_OrSaysNoRecord()
        Dim o As New Org()
        Const Page As String = "ReportsbyCategory.aspx/"
        For Each item In {"Mason", "Helper"}
            ' Each labour item gets its own Labour row, a work-order line for it and a completion
            ' of 4 on Bill1.
            Dim labour = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (1, @N); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Labour_Name = @N", "@N", item))
            Dim line = CInt(Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No, Labour_No, Qty, Rate) VALUES (@W, @L, 10, 100); SELECT MAX(WODetail_Id) FROM HighriseContracting..WO_Detail WHERE WO_No = @W", "@W", o.WoNo, "@L", labour))
            Scalar("INSERT INTO HighriseContracting..Work_Completion (WODetail_Id, Qty_Completed, RABill_Id) VALUES (@D, 4, @B)", "@D", line, "@B", o.Bill1)
        Next
        Dim args = Function(name As String, wo As String, bill As String) "{""ReportName"":""" & name & """,""Category_Code"":"""",""ProjectName"":""Tower A"",""WO_No"":""" & wo & """,""ProjNo"":""" & o.ProjNo & """,""Revision"":"""",""RA_billNo"":""" & bill & """,""FromDate"":"""",""ToDate"":"""",""contno"":""""}"
        ' The three summary variants run over the same data: the whole project, one work order,
        ' and one bill of that work order.
        For Each report In {args("Labour_Summary", "", ""), args("Labour_Summary_WOwise", CStr(o.WoNo), ""), args("Labour_Summary_RABillwise", CStr(o.WoNo), CStr(o.Bill1))}
            Dim answer = o.Site.PostJson(Page & "excel", report)
            Assert.Contains("\""IsSuccess\"":true", answer)
            ' [A-Za-z]* allows the suffix each variant adds to the file name.
            o.Site.GetPage(Regex.Match(answer, "(Temp/LabourSummary[A-Za-z]*[0-9_]+\.xlsx)").Groups(1).Value)
            Assert.Equal(200, o.Site.LastStatus)
        Next
        ' Bill2 has no completions, so the bill-wise summary has nothing to show.
        Assert.Contains("\""ClientMessage\"":\""No Record\""", o.Site.PostJson(Page & "excel", args("Labour_Summary_RABillwise", CStr(o.WoNo), CStr(o.Bill2))))
    End Sub

    <Fact>
    Public Sub ReportsByCategoryExportsThePaymentReports_OrSaysNoRecord()
        Dim o As New Org()
        Const Page As String = "ReportsbyCategory.aspx/"
        ' Both bills get a total of 1000, and a payment voucher of type 7 for 400 is set against
        ' Bill1.
        Scalar("UPDATE HighriseContracting..RABills SET `Date` = '2026-11-20', Tot_Amt = 1000 WHERE WO_No = @W;" &
               "INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, CVoucher_Date, Cont_No, Amount, Is_Approved, RABill_Id, Proj_no, WO_No) VALUES (7, '2026-11-25', @C, 400, 1, @B, @P, @W)",
               "@W", o.WoNo, "@C", o.ContNo, "@B", o.Bill1, "@P", o.ProjNo)
        ' These reports show no work-order list: the page sends work order 0.
        Dim args = Function(name As String, proj As Integer) "{""ReportName"":""" & name & """,""Category_Code"":"""",""ProjectName"":""Tower A"",""WO_No"":""0"",""ProjNo"":""" & proj & """,""Revision"":"""",""RA_billNo"":"""",""FromDate"":""01/11/2026"",""ToDate"":""31/12/2026"",""contno"":""0""}"
        ' Each payment report must build a file for the org's project and give No Record for
        ' project -1, which no row has.
        For Each report In {"PaymentSummery", "PaymentDetail", "DateTracking", "AgingDetails", "AgingSummery"}
            Dim answer = o.Site.PostJson(Page & "excel", args(report, o.ProjNo))
            Assert.Contains("\""IsSuccess\"":true", answer)
            o.Site.GetPage(Regex.Match(answer, "(Temp/[A-Za-z]+[0-9_]+\.xlsx)").Groups(1).Value)
            Assert.Equal(200, o.Site.LastStatus)
            Assert.Contains("\""ClientMessage\"":\""No Record\""", o.Site.PostJson(Page & "excel", args(report, -1)))
        Next
    End Sub

    <Fact>
    Public Sub BrowseReportViewerShowsTheRABillPrint()
        Dim o As New Org()
        ' The viewer's page lists the chosen report file, its parameters and its selection as
        ' text.
        Dim text = o.Viewer("FileName=RABillPrint&RABill=" & o.Bill1)
        Assert.Contains("Report: rptRABill.rpt", text)
        ' RABill becomes both the RABillNo parameter and the selection on the bill number.
        Assert.Contains("RABillNo = " & o.Bill1, text)
        Assert.Contains("{RA_bills.RA_BillNo} = " & o.Bill1, text)
    End Sub

    <Fact>
    Public Sub BrowseReportViewerStagesTheRABillAndShowsItsTotals()
        Dim o As New Org()
        ' A total on Bill2 gives the staged bill an amount for the report's totals.
        Scalar("UPDATE HighriseContracting..RABills SET Tot_Amt = 1500 WHERE RA_BillNo = @B", "@B", o.Bill2)
        Dim text = o.Viewer("FileName=RABill&RaBillsNo=" & o.Bill2 & "&WONo=" & o.WoNo)
        Assert.Contains("Report: RABillNew.rpt", text)
        Assert.Contains("TotWORAbillAmt = ", text)
        ' The selection joins the work order and bill with "and", with no spaces around "=".
        Assert.Contains("Selection: {WO_Header.WO_No}=" & o.WoNo & " and {RA_bills.RA_BillNo}=" & o.Bill2, text)
        Assert.DoesNotContain("Error in RA Bill", text)
    End Sub

    <Fact>
    Public Sub BrowseReportViewerRefusesAnUnknownRABill()
        Dim o As New Org()
        ' Adding 100000000 to Bill2 gives a bill number far past those created here, which the
        ' viewer refuses.
        Dim text = o.Viewer("FileName=RABill&RaBillsNo=" & (o.Bill2 + 100000000) & "&WONo=" & o.WoNo)
        Assert.Contains(">Error in RA Bill<", text)
        Assert.DoesNotContain("Report: RABillNew.rpt", text)
    End Sub

    <Fact>
    Public Sub BrowseReportViewerShowsTheWpcCertificateWithItsSelection()
        Dim o As New Org()
        ' The viewer turns "EQ" in the passed formula into "=", as the Selection line asserted
        ' below shows.
        Dim text = o.Viewer("FileName=WPCRpt&SelectionFormulas={WPC_Report.RaBill_Id} EQ " & o.Bill1)
        Assert.Contains("Report: Rpt_WPCertificate.rpt", text)
        Assert.Contains("Selection: {WPC_Report.RaBill_Id} = " & o.Bill1, text)
    End Sub

    <Fact>
    Public Sub BrowseReportViewerShowsEachFileNamesReportWithItsParameters()
        Dim o As New Org()
        ' A type-1 voucher is inserted and its id read back for the Advance report's cvoucher_Id.
        Dim note = CInt(Scalar("INSERT INTO HighriseContracting..Cont_Voucher (CVoucher_Type, CVoucher_Date, Cont_No, CVoucher_No, Amount, WO_No, Is_Approved, Proj_no) VALUES (1, NOW(), @C, 'DN1', 50, @W, 1, @P);" &
                               "SELECT MAX(CVoucher_Id) FROM HighriseContracting..Cont_Voucher WHERE WO_No = @W", "@C", o.ContNo, "@W", o.WoNo, "@P", o.ProjNo))
        ' Maps each query to a fragment its page must show; for RABillWise, original 100 plus
        ' revision 20 gives a total value of 120, and &#39; is the HTML-encoded apostrophe around
        ' Tower A.
        Dim reports As New Dictionary(Of String, String) From {
            {"FileName=WOWise&SelectionFormulas={WO_Header.WO_No} EQ " & o.WoNo, "Report: WOLabour_TaskLib.rpt</p><p>Selection: {WO_Header.WO_No} = " & o.WoNo},
            {"FileName=LabourSummery&SelectionFormulas=&ProjName=Tower A", "Report: Labour_Summary.rpt</p><p>Proj_Nm = &#39;Tower A&#39;"},
            {"FileName=RABillWise&WOoriginalvalue=100&WO_RevisionValue=20&SelectionFormulas=", "Report: RabillsLabour_TaskLib.rpt</p><p>WOoriginalvalue = 100</p><p>WOrevisionvalue = 20</p><p>WOtotalvalue = 120"},
            {"FileName=MPCBill&SelectionFormulas=&ADVANCE=10", "Report: Rpt_MPCertificate_Summary.rpt</p><p>ADVANCE = 10"},
            {"FileName=AllContractorList&SelectionFormulas=", "Report: contractors_List.rpt"},
            {"FileName=LabourRate&SelectionFormulas=", "Report: LRM.rpt"},
            {"FileName=DateTracking&FromDate=01/11/2026&txtToDate=30/11/2026&sbSelectionFormula_payment=", "Report: Cont_DateTracking_Report.rpt"},
            {"FileName=RABill&WONo=" & o.WoNo & "&dtFromDate=01/11/2026&dtToDate=30/12/2026", "Report: WO_Rabills.rpt</p><p>Selection: {WO_Header.WO_no}=" & o.WoNo},
            {"FileName=Advance&cvoucher_Id=" & note & "&CVoucher_Type=1", "Report: Debit Note.rpt"},
            {"FileName=QuotationComparison&QuotationCompareId=1", "Report: QuotationComparision.rpt"}}
        ' Each query is opened in turn through the encrypted viewer and must show its expected
        ' fragment.
        For Each r In reports
            Assert.Contains(r.Value, o.Viewer(r.Key))
        Next
    End Sub

End Class
