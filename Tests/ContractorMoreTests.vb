' Drives the contractor insurance form, the contractor list and payment reports, the
' account-linkage web methods and the search modal through the running site, checking both the
' returned markup and the rows left in the database. Each test builds a fresh Org, which seeds a
' new organisation's library, contractors, projects and policy type and then signs its user in, so
' tests never share data. Form tests replay the browser's sequence of GET and postbacks, each post
' carrying the previous response so the page's state travels forward. Helpers build the posted
' fields, pull report URLs out of window.open scripts and call page web methods with JSON.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' Contractors: ContractorInsurance.aspx, accountslinkages.aspx and the search popup, through the running site.
Public Class ContractorMoreTests

    ''' <summary>
    ''' Prefix of every posted control name in the content area; fields are keyed as C plus the
    ''' control id, for example C &amp; "ddlproject".
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with two contractors, two projects and an own policy type.</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' Keys of the seeded rows, read back once in the constructor and used by the tests both to
        ''' build posted values and to query results.
        ''' </summary>
        Public ReadOnly Cont1 As Integer, Cont2 As Integer, Proj1 As Integer, Proj2 As Integer, PolicyType As Integer, LibNo As Integer

        Public Sub New()
            Dim g = User.GUID
            ' Each insert is followed by a MAX of the key filtered by the organisation's GUID,
            ' which for a new organisation is the key of the row just added; the projects below
            ' are tied to this library through Lib_No.
            LibNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
            Cont1 = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            Cont2 = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Beta Works'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            Proj1 = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower A', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", LibNo))
            Proj2 = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower B', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", LibNo))
            PolicyType = CInt(Scalar("INSERT INTO HighriseContracting..Policy_Type (GUID, RefType, Policy_Type) VALUES (@G, 1, 'Site Liability'); SELECT MAX(PolicyType_Id) FROM HighriseContracting..Policy_Type WHERE GUID = @G", "@G", g))
            ' Signing in comes after the seeding; Site is the client that every page request and
            ' postback of a test goes through, carrying that user's session.
            Site = User.SignedIn()
        End Sub

        ''' <summary>
        ''' Reads one column of the policy row with the given Doc_Id; column is placed into the SQL
        ''' as given, so callers pass a literal column name such as "policy_no".
        ''' </summary>
        Public Function Policy(docId As Integer, column As String) As Object
            Return Scalar("SELECT " & column & " FROM HighriseContracting..Insurance_Details WHERE Doc_Id = @D", "@D", docId)
        End Function

        ''' <summary>
        ''' Counts only Cont1's policies, and Cont1 is the contractor InsuranceForm always posts, so
        ''' the count measures what the form saved.
        ''' </summary>
        Public Function Policies() As Integer
            Return CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Insurance_Details WHERE Cont_no = @C", "@C", Cont1))
        End Function
    End Class

    ''' <summary>
    ''' Builds the fragment the page's alert script carries, for example Alert("Please Enter Policy
    ''' No") gives text:'Please Enter Policy No', so assertions match the message without the rest
    ''' of the script.
    ''' </summary>
    Private Shared Function Alert(text As String) As String
        Return "text:'" & text & "'"
    End Function

    ' ---------- ContractorInsurance.aspx ----------

    Private Const Insurance As String = "ContractorInsurance.aspx"

    ''' <summary>The insurance form's fields as the browser posts them.</summary>
    Private Shared Function InsuranceForm(o As Org, Optional policyNo As String = Nothing, Optional docId As Integer = 0, Optional start As String = "01/04/2026",
                                          Optional [end] As String = "31/03/2027", Optional location As String = "Pune", Optional proj As Integer = -1) As Dictionary(Of String, String)
        ' Defaults post Cont1, Proj1 (proj = -1 stands for it), the organisation's policy type and
        ' a cover period of 01/04/2026 to 31/03/2027 in day/month/year order, plus a print range
        ' for calendar 2026 that the print test reads back as date(2026,1,1) to date(2026,12,31).
        Dim f As New Dictionary(Of String, String) From {
            {C & "ddlContracting", CStr(o.Cont1)}, {C & "ddlproject", CStr(If(proj = -1, o.Proj1, proj))}, {C & "ddlpolicytype", CStr(o.PolicyType)},
            {C & "txtFromDate", start}, {C & "txtToDate", [end]}, {C & "txtnoofperson", "12"}, {C & "ddlworkingstatus", "0"},
            {C & "txtlocation", location}, {C & "txtremark", "cover"}, {C & "rbdstartend", "0"}, {C & "txtprintfromdate", "01/01/2026"},
            {C & "txtprinttodate", "31/12/2026"}, {C & "ddlPringPolicystatus", "-1"}, {C & "ddlprintworkingStatus", "-1"}}
        ' Without policyNo no txtPolicyno field is posted at all, which the page answers with
        ' "Please Select Policy No"; an empty string posts the box empty and gets "Please Enter
        ' Policy No" instead.
        If policyNo IsNot Nothing Then f(C & "txtPolicyno") = policyNo
        ' ddlpolicyNo always goes out: 0 means no existing policy is chosen, while a Doc_Id opens
        ' that policy for editing.
        f(C & "ddlpolicyNo") = CStr(docId)
        Return f
    End Function

    ''' <summary>Contractor and project chosen (the project's change lists the policies), then New and Save.</summary>
    Private Shared Function EnterPolicy(o As Org, policyNo As String, Optional start As String = "01/04/2026") As String
        ' Order matters: the project postback fills the policy list, New clears the form for a
        ' fresh record, and Save posts the full fields with the policy number; each step posts the
        ' previous response so its page state carries forward.
        Dim page = o.Site.GetPage(Insurance)
        page = o.Site.PostBack(Insurance, page, InsuranceForm(o), C & "ddlproject")
        ' The fields are copied into a new dictionary and the button added to the copy, so the
        ' button key goes out with this one post only.
        page = o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o)) From {{C & "imgbtnNew", "New"}})
        Return o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o, policyNo, start:=start)) From {{C & "imgbtnsave", "Save"}})
    End Function

    <Fact>
    Public Sub InsurancePolicyIsEnteredThenOpenedAndEdited()
        Dim o As New Org()
        Dim page = o.Site.GetPage(Insurance)
        Assert.Contains(">Alpha Builders<", page)
        Assert.Contains(">Tower B<", page)
        Assert.Contains(">Site Liability<", page)
        Dim saved = EnterPolicy(o, "POL-1")
        Assert.Contains(Alert("Record Saved Successfully!!!"), saved)
        ' Only POL-1 exists for Cont1 at this point, so the largest Doc_Id is its row.
        Dim docId = CInt(Scalar("SELECT MAX(Doc_Id) FROM HighriseContracting..Insurance_Details WHERE Cont_no = @C", "@C", o.Cont1))
        Assert.Equal("POL-1", CStr(o.Policy(docId, "policy_no")))
        ' The posted end date "31/03/2027" is stored as 31 March 2027, confirming the
        ' day/month/year reading.
        Assert.Equal(New DateTime(2027, 3, 31), CDate(o.Policy(docId, "Policy_End")))
        Assert.Equal(o.Proj1, CInt(o.Policy(docId, "Proj_no")))
        EnterPolicy(o, "POL-2")

        ' Open: the project lists both policies; picking one fills the form; saving updates it in place.
        page = o.Site.GetPage(Insurance)
        page = o.Site.PostBack(Insurance, page, InsuranceForm(o), C & "ddlproject")
        Assert.Contains(">POL-1<", page)
        Assert.Contains(">POL-2<", page)
        ' Posting the Doc_Id with ddlpolicyNo as event target opens that policy, and its saved
        ' values come back in the text boxes.
        page = o.Site.PostBack(Insurance, page, InsuranceForm(o, docId:=docId), C & "ddlpolicyNo")
        Assert.Contains("value=""Pune""", page)
        Assert.Contains("value=""31/03/2027""", page)
        ' Saving with a Doc_Id rewrites that row: Location becomes Mumbai and the count below
        ' stays at two, with no third row.
        page = o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o, docId:=docId, location:="Mumbai")) From {{C & "imgbtnsave", "Save"}})
        Assert.Contains(Alert("Record Saved Successfully!!!"), page)
        Assert.Equal("Mumbai", CStr(o.Policy(docId, "Location")))
        Assert.Equal(2, o.Policies())
    End Sub

    <Fact>
    Public Sub InsurancePolicyNeedsAPolicyNumber()
        Dim o As New Org()
        Assert.Contains(Alert("Please Enter Policy No"), EnterPolicy(o, ""))
        Dim page = o.Site.GetPage(Insurance)
        ' Save straight after the GET, without New or a project change.
        page = o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o)) From {{C & "imgbtnsave", "Save"}})
        Assert.Contains(Alert("Please Select Policy No"), page)
        ' Neither refused save wrote a row.
        Assert.Equal(0, o.Policies())
    End Sub

    <Fact>
    Public Sub InsurancePrintOpensTheReportWithThePageSelection()
        Dim o As New Org()
        Dim page = EnterPolicy(o, "POL-P")
        page = o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o)) From {{C & "btnPrint", "Print"}})
        Dim url = Regex.Match(page, "window.open\('([^']*)'").Groups(1).Value.Replace("\u0026", "&")
        Assert.StartsWith("ViewContractorReport.aspx?FileName=ContractorInsurance&SelectionFormulas=", url)
        ' Uri.UnescapeDataString leaves + untouched, so pluses the page used for spaces are
        ' replaced afterwards, and the formula then reads like the report's selection text.
        Dim formula = Uri.UnescapeDataString(Regex.Match(url, "SelectionFormulas=([^&]*)").Groups(1).Value).Replace("+", " ")
        Assert.Contains("{Insurance_Details.Cont_no}=" & o.Cont1 & " AND {Insurance_Details.Proj_no} =" & o.Proj1, formula)
        ' The date range comes from the print boxes (01/01/2026 to 31/12/2026), not from the
        ' policy's cover dates.
        Assert.Contains("{Insurance_Details.Policy_Start}) in date(2026,1 ,1) to date(2026,12 ,31)", formula)
        Dim report = o.Site.GetPage(url)
        Assert.Contains("Insurance_Details.rpt", report)
        ' Quote marks in the report page are HTML-encoded, hence &#39; around the contractor name.
        Assert.Contains("rptContractor = &#39;Alpha Builders&#39;", report)
    End Sub

    <Fact>
    Public Sub InsuranceExcelWritesTheFilteredPoliciesAndSaysWhenThereAreNone()
        Dim o As New Org()
        EnterPolicy(o, "POL-X1")
        ' POL-X1 and POL-X2 start within 2026, the print range, while POL-OUT starts in 2025; the
        ' page returned by this second entry is the one the Excel post builds on.
        Dim page = EnterPolicy(o, "POL-X2", start:="01/02/2026")
        EnterPolicy(o, "POL-OUT", start:="01/02/2025")
        page = o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o)) From {{C & "btnExcel", "Excel"}})
        ' The reply names the written file under Temp, with the key spelled FileNmae as the page
        ' sends it; an empty capture means no file was reported.
        Dim file = Regex.Match(page, """FileNmae"":""Temp/([^""]+)""").Groups(1).Value
        Assert.NotEqual("", file)
        ' The file is looked for in the site's Web/Temp folder, two levels above the test
        ' binaries; the page text becomes the failure message.
        Assert.True(IO.File.Exists(Path.Combine(TestBin, "..", "..", "Web", "Temp", file)), page)
        Dim form = InsuranceForm(o)
        ' The same post with the print policy status set to 2 selects none of the entered
        ' policies, and the page answers with a "No Record" client message instead of a file.
        form(C & "ddlPringPolicystatus") = "2"
        form(C & "btnExcel") = "Excel"
        Dim none = o.Site.PostBack(Insurance, page, form)
        Assert.Contains("""ClientMessage"":""No Record""", none)
    End Sub

    ' ---------- ContractorListReport.aspx, ContractorPaymentReport.aspx ----------

    Private Shared Function OpenedReport(o As Org, page As String) As String
        ' Takes the first window.open URL in the response and requests it, returning the report
        ' page's text.
        Return o.Site.GetPage(Regex.Match(page, "window.open\('([^']*)'").Groups(1).Value)
    End Function

    <Fact>
    Public Sub ContractorListPrintsTheTickedCategoriesAndAllOfTheOrganisation()
        Dim o As New Org()
        Const List As String = "ContractorListReport.aspx"
        ' The category is created in the organisation's library so the library postback lists it;
        ' "chkContList$0" below ticks the first item of that list.
        Dim cat = CInt(Scalar("INSERT INTO SyroTec..Labour_Category (Lib_No, Category_name) VALUES (@L, 'Masonry'); SELECT MAX(Category_code) FROM SyroTec..Labour_Category WHERE Lib_No = @L", "@L", o.LibNo))
        ' Choosing the library as event target fills the category checklist that both print
        ' buttons post from.
        Dim page = o.Site.PostBack(List, o.Site.GetPage(List), New Dictionary(Of String, String) From {{C & "ddlLibrary", CStr(o.LibNo)}}, C & "ddlLibrary")
        Dim report = OpenedReport(o, o.Site.PostBack(List, page, New Dictionary(Of String, String) From {{C & "chkContList$0", CStr(cat)}, {C & "btnPrint", "Print"}}))
        ' Ticked categories are ANDed with the organisation's GUID; Print All drops the category
        ' clause and keeps only the GUID.
        Assert.Contains("Selection: ({Contractor_Category.Category_Code} = " & cat & ") and {Contractor.GUID} = " & o.User.GUID, report)
        report = OpenedReport(o, o.Site.PostBack(List, page, New Dictionary(Of String, String) From {{C & "btnPrintAll", "Print All"}}))
        Assert.Contains("Selection: {Contractor.GUID} = " & o.User.GUID, report)
    End Sub

    <Fact>
    Public Sub PaymentReportsOpenWithTheirSelection()
        Dim o As New Org()
        Const Payment As String = "ContractorPaymentReport.aspx"
        Dim page = o.Site.GetPage(Payment)
        ' Each entry is "report type|report file": the number goes into rbtnReoprtType and the
        ' file name is expected in the opened report.
        For Each r In {"1|Contractors_Payment_Report.rpt", "2|Contractors_Payment_Report_det1.rpt", "3|Cont_DateTracking_Report.rpt"}
            Dim report = OpenedReport(o, o.Site.PostBack(Payment, page, New Dictionary(Of String, String) From {{C & "txtFromDate", "01/04/2026"}, {C & "txtToDate", "31/03/2027"},
                                                                                                              {C & "chklistProjectList$0", CStr(o.Proj1)}, {C & "rbtnReoprtType", r.Split("|"c)(0)}, {C & "btnPrint", "Print"}}))
            Assert.Contains("Report: " & r.Split("|"c)(1), report)
            ' Posted day/month/year dates appear as date(year,month,day), so 01/04/2026 becomes
            ' date(2026,4,1); the ticked project is Proj1 for every report type.
            Assert.Contains("Selection: {V_Contrating.R_Date} in date(2026,4,1) to date(2027,3,31) and ({V_Contrating.proj_no}=" & o.Proj1 & ")", report)
        Next
    End Sub

    ' ---------- accountslinkages.aspx ----------

    Private Const Links As String = "accountslinkages.aspx"

    Private Shared Function Method(o As Org, name As String, json As String) As String
        ' Turns \" back into " so assertions can look for plain "Key":"Value" fragments in the web
        ' method's reply.
        Return o.Site.PostJson(Links & "/" & name, json).Replace("\""", """")
    End Function

    <Fact>
    Public Sub AccountLinkagesAreSavedAndShownForTheContractorOnTheProject()
        Dim o As New Org()
        ' Proj1 is pointed at the new company before any account exists, because GetAccountNames
        ' is asked by project and must find this company's accounts.
        Dim company = CInt(Scalar("INSERT INTO Accounts..Company (GUID, Name) VALUES (@G, 'Builders'); SELECT MAX(Company_No) FROM Accounts..Company WHERE GUID = @G", "@G", o.User.GUID))
        Scalar("UPDATE SyroTec..Project SET Company_No = @Co WHERE Projno = @P", "@Co", company, "@P", o.Proj1)
        ' Each call adds an account to that company and returns its number, read back as the
        ' company's largest Account_NO.
        Dim acc = Function(name As String) CInt(Scalar("INSERT INTO Accounts..Account (Company_No, Account_Name) VALUES (@Co, @N); SELECT MAX(Account_NO) FROM Accounts..Account WHERE Company_No = @Co", "@Co", company, "@N", name))
        Dim debit = acc("Labour Charges"), credit = acc("Alpha Payable"), retention = acc("Retention Held"), wct = acc("WCT Payable")
        Assert.Contains("id=""ctl00_contentMain_DDLVATWCTAcc""", o.Site.GetPage(Links))
        Assert.Contains("""Name"":""Tower A""", Method(o, "GetProjectList", "{}"))
        Assert.Contains("""Name"":""Beta Works""", Method(o, "GetContractorListGUIDWISE", "{}"))
        Dim accounts = Method(o, "GetAccountNames", "{""ProjNo"":" & o.Proj1 & "}")
        Assert.Contains("""Account_Name"":""Alpha Payable""", accounts)
        Assert.Contains("""Account_Name"":""WCT Payable""", accounts)

        ' Ref and Contno both carry Cont1, Proj and Project_Id both carry Proj1, and the four
        ' account fields take the debit, credit, retention and WCT accounts.
        Dim save = "{""objectAcc"":{""Ref"":" & o.Cont1 & ",""Contno"":" & o.Cont1 & ",""Proj"":" & o.Proj1 & ",""Project_Id"":" & o.Proj1 &
                   ",""Acnt_no"":" & debit & ",""CrAcnt_no"":" & credit & ",""Retaintion_Acnt"":" & retention & ",""WCT_Account_No"":" & wct & "}}"
        Assert.Contains("""Result"":""Success""", Method(o, "GetSubmitionAccountDetails", save))
        ' Reads back one linked account for Cont1 on Proj1; the Action names which link is
        ' returned, and each reply is expected to end with that account's number.
        Dim linked = Function(action As String) Method(o, "SelectDropDownOnCont", "{""Action"":""" & action & """,""ProjNo"":" & o.Proj1 & ",""Cont"":" & o.Cont1 & "}")
        Assert.Contains("""Account_No"":" & credit & "}", linked("Cr_Account_No"))
        Assert.Contains("""Account_No"":" & retention & "}", linked("Retention"))
        Assert.Contains("""Account_No"":" & wct & "}", linked("WCT_Account_No"))
        ' Cont2 was never linked, so its lookup returns an empty Data array.
        Assert.Contains("""Data"":[]", Method(o, "SelectDropDownOnCont", "{""Action"":""Db_Account_No"",""ProjNo"":" & o.Proj1 & ",""Cont"":" & o.Cont2 & "}"))
        ' A second save changes the links in place.
        Assert.Contains("""Result"":""Success""", Method(o, "GetSubmitionAccountDetails", save.Replace("""CrAcnt_no"":" & credit, """CrAcnt_no"":" & debit)))
        Assert.Contains("""Account_No"":" & debit & "}", linked("Cr_Account_No"))
        ' Only one AcntLink row exists for Cont1 after two saves, so the second save updated the
        ' first rather than adding one.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..AcntLink WHERE Ref = @C", "@C", o.Cont1)))
    End Sub

    <Fact>
    Public Sub AccountLinkageWithAnUnreadableAccountIsRefused()
        Dim o As New Org()
        ' Acnt_no is posted as the string "abc", which cannot be read as an account number; the
        ' reply is an error and nothing is written.
        Dim answer = Method(o, "GetSubmitionAccountDetails", "{""objectAcc"":{""Ref"":" & o.Cont1 & ",""Proj"":" & o.Proj1 & ",""Acnt_no"":""abc""}}")
        Assert.Contains("""Result"":""Error""", answer)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..AcntLink WHERE Ref = @C", "@C", o.Cont1)))
    End Sub

    <Fact>
    Public Sub AccountLinkageLookupsListTheOrganisationsItemsAndFollowNewOnes()
        Dim o As New Org()
        Dim cat = CInt(Scalar("INSERT INTO SyroTec..Labour_Category (Lib_No, Category_name) VALUES (@L, 'Masonry'); SELECT MAX(Category_code) FROM SyroTec..Labour_Category WHERE Lib_No = @L", "@L", o.LibNo))
        ' Mason and Helper are in the new category and Plumber in category 0, so a lookup by
        ' category returns the first two and leaves Plumber out.
        Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name, Cat1) VALUES (@L, 'Mason', @C), (@L, 'Helper', @C), (@L, 'Plumber', 0)", "@L", o.LibNo, "@C", cat)
        Scalar("INSERT INTO HighrisePurchase..Tax_Scheme (GUID, Tax_Scheme_Name) VALUES (@G, 'GST 18')", "@G", o.User.GUID)
        Assert.Contains("""Lib_Name"":""Lib""", Method(o, "GetLibraryListGUIDWise", "{}"))
        Assert.Contains("""ProjNM"":""Tower B""", Method(o, "GetProjectListLIbraryWise", "{""Libid"":" & o.LibNo & "}"))
        Assert.Contains("""Category_Name"":""Masonry""", Method(o, "GetLabourCategoryListFromLib", "{""Libid"":" & o.LibNo & "}"))
        ' An empty LabourName posts no name to match, and all labour of the category comes back.
        Dim labour = Method(o, "GetLabourListFromLibCat", "{""Libid"":" & o.LibNo & ",""catID"":" & cat & ",""LabourName"":""""}")
        Assert.Contains("""Name"":""Mason""", labour)
        Assert.DoesNotContain("Plumber", labour)
        Assert.Contains("""Tax_Scheme_Name"":""GST 18""", Method(o, "GetTaxGUIDWISE", "{}"))
        ' Cached lists are compared with the database's count and read again when it has changed.
        Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower C', @L)", "@G", o.User.GUID, "@L", o.LibNo)
        Scalar("INSERT INTO HighrisePurchase..Tax_Scheme (GUID, Tax_Scheme_Name) VALUES (@G, 'GST 12')", "@G", o.User.GUID)
        Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name, Cat1) VALUES (@L, 'Carpenter', @C)", "@L", o.LibNo, "@C", cat)
        ' Tower C, GST 12 and Carpenter were added after the first reads, so each list has to be
        ' read again to contain them.
        Assert.Contains("""ProjNM"":""Tower C""", Method(o, "GetProjectListLIbraryWise", "{""Libid"":" & o.LibNo & "}"))
        Assert.Contains("""Tax_Scheme_Name"":""GST 12""", Method(o, "GetTaxGUIDWISE", "{}"))
        Assert.Contains("""Name"":""Carpenter""", Method(o, "GetLabourListFromLibCat", "{""Libid"":" & o.LibNo & ",""catID"":" & cat & ",""LabourName"":""""}"))
        Assert.Contains("""Name"":""Tower C""", Method(o, "GetProjectList", "{}"))
    End Sub

    ' ---------- SearchModalPopup.ascx ----------

    <Fact>
    Public Sub SearchPopupFindsAndPicksAContractor()
        Dim o As New Org()
        Const Report As String = "ContractorPaymentReport.aspx"
        Dim page = o.Site.GetPage(Report)
        ' An image button is posted as its name with .x and .y click coordinates; sending both
        ' makes the page treat SearchContractorPopUp's search as clicked, which opens the
        ' SearchModalPop1 modal listing the organisation's contractors.
        page = o.Site.PostBack(Report, page, New Dictionary(Of String, String) From {{C & "SearchContractorPopUp$imgSearch.x", "1"}, {C & "SearchContractorPopUp$imgSearch.y", "1"}})
        Assert.Contains("Contractor List", page)
        Assert.Contains(">Alpha Builders</a>", page)
        Assert.Contains(">Beta Works</a>", page)
        ' The search text "beta" finds "Beta Works" regardless of case and leaves Alpha Builders
        ' out.
        page = o.Site.PostBack(Report, page, New Dictionary(Of String, String) From {{C & "SearchModalPop1$txtSearch", "beta"}, {C & "SearchModalPop1$imgSearch.x", "1"}, {C & "SearchModalPop1$imgSearch.y", "1"}})
        Assert.Contains(">Beta Works</a>", page)
        Assert.DoesNotContain(">Alpha Builders</a>", page)
        ' The search text is posted again with the first row's name button as target, so the pick
        ' acts on the filtered list.
        page = o.Site.PostBack(Report, page, New Dictionary(Of String, String) From {{C & "SearchModalPop1$txtSearch", "beta"}}, SiteClient.PostBackTarget(page, "SearchModalPop1$DataListSearch$ctl00$btnGridName"))
        Assert.Contains("value=""Beta Works""", page)
        ' The title joins three parts with |, the middle one being Cont2's key and the last its
        ' name.
        Assert.Contains("title=""3|" & o.Cont2 & "|Beta Works""", page)
        ' A search matching nothing shows "Data not available" instead of rows.
        Dim none = o.Site.PostBack(Report, page, New Dictionary(Of String, String) From {{C & "SearchModalPop1$txtSearch", "zzz"}, {C & "SearchModalPop1$imgSearch.x", "1"}, {C & "SearchModalPop1$imgSearch.y", "1"}})
        Assert.Contains("Data not available", none)
    End Sub

    ''' <summary>The modal's search opened from one of the page's search controls, then the row named text picked.</summary>
    Private Shared Function Pick(o As Org, report As String, page As String, control As String, text As String) As String
        page = o.Site.PostBack(report, page, New Dictionary(Of String, String) From {{C & control & "$imgSearch.x", "1"}, {C & control & "$imgSearch.y", "1"}})
        ' Finds the result row whose link text is exactly text and captures its ctlNN part,
        ' allowing an optional numeric suffix on the element id; an empty capture fails at once
        ' rather than posting a bad target.
        Dim row = Regex.Match(page, "SearchModalPop1_DataListSearch_(ctl\d+)_btnGridName(_\d+)?""[^>]*>" & text & "<").Groups(1).Value
        Assert.NotEqual("", row)
        ' Posting with that row's name button as event target picks the row; no other fields are
        ' needed.
        Return o.Site.PostBack(report, page, New Dictionary(Of String, String), C & "SearchModalPop1$DataListSearch$" & row & "$btnGridName")
    End Function

    <Fact>
    Public Sub SearchPopupPicksProjectContractorAndTheirWorkOrder()
        Dim o As New Org()
        Const Report As String = "RABillReport.aspx"
        ' WO/B/1 is for Tower B and Alpha Builders, WO/A/1 for Tower A and the same contractor, so
        ' only the project tells them apart.
        Dim wo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Project_Id, Contractor_Id) VALUES ('WO/B/1', @P, @C); SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@P", o.Proj2, "@C", o.Cont1))
        Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Project_Id, Contractor_Id) VALUES ('WO/A/1', @P, @C)", "@P", o.Proj1, "@C", o.Cont1)
        ' Both headers get a detail row, so the chosen project alone decides which work order is
        ' listed.
        Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No) SELECT WO_No FROM HighriseContracting..WO_Header WHERE Project_Id IN (@P1, @P2)", "@P1", o.Proj1, "@P2", o.Proj2)
        ' Picks are chained: each post carries the page holding the earlier picks, so the work
        ' order search sees Tower B and Alpha Builders together.
        Dim page = Pick(o, Report, o.Site.GetPage(Report), "SearchPopupProject", "Tower B")
        Assert.Contains("title=""1|" & o.Proj2 & "|Tower B""", page)
        page = Pick(o, Report, page, "SearchPopContractor", "Alpha Builders")
        Assert.Contains("title=""3|" & o.Cont1 & "|Alpha Builders""", page)
        page = o.Site.PostBack(Report, page, New Dictionary(Of String, String) From {{C & "SearchPopWorkOrder$imgSearch.x", "1"}, {C & "SearchPopWorkOrder$imgSearch.y", "1"}})
        Assert.Contains("Work Order List", page)
        Assert.Contains(">WO/B/1</a>", page)
        Assert.DoesNotContain("WO/A/1", page)
        page = Pick(o, Report, page, "SearchPopWorkOrder", "WO/B/1")
        ' The title of the picked work order carries its WO_No as the middle part.
        Assert.Contains("title=""27|" & wo & "|WO/B/1""", page)
    End Sub

    <Fact>
    Public Sub SearchPopupPagesALongList()
        Dim o As New Org()
        Const Report As String = "ContractorPaymentReport.aspx"
        For i = 1 To 11
            ' Gamma 01 to Gamma 11 join Alpha Builders and Beta Works, thirteen contractors in
            ' all; the two-digit format keeps name order numeric, since "Gamma 10" would otherwise
            ' sort before "Gamma 2".
            Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, @N)", "@G", o.User.GUID, "@N", "Gamma " & i.ToString("00"))
        Next
        Dim page = o.Site.GetPage(Report)
        page = o.Site.PostBack(Report, page, New Dictionary(Of String, String) From {{C & "SearchContractorPopUp$imgSearch.x", "1"}, {C & "SearchContractorPopUp$imgSearch.y", "1"}})
        ' The first page is expected to end at Gamma 08, which fits ten rows in name order: Alpha,
        ' Beta and Gamma 01 to 08.
        Assert.Contains(">Gamma 08</a>", page)
        Assert.DoesNotContain(">Gamma 09</a>", page)
        ' The pager's next link moves to the second page, expected to hold Gamma 09 to 11 without
        ' the first page's Alpha Builders.
        page = o.Site.PostBack(Report, page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "SearchModalPop1$GridViewPager$lnkNext"))
        Assert.Contains(">Gamma 09</a>", page)
        Assert.Contains(">Gamma 11</a>", page)
        Assert.DoesNotContain(">Alpha Builders</a>", page)
    End Sub

End Class
