Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Masters (issue 9): taxschemes.aspx (organisation types, service tax schemes and their account links), through the running site.
Public Class TaxSchemesTests

    Private Const Page As String = "taxschemes.aspx"
    Private Const C As String = "ctl00$contentMain$"
    Private Const ST As String = C & "TabContainer1$TabPanel1$"
    Private Const AL As String = C & "TabContainer1$TabPanel2$"

    ''' <summary>A signed-in user of a new organisation with a company of three accounts and, when asked, an organisation type
    ''' with one scheme.</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        Public ReadOnly CompanyNo As Integer, TypeName As String, SchemeName As String
        Public ReadOnly Accounts As New Dictionary(Of String, Integer)

        Public Sub New(Optional withScheme As Boolean = True)
            Dim g = User.GUID
            TypeName = "Trust " & g
            SchemeName = "Half " & g
            CompanyNo = CInt(Scalar("INSERT INTO Accounts..Company (GUID, Name) VALUES (@G, 'Builders'); SELECT MAX(Company_No) FROM Accounts..Company WHERE GUID = @G", "@G", g))
            For Each name In {"ST Payable", "ST Input", "ST Provision"}
                Accounts(name) = CInt(Scalar("INSERT INTO Accounts..Account (Company_No, Group_No, Account_Name) VALUES (@Co, 0, @N); SELECT MAX(Account_NO) FROM Accounts..Account WHERE Company_No = @Co", "@Co", CompanyNo, "@N", name))
            Next
            If withScheme Then
                Scalar("INSERT INTO HighriseContracting..Organization_Type (Organization_Type_ID, Organization_Type, Remark, GUID) SELECT MAX(Organization_Type_ID) + 1, @T, 'charitable', @G FROM HighriseContracting..Organization_Type;" &
                       "INSERT INTO HighriseContracting..ServiceTax_Scheme (GUID, Organization_Type_ID, ServiceTax_Scheme, ServiceProvider_Contribution, ServiceReceiver_Contribution, Remark, Status) " &
                       "SELECT @G, Organization_Type_ID, @S, 25, 75, 'quarter', 1 FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@T", TypeName, "@G", g, "@S", SchemeName)
            End If
            Site = User.SignedIn()
        End Sub

        Public ReadOnly Property TypeId As Integer
            Get
                Return CInt(Scalar("SELECT Organization_Type_ID FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", User.GUID))
            End Get
        End Property

        Public ReadOnly Property SchemeId As Integer
            Get
                Return CInt(Scalar("SELECT MAX(ServiceTax_Scheme_ID) FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G", "@G", User.GUID))
            End Get
        End Property

        Public Function Post(pageText As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            Return Site.PostBack(Page, pageText, fields, target)
        End Function

        ''' <summary>Selects the tree node with this text (the root: "Organization Type").</summary>
        Public Function SelectNode(pageText As String, text As String) As String
            Dim path = Regex.Match(WebUtility.HtmlDecode(pageText), "tvOrganizationType','(sel\|[\d_]+)'\)"">" & Regex.Escape(text) & "<").Groups(1).Value
            Assert.True(path <> "", "no node " & text & " on " & Site.LastUrl.ToString() & ": " & Regex.Match(pageText, "\[MSG:[^\]]*").Value)
            Return Post(pageText, New Dictionary(Of String, String) From {{"__EVENTARGUMENT", path}}, C & "tvOrganizationType")
        End Function

        ''' <summary>The tree, then the scheme node (its type opened first).</summary>
        Public Function OpenScheme() As String
            Return SelectNode(SelectNode(Site.GetPage(Page), TypeName), SchemeName)
        End Function
    End Class

    Private Shared Function Alert(text As String) As String
        Return "text:'" & text
    End Function

    ''' <summary>Whether the tree has a node with this text.</summary>
    Private Shared Function InTree(pageText As String, text As String) As Boolean
        Return Regex.IsMatch(WebUtility.HtmlDecode(pageText), "tvOrganizationType','sel\|[\d_]+'\)"">" & Regex.Escape(text) & "<")
    End Function

    Private Shared Function InputValue(pageText As String, id As String) As String
        Dim input = Regex.Match(pageText, "<input[^>]*name=""[^""]*\$" & id & """[^>]*>").Value
        Return WebUtility.HtmlDecode(Regex.Match(input, "value=""([^""]*)""").Groups(1).Value)
    End Function

    <Fact>
    Public Sub TreeListsTheTypesWithTheirSchemesAndShowsWhatIsSelected()
        Dim o As New Org()
        Dim tree = o.Site.GetPage(Page)
        Assert.Contains(">Individual<", tree)
        Assert.Contains(">" & o.TypeName & "<", tree)
        Assert.Contains(">" & o.SchemeName & "<", tree)
        Dim type = o.SelectNode(tree, o.TypeName)
        Assert.Equal("charitable", InputValue(type, "txtRemarkOT"))
        Dim scheme = o.SelectNode(type, o.SchemeName)
        Assert.Matches("lblServiceTaxSchemeName"">" & o.TypeName & "-(&gt;|>)" & o.SchemeName, scheme)
        Assert.Equal("25", InputValue(scheme, "txtServiceProvider"))
        Assert.Equal("75", InputValue(scheme, "txtServiceReceiver"))
    End Sub

    <Fact>
    Public Sub OrganisationTypeIsSavedAndADescriptionIsRequired()
        Dim o As New Org(False)
        Dim root = o.SelectNode(o.Site.GetPage(Page), "Organization Type")
        Dim empty = o.Post(root, New Dictionary(Of String, String) From {{C & "txtDescriptionOT", ""}, {C & "btnSaveOT", "Save"}})
        Assert.Contains(Alert("Please enter Description"), empty)
        Dim saved = o.Post(root, New Dictionary(Of String, String) From {{C & "txtDescriptionOT", o.TypeName}, {C & "txtRemarkOT", "new"}, {C & "btnSaveOT", "Save"}})
        Assert.Contains(Alert("Record Saved Successfully!!!"), saved)
        Assert.Contains(">" & o.TypeName & "<", saved)
        Dim renamed = o.Post(o.SelectNode(saved, o.TypeName), New Dictionary(Of String, String) From {{C & "txtDescriptionOT", o.TypeName & "x"}, {C & "txtRemarkOT", "renamed"}, {C & "btnSaveOT", "Save"}})
        Assert.Contains(">" & o.TypeName & "x<", renamed)
        Assert.Equal("renamed", Scalar("SELECT Remark FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", o.User.GUID))
    End Sub

    <Fact>
    Public Sub OrganisationTypeWithSchemesIsNotDeletedAndWithoutIsDeleted()
        Dim o As New Org()
        Dim type = o.SelectNode(o.Site.GetPage(Page), o.TypeName)
        Dim refused = o.Post(type, New Dictionary(Of String, String) From {{C & "btnDeleteOT", "Delete"}, {"confirm_value", "Yes"}})
        Assert.Contains("Organization Type has Tax Schemes, it cannot be deleted", refused)
        Scalar("DELETE FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G", "@G", o.User.GUID)
        o.Post(type, New Dictionary(Of String, String) From {{C & "btnDeleteOT", "Delete"}, {"confirm_value", "No"}})
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", o.User.GUID)))
        Dim deleted = o.Post(type, New Dictionary(Of String, String) From {{C & "btnDeleteOT", "Delete"}, {"confirm_value", "Yes"}})
        Assert.False(InTree(deleted, o.TypeName))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub SchemeIsAddedUnderTheTypeAndUpdatedAndItsContributionsAreRequired()
        Dim o As New Org()
        Dim added = o.Post(o.SelectNode(o.Site.GetPage(Page), o.TypeName), New Dictionary(Of String, String) From {{C & "btnAddST", "Add Tax Scheme"}})
        Dim missing = o.Post(added, New Dictionary(Of String, String) From {{ST & "txtDescriptionST", "Full"}, {ST & "txtServiceProvider", ""}, {ST & "btnSaveST", "Save"}})
        Assert.Contains(Alert("Please enter Service Provider"), missing)
        Dim saved = o.Post(added, New Dictionary(Of String, String) From {{ST & "txtDescriptionST", "Full"}, {ST & "txtServiceProvider", "0"}, {ST & "txtServiceReceiver", "100"}, {ST & "txtRemarkST", "all"}, {ST & "btnSaveST", "Save"}})
        Assert.Contains(Alert("Record Saved Successfully!!!"), saved)
        Assert.Contains(">Full<", saved)
        Assert.Equal(100.0, CDbl(Scalar("SELECT ServiceReceiver_Contribution FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G AND ServiceTax_Scheme = 'Full' AND Organization_Type_ID = @T", "@G", o.User.GUID, "@T", o.TypeId)))
        Dim updated = o.Post(o.SelectNode(saved, "Full"), New Dictionary(Of String, String) From {{ST & "txtDescriptionST", "Full"}, {ST & "txtServiceProvider", "10"}, {ST & "txtServiceReceiver", "90"}, {ST & "txtRemarkST", "all"}, {ST & "btnSaveST", "Save"}})
        Assert.Contains(Alert("Record Saved Successfully!!!"), updated)
        Assert.Equal(10.0, CDbl(Scalar("SELECT ServiceProvider_Contribution FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G AND ServiceTax_Scheme = 'Full'", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub SchemeIsDeletedUnlessAWorkOrderUsesIt()
        Dim o As New Org()
        Dim scheme = o.OpenScheme()
        Scalar("INSERT INTO HighriseContracting..WO_Header (Contractor_Id, Project_Id, ServiceTax_Scheme_ID) VALUES (0, 0, @S)", "@S", o.SchemeId)
        Dim refused = o.Post(scheme, New Dictionary(Of String, String) From {{ST & "btnDeleteST", "Delete"}, {"confirm_value", "Yes"}})
        Assert.Contains("Tax Scheme is used in Work Orders, it cannot be deleted", refused)
        Scalar("DELETE FROM HighriseContracting..WO_Header WHERE ServiceTax_Scheme_ID = @S", "@S", o.SchemeId)
        Dim deleted = o.Post(scheme, New Dictionary(Of String, String) From {{ST & "btnDeleteST", "Delete"}, {"confirm_value", "Yes"}})
        Assert.False(InTree(deleted, o.SchemeName))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub InvalidatedSchemeLeavesTheTreeAndStays()
        Dim o As New Org()
        Dim invalidated = o.Post(o.OpenScheme(), New Dictionary(Of String, String) From {{ST & "btnInvalidate", "Invalidate"}, {"confirm_value", "Yes"}})
        Assert.False(InTree(invalidated, o.SchemeName))
        Assert.Equal(0, CInt(Scalar("SELECT Status FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub AccountLinkIsSavedPerBillTypeAndShownAgainOnlyForASchemeNode()
        Dim o As New Org()
        Dim scheme = o.OpenScheme()
        Assert.Contains(">Builders<", scheme)
        Dim fields As New Dictionary(Of String, String) From {{AL & "ddlCompany", CStr(o.CompanyNo)}, {AL & "rbBill", "1"}, {AL & "btnSaveSTAccLink", "Save"}}
        For Each ddl In {"ddlCessTaxAcc_Provider", "ddlHCessTaxAcc_Provider", "ddlSBCTaxAcc_Provider", "ddlkkcServiceProvider", "ddlCessTaxAcc_Receiver", "ddlHCessTaxAcc_Receiver",
                         "ddlSBCTaxAcc_Receiver", "ddlKKCServiceReceiver", "ddlCessTaxAcc_Provision", "ddlHCessTaxAcc_Provision", "ddlSBCTaxAcc_Provision", "ddlkkcServicetaxProvision"}
            fields(AL & ddl) = "0"
        Next
        fields(AL & "ddlServiceTaxAcc_Provider") = CStr(o.Accounts("ST Payable"))
        fields(AL & "ddlServiceTaxAcc_Receiver") = CStr(o.Accounts("ST Input"))
        fields(AL & "ddlServiceTaxAcc_Provision") = CStr(o.Accounts("ST Provision"))
        Dim saved = o.Post(scheme, fields)
        Assert.Contains(Alert("Record Saved Successfully!!!"), saved)
        Assert.Equal(o.Accounts("ST Input"), CInt(Scalar("SELECT ServiceTaxAcc_Receiver FROM HighriseContracting..ServiceTaxSchemes_AccLink WHERE Company_No = @Co AND ServiceTax_Scheme_ID = @S AND Type = 1", "@Co", o.CompanyNo, "@S", o.SchemeId)))
        Dim again = o.OpenScheme()
        Assert.Matches("ddlServiceTaxAcc_Receiver""[^>]*>\s*<option value=""0"">Select</option>(\s*<option[^>]*>[^<]*</option>)*?\s*<option selected=""selected"" value=""" & o.Accounts("ST Input") & """", again)
        Dim type = o.SelectNode(o.Site.GetPage(Page), o.TypeName)
        fields(AL & "rbBill") = "2"
        Dim wrongNode = o.Post(type, fields)
        Assert.Contains(Alert("Please Select Proper node"), wrongNode)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..ServiceTaxSchemes_AccLink WHERE Company_No = @Co AND Type = 2", "@Co", o.CompanyNo)))
    End Sub

End Class
