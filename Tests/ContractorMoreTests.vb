Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' Contractors (issue 8, second part): ContractorInsurance.aspx, accountslinkages.aspx and the search popup, through the running site.
Public Class ContractorMoreTests

    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with two contractors, two projects and an own policy type.</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        Public ReadOnly Cont1 As Integer, Cont2 As Integer, Proj1 As Integer, Proj2 As Integer, PolicyType As Integer, LibNo As Integer

        Public Sub New()
            Dim g = User.GUID
            LibNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
            Cont1 = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            Cont2 = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Beta Works'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            Proj1 = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower A', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", LibNo))
            Proj2 = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower B', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", LibNo))
            PolicyType = CInt(Scalar("INSERT INTO HighriseContracting..Policy_Type (GUID, RefType, Policy_Type) VALUES (@G, 1, 'Site Liability'); SELECT MAX(PolicyType_Id) FROM HighriseContracting..Policy_Type WHERE GUID = @G", "@G", g))
            Site = User.SignedIn()
        End Sub

        Public Function Policy(docId As Integer, column As String) As Object
            Return Scalar("SELECT " & column & " FROM HighriseContracting..Insurance_Details WHERE Doc_Id = @D", "@D", docId)
        End Function

        Public Function Policies() As Integer
            Return CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Insurance_Details WHERE Cont_no = @C", "@C", Cont1))
        End Function
    End Class

    Private Shared Function Alert(text As String) As String
        Return "text:'" & text & "'"
    End Function

    ' ---------- ContractorInsurance.aspx ----------

    Private Const Insurance As String = "ContractorInsurance.aspx"

    ''' <summary>The insurance form's fields as the browser posts them.</summary>
    Private Shared Function InsuranceForm(o As Org, Optional policyNo As String = Nothing, Optional docId As Integer = 0, Optional start As String = "01/04/2026",
                                          Optional [end] As String = "31/03/2027", Optional location As String = "Pune", Optional proj As Integer = -1) As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String) From {
            {C & "ddlContracting", CStr(o.Cont1)}, {C & "ddlproject", CStr(If(proj = -1, o.Proj1, proj))}, {C & "ddlpolicytype", CStr(o.PolicyType)},
            {C & "txtFromDate", start}, {C & "txtToDate", [end]}, {C & "txtnoofperson", "12"}, {C & "ddlworkingstatus", "0"},
            {C & "txtlocation", location}, {C & "txtremark", "cover"}, {C & "rbdstartend", "0"}, {C & "txtprintfromdate", "01/01/2026"},
            {C & "txtprinttodate", "31/12/2026"}, {C & "ddlPringPolicystatus", "-1"}, {C & "ddlprintworkingStatus", "-1"}}
        If policyNo IsNot Nothing Then f(C & "txtPolicyno") = policyNo
        f(C & "ddlpolicyNo") = CStr(docId)
        Return f
    End Function

    ''' <summary>Contractor and project chosen (the project's change lists the policies), then New and Save.</summary>
    Private Shared Function EnterPolicy(o As Org, policyNo As String, Optional start As String = "01/04/2026") As String
        Dim page = o.Site.GetPage(Insurance)
        page = o.Site.PostBack(Insurance, page, InsuranceForm(o), C & "ddlproject")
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
        Dim docId = CInt(Scalar("SELECT MAX(Doc_Id) FROM HighriseContracting..Insurance_Details WHERE Cont_no = @C", "@C", o.Cont1))
        Assert.Equal("POL-1", CStr(o.Policy(docId, "policy_no")))
        Assert.Equal(New DateTime(2027, 3, 31), CDate(o.Policy(docId, "Policy_End")))
        Assert.Equal(o.Proj1, CInt(o.Policy(docId, "Proj_no")))
        EnterPolicy(o, "POL-2")

        ' Open: the project lists both policies; picking one fills the form; saving updates it in place.
        page = o.Site.GetPage(Insurance)
        page = o.Site.PostBack(Insurance, page, InsuranceForm(o), C & "ddlproject")
        Assert.Contains(">POL-1<", page)
        Assert.Contains(">POL-2<", page)
        page = o.Site.PostBack(Insurance, page, InsuranceForm(o, docId:=docId), C & "ddlpolicyNo")
        Assert.Contains("value=""Pune""", page)
        Assert.Contains("value=""31/03/2027""", page)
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
        page = o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o)) From {{C & "imgbtnsave", "Save"}})
        Assert.Contains(Alert("Please Select Policy No"), page)
        Assert.Equal(0, o.Policies())
    End Sub

    <Fact>
    Public Sub InsurancePrintOpensTheReportWithThePageSelection()
        Dim o As New Org()
        Dim page = EnterPolicy(o, "POL-P")
        page = o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o)) From {{C & "btnPrint", "Print"}})
        Dim url = Regex.Match(page, "window.open\('([^']*)'").Groups(1).Value.Replace("\u0026", "&")
        Assert.StartsWith("ViewContractorReport.aspx?FileName=ContractorInsurance&SelectionFormulas=", url)
        Dim formula = Uri.UnescapeDataString(Regex.Match(url, "SelectionFormulas=([^&]*)").Groups(1).Value).Replace("+", " ")
        Assert.Contains("{Insurance_Details.Cont_no}=" & o.Cont1 & " AND {Insurance_Details.Proj_no} =" & o.Proj1, formula)
        Assert.Contains("{Insurance_Details.Policy_Start}) in date(2026,1 ,1) to date(2026,12 ,31)", formula)
        Dim report = o.Site.GetPage(url)
        Assert.Contains("Insurance_Details.rpt", report)
        Assert.Contains("rptContractor = &#39;Alpha Builders&#39;", report)
    End Sub

    <Fact>
    Public Sub InsuranceExcelWritesTheFilteredPoliciesAndSaysWhenThereAreNone()
        Dim o As New Org()
        EnterPolicy(o, "POL-X1")
        Dim page = EnterPolicy(o, "POL-X2", start:="01/02/2026")
        EnterPolicy(o, "POL-OUT", start:="01/02/2025")
        page = o.Site.PostBack(Insurance, page, New Dictionary(Of String, String)(InsuranceForm(o)) From {{C & "btnExcel", "Excel"}})
        Dim file = Regex.Match(page, """FileNmae"":""Temp/([^""]+)""").Groups(1).Value
        Assert.NotEqual("", file)
        Assert.True(IO.File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "Web", "Temp", file)), page)
        Dim form = InsuranceForm(o)
        form(C & "ddlPringPolicystatus") = "2"
        form(C & "btnExcel") = "Excel"
        Dim none = o.Site.PostBack(Insurance, page, form)
        Assert.Contains("""ClientMessage"":""No Record""", none)
    End Sub

End Class
