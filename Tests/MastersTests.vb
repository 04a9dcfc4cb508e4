' Drives three pages of the running site and checks both the returned HTML and the database:
' organisation types with their service tax schemes and account links, payment-schedule templates,
' and the contractor report pages with their viewer. Each test makes its own TestUser, and every
' row it seeds or queries through Scalar is keyed by that user's GUID or by numbers read back
' through it, so tests do not see each other's data. A test first inserts rows, then signs in,
' then chains requests. The page text returned by one GetPage or PostBack is what the next
' PostBack is given, so the order of steps decides which page state a post starts from. The Org
' helper gathers the seeding, the tree-node selection and the scheme lookups that the tax scheme
' tests share.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Masters: taxschemes.aspx (organisation types, service tax schemes and their account links), through the running site.
Public Class TaxSchemesTests

    ''' <summary>
    ''' Used both by GetPage and by every Org.Post, so all postbacks in these tests go to this one
    ''' page.
    ''' </summary>
    Private Const Page As String = "taxschemes.aspx"
    ''' <summary>
    ''' Prefix put before every server-control name in posted fields and event targets.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"
    ''' <summary>
    ''' Scheme fields sit under the first tab panel and account-link fields (AL) under the second,
    ''' so their posted names need the longer prefixes.
    ''' </summary>
    Private Const ST As String = C & "TabContainer1$TabPanel1$"
    Private Const AL As String = C & "TabContainer1$TabPanel2$"

    ''' <summary>A signed-in user of a new organisation with a company of three accounts and, when asked, an organisation type
    ''' with one scheme.</summary>
    Private Class Org
        ''' <summary>
        ''' A fresh user per Org; its GUID names the type and scheme and keys every insert and
        ''' lookup below.
        ''' </summary>
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        Public ReadOnly CompanyNo As Integer, TypeName As String, SchemeName As String
        ''' <summary>
        ''' Account name to account number, filled by the constructor for the three accounts it
        ''' creates.
        ''' </summary>
        Public ReadOnly Accounts As New Dictionary(Of String, Integer)

        ''' <summary>
        ''' All rows are inserted before Site is set by signing in, so the first page the test loads
        ''' already has them. Pass False when the test creates the organisation type through the
        ''' page itself.
        ''' </summary>
        Public Sub New(Optional withScheme As Boolean = True)
            Dim g = User.GUID
            TypeName = "Trust " & g
            SchemeName = "Half " & g
            ' The insert and the read-back run in one batch. Because the GUID is new,
            ' MAX(Company_No) for it is the row just inserted.
            CompanyNo = CInt(Scalar("INSERT INTO Accounts..Company (GUID, Name) VALUES (@G, 'Builders'); SELECT MAX(Company_No) FROM Accounts..Company WHERE GUID = @G", "@G", g))
            For Each name In {"ST Payable", "ST Input", "ST Provision"}
                ' The same read-back trick per company gives each account's number. Group_No is
                ' fixed at 0.
                Accounts(name) = CInt(Scalar("INSERT INTO Accounts..Account (Company_No, Group_No, Account_Name) VALUES (@Co, 0, @N); SELECT MAX(Account_NO) FROM Accounts..Account WHERE Company_No = @Co", "@Co", CompanyNo, "@N", name))
            Next
            If withScheme Then
                ' The type insert supplies its own ID as the table-wide MAX + 1 (a table whose
                ' highest ID is 41 gets 42). The scheme insert then finds that type by GUID and
                ' stores contributions of 25 and 75 with Status 1.
                Scalar("INSERT INTO HighriseContracting..Organization_Type (Organization_Type_ID, Organization_Type, Remark, GUID) SELECT MAX(Organization_Type_ID) + 1, @T, 'charitable', @G FROM HighriseContracting..Organization_Type;" &
                       "INSERT INTO HighriseContracting..ServiceTax_Scheme (GUID, Organization_Type_ID, ServiceTax_Scheme, ServiceProvider_Contribution, ServiceReceiver_Contribution, Remark, Status) " &
                       "SELECT @G, Organization_Type_ID, @S, 25, 75, 'quarter', 1 FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@T", TypeName, "@G", g, "@S", SchemeName)
            End If
            Site = User.SignedIn()
        End Sub

        ''' <summary>
        ''' Read from the database on each use, by GUID.
        ''' </summary>
        Public ReadOnly Property TypeId As Integer
            Get
                Return CInt(Scalar("SELECT Organization_Type_ID FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", User.GUID))
            End Get
        End Property

        Public ReadOnly Property SchemeId As Integer
            Get
                ' MAX picks the highest ID when more than one scheme row carries this GUID.
                Return CInt(Scalar("SELECT MAX(ServiceTax_Scheme_ID) FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G", "@G", User.GUID))
            End Get
        End Property

        Public Function Post(pageText As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            Return Site.PostBack(Page, pageText, fields, target)
        End Function

        ''' <summary>Selects the tree node with this text (the root: "Organization Type").</summary>
        Public Function SelectNode(pageText As String, text As String) As String
            ' Works on decoded HTML and captures the tree's postback argument, such as "sel|0_1"
            ' from a link ending tvOrganizationType','sel|0_1')">Trust abc<. The text is
            ' regex-escaped and must be followed by "<", so a node whose text only starts with it,
            ' like a renamed "…x" type, does not match.
            Dim path = Regex.Match(WebUtility.HtmlDecode(pageText), "tvOrganizationType','(sel\|[\d_]+)'\)"">" & Regex.Escape(text) & "<").Groups(1).Value
            ' On failure the message carries the last URL and any "[MSG:" marker from the page, to
            ' show where navigation went.
            Assert.True(path <> "", "no node " & text & " on " & Site.LastUrl.ToString() & ": " & Regex.Match(pageText, "\[MSG:[^\]]*").Value)
            ' Posts the tree itself as the event target with the captured argument, which selects
            ' that node.
            Return Post(pageText, New Dictionary(Of String, String) From {{"__EVENTARGUMENT", path}}, C & "tvOrganizationType")
        End Function

        ''' <summary>The tree, then the scheme node (its type opened first).</summary>
        Public Function OpenScheme() As String
            ' The inner call selects the type on a fresh page, and its result is the page in which
            ' the scheme node is then looked for.
            Return SelectNode(SelectNode(Site.GetPage(Page), TypeName), SchemeName)
        End Function
    End Class

    ''' <summary>
    ''' Alert text in responses appears after text:' (see the delete message in the template tests).
    ''' Leaving off the closing quote lets a call match a message as written.
    ''' </summary>
    Private Shared Function Alert(text As String) As String
        Return "text:'" & text
    End Function

    ''' <summary>Whether the tree has a node with this text.</summary>
    Private Shared Function InTree(pageText As String, text As String) As Boolean
        ' The same pattern as SelectNode without the capture, so it only says whether the node
        ' link exists.
        Return Regex.IsMatch(WebUtility.HtmlDecode(pageText), "tvOrganizationType','sel\|[\d_]+'\)"">" & Regex.Escape(text) & "<")
    End Function

    Private Shared Function InputValue(pageText As String, id As String) As String
        ' Matches the first input whose name ends in "$" plus id, so the container prefix does not
        ' need to be known.
        Dim input = Regex.Match(pageText, "<input[^>]*name=""[^""]*\$" & id & """[^>]*>").Value
        ' Returns the decoded value attribute, or an empty string when the input or its value is
        ' absent.
        Return WebUtility.HtmlDecode(Regex.Match(input, "value=""([^""]*)""").Groups(1).Value)
    End Function

    <Fact>
    Public Sub TreeListsTheTypesWithTheirSchemesAndShowsWhatIsSelected()
        Dim o As New Org()
        Dim tree = o.Site.GetPage(Page)
        ' "Individual" is not seeded here, so the tree also lists types this test did not create.
        Assert.Contains(">Individual<", tree)
        Assert.Contains(">" & o.TypeName & "<", tree)
        Assert.Contains(">" & o.SchemeName & "<", tree)
        Dim type = o.SelectNode(tree, o.TypeName)
        Assert.Equal("charitable", InputValue(type, "txtRemarkOT"))
        Dim scheme = o.SelectNode(type, o.SchemeName)
        ' The label shows type and scheme joined by an arrow, which may come back encoded as &gt;
        ' or raw.
        Assert.Matches("lblServiceTaxSchemeName"">" & o.TypeName & "-(&gt;|>)" & o.SchemeName, scheme)
        Assert.Equal("25", InputValue(scheme, "txtServiceProvider"))
        Assert.Equal("75", InputValue(scheme, "txtServiceReceiver"))
    End Sub

    <Fact>
    Public Sub OrganisationTypeIsSavedAndADescriptionIsRequired()
        ' No type or scheme is seeded: the type is created through the page.
        Dim o As New Org(False)
        ' The root node has to be selected before the type form accepts a save.
        Dim root = o.SelectNode(o.Site.GetPage(Page), "Organization Type")
        Dim empty = o.Post(root, New Dictionary(Of String, String) From {{C & "txtDescriptionOT", ""}, {C & "btnSaveOT", "Save"}})
        Assert.Contains(Alert("Please enter Description"), empty)
        ' Posted against the root page again, not against the alert page, so the save starts from
        ' the same state as the empty attempt.
        Dim saved = o.Post(root, New Dictionary(Of String, String) From {{C & "txtDescriptionOT", o.TypeName}, {C & "txtRemarkOT", "new"}, {C & "btnSaveOT", "Save"}})
        Assert.Contains(Alert("Record Saved Successfully!!!"), saved)
        Assert.Contains(">" & o.TypeName & "<", saved)
        ' Saving with the existing type selected must rename that row, not add a second one. The
        ' remark check below reads the type row by GUID.
        Dim renamed = o.Post(o.SelectNode(saved, o.TypeName), New Dictionary(Of String, String) From {{C & "txtDescriptionOT", o.TypeName & "x"}, {C & "txtRemarkOT", "renamed"}, {C & "btnSaveOT", "Save"}})
        Assert.Contains(">" & o.TypeName & "x<", renamed)
        Assert.Equal("renamed", Scalar("SELECT Remark FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", o.User.GUID))
    End Sub

    <Fact>
    Public Sub OrganisationTypeWithSchemesIsNotDeletedAndWithoutIsDeleted()
        Dim o As New Org()
        Dim type = o.SelectNode(o.Site.GetPage(Page), o.TypeName)
        ' confirm_value stands for the user's answer to the delete confirmation. Here the seeded
        ' scheme blocks the delete.
        Dim refused = o.Post(type, New Dictionary(Of String, String) From {{C & "btnDeleteOT", "Delete"}, {"confirm_value", "Yes"}})
        Assert.Contains("Organization Type has Tax Schemes, it cannot be deleted", refused)
        ' Removing the scheme straight from the database clears the only obstacle to the delete.
        Scalar("DELETE FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G", "@G", o.User.GUID)
        ' Answering "No" must leave the row in place, which the count of 1 checks.
        o.Post(type, New Dictionary(Of String, String) From {{C & "btnDeleteOT", "Delete"}, {"confirm_value", "No"}})
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", o.User.GUID)))
        ' Posted from the same type page as the refused attempt.
        Dim deleted = o.Post(type, New Dictionary(Of String, String) From {{C & "btnDeleteOT", "Delete"}, {"confirm_value", "Yes"}})
        Assert.False(InTree(deleted, o.TypeName))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub SchemeIsAddedUnderTheTypeAndUpdatedAndItsContributionsAreRequired()
        Dim o As New Org()
        ' Clicking Add on a selected type opens an empty scheme form under that type.
        Dim added = o.Post(o.SelectNode(o.Site.GetPage(Page), o.TypeName), New Dictionary(Of String, String) From {{C & "btnAddST", "Add Tax Scheme"}})
        ' An empty provider contribution with a filled description must be refused by name.
        Dim missing = o.Post(added, New Dictionary(Of String, String) From {{ST & "txtDescriptionST", "Full"}, {ST & "txtServiceProvider", ""}, {ST & "btnSaveST", "Save"}})
        Assert.Contains(Alert("Please enter Service Provider"), missing)
        Dim saved = o.Post(added, New Dictionary(Of String, String) From {{ST & "txtDescriptionST", "Full"}, {ST & "txtServiceProvider", "0"}, {ST & "txtServiceReceiver", "100"}, {ST & "txtRemarkST", "all"}, {ST & "btnSaveST", "Save"}})
        Assert.Contains(Alert("Record Saved Successfully!!!"), saved)
        Assert.Contains(">Full<", saved)
        ' The query filters by TypeId, so it checks that the new scheme was linked to the selected
        ' type.
        Assert.Equal(100.0, CDbl(Scalar("SELECT ServiceReceiver_Contribution FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G AND ServiceTax_Scheme = 'Full' AND Organization_Type_ID = @T", "@G", o.User.GUID, "@T", o.TypeId)))
        ' Selecting the new "Full" node first makes the save update it: provider 0→10, receiver
        ' 100→90.
        Dim updated = o.Post(o.SelectNode(saved, "Full"), New Dictionary(Of String, String) From {{ST & "txtDescriptionST", "Full"}, {ST & "txtServiceProvider", "10"}, {ST & "txtServiceReceiver", "90"}, {ST & "txtRemarkST", "all"}, {ST & "btnSaveST", "Save"}})
        Assert.Contains(Alert("Record Saved Successfully!!!"), updated)
        Assert.Equal(10.0, CDbl(Scalar("SELECT ServiceProvider_Contribution FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G AND ServiceTax_Scheme = 'Full'", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub SchemeIsDeletedUnlessAWorkOrderUsesIt()
        Dim o As New Org()
        Dim scheme = o.OpenScheme()
        ' A work-order header pointing at the scheme is what makes the delete refuse. Contractor
        ' and project are 0.
        Scalar("INSERT INTO HighriseContracting..WO_Header (Contractor_Id, Project_Id, ServiceTax_Scheme_ID) VALUES (0, 0, @S)", "@S", o.SchemeId)
        Dim refused = o.Post(scheme, New Dictionary(Of String, String) From {{ST & "btnDeleteST", "Delete"}, {"confirm_value", "Yes"}})
        Assert.Contains("Tax Scheme is used in Work Orders, it cannot be deleted", refused)
        ' With the header gone, the same delete from the same page state must succeed.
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
        ' Status goes from the seeded 1 to 0 and the row is kept, while the node leaves the tree.
        Assert.Equal(0, CInt(Scalar("SELECT Status FROM HighriseContracting..ServiceTax_Scheme WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub AccountLinkIsSavedPerBillTypeAndShownAgainOnlyForASchemeNode()
        Dim o As New Org()
        Dim scheme = o.OpenScheme()
        ' The seeded company appears in the account-link company list of the scheme page.
        Assert.Contains(">Builders<", scheme)
        ' rbBill "1" is the bill type, stored as Type = 1 in the link table and checked below.
        Dim fields As New Dictionary(Of String, String) From {{AL & "ddlCompany", CStr(o.CompanyNo)}, {AL & "rbBill", "1"}, {AL & "btnSaveSTAccLink", "Save"}}
        ' The twelve cess, higher-cess, SBC and KKC dropdowns for provider, receiver and provision
        ' are posted as "0". Only the three service tax accounts carry real numbers.
        For Each ddl In {"ddlCessTaxAcc_Provider", "ddlHCessTaxAcc_Provider", "ddlSBCTaxAcc_Provider", "ddlkkcServiceProvider", "ddlCessTaxAcc_Receiver", "ddlHCessTaxAcc_Receiver",
                         "ddlSBCTaxAcc_Receiver", "ddlKKCServiceReceiver", "ddlCessTaxAcc_Provision", "ddlHCessTaxAcc_Provision", "ddlSBCTaxAcc_Provision", "ddlkkcServicetaxProvision"}
            fields(AL & ddl) = "0"
        Next
        fields(AL & "ddlServiceTaxAcc_Provider") = CStr(o.Accounts("ST Payable"))
        fields(AL & "ddlServiceTaxAcc_Receiver") = CStr(o.Accounts("ST Input"))
        fields(AL & "ddlServiceTaxAcc_Provision") = CStr(o.Accounts("ST Provision"))
        Dim saved = o.Post(scheme, fields)
        Assert.Contains(Alert("Record Saved Successfully!!!"), saved)
        ' The stored receiver account must be the seeded "ST Input" account for this company,
        ' scheme and type 1.
        Assert.Equal(o.Accounts("ST Input"), CInt(Scalar("SELECT ServiceTaxAcc_Receiver FROM HighriseContracting..ServiceTaxSchemes_AccLink WHERE Company_No = @Co AND ServiceTax_Scheme_ID = @S AND Type = 1", "@Co", o.CompanyNo, "@S", o.SchemeId)))
        Dim again = o.OpenScheme()
        ' After the Select placeholder, any options are skipped lazily up to the one marked
        ' selected. Reopening the scheme must preselect the saved receiver account.
        Assert.Matches("ddlServiceTaxAcc_Receiver""[^>]*>\s*<option value=""0"">Select</option>(\s*<option[^>]*>[^<]*</option>)*?\s*<option selected=""selected"" value=""" & o.Accounts("ST Input") & """", again)
        ' A type node instead of a scheme node, with bill type 2, must be refused with no type 2
        ' link written.
        Dim type = o.SelectNode(o.Site.GetPage(Page), o.TypeName)
        fields(AL & "rbBill") = "2"
        Dim wrongNode = o.Post(type, fields)
        Assert.Contains(Alert("Please Select Proper node"), wrongNode)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..ServiceTaxSchemes_AccLink WHERE Company_No = @Co AND Type = 2", "@Co", o.CompanyNo)))
    End Sub

End Class

' Masters: getTemplateDetails.aspx (payment-schedule templates: browse, page methods, delete), through the running site.
Public Class PSTemplateTests

    ''' <summary>
    ''' Target of both the page methods and the browse page.
    ''' </summary>
    Private Const Page As String = "getTemplateDetails.aspx"
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>
    ''' templateId 0 starts a new template and detId 0 adds a new stage. The JSON is built by
    ''' concatenation and "Desription" is sent as spelled.
    ''' </summary>
    Private Shared Function Submit(site As SiteClient, templateId As Integer, name As String, detId As Integer, desc As String, percent As Double) As String
        Return site.PostJson(Page & "/SubmitTemplate", "{""templateId"":" & templateId & ",""TemplateName"":""" & name & """,""Detid"":" & detId & ",""Desription"":""" & desc & """,""percentage"":" & percent & "}")
    End Function

    ''' <summary>The "Data" of a reply {"d":"{\"Result\":\"Success\",\"Data\":\"12#45\"}"}.</summary>
    Private Shared Function Data(reply As String) As String
        ' Fails the test unless the page method reported success. Quotes come back escaped because
        ' the result is a JSON string inside the reply's "d".
        Assert.Contains("\""Result\"":\""Success\""", reply)
        ' Captures the Data value up to the next backslash. For the summary's example reply it
        ' returns "12#45".
        Return Regex.Match(reply, "\\""Data\\"":\\""([^\\]*)\\""").Groups(1).Value
    End Function

    <Fact>
    Public Sub TemplatesAreSavedStageByStageAndReadBackAndTheStagesMayNotPassAHundredPercent()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        ' Data is "templateId#detailId", so the first part gives the template and the second the
        ' stage.
        Dim ids = Data(Submit(site, 0, "Std " & user.GUID, 0, "Plinth", 40)).Split("#"c)
        Dim templateId = CInt(ids(0))
        ' A second stage on the same template keeps its ID.
        Dim slab = Data(Submit(site, templateId, "Std " & user.GUID, 0, "Slab", 50)).Split("#"c)
        Assert.Equal(ids(0), slab(0))
        ' 40 + 50 + 20 = 110, over 100, so the third stage is refused.
        Dim over = Submit(site, templateId, "Std " & user.GUID, 0, "Finish", 20)
        Assert.Contains("\""Result\"":\""Error\""", over)
        Assert.Contains("Total percentage of the template exceeds 100", over)
        ' Updating the Slab stage by its detail ID from 50 to 60 brings the total to exactly 100,
        ' which Data asserts is accepted.
        Data(Submit(site, templateId, "Std " & user.GUID, CInt(slab(1)), "Slab", 60))
        Dim details = site.PostJson(Page & "/getTemplateDetails", "{""templateId"":" & templateId & "}")
        ' Read back in order, Plinth 40 comes before the updated Slab 60, and the refused Finish
        ' stage is absent.
        Assert.Matches("PS_Desc\\"":\\""Plinth\\"",\\""PS_Percent\\"":40.0.*PS_Desc\\"":\\""Slab\\"",\\""PS_Percent\\"":60.0", details)
        Assert.DoesNotContain("Finish", details)
        ' The greatest template ID is at least this one, since other tests may add later ones.
        Assert.True(CInt(Data(site.PostJson(Page & "/GetMaxTemplateID", "{}"))) >= templateId)
        ' A new template (ID 0) reusing an existing name is refused.
        Dim duplicate = Submit(site, 0, "Std " & user.GUID, 0, "Other", 10)
        Assert.Contains("Template Name already exists", duplicate)
    End Sub

    <Fact>
    Public Sub BrowseListsTheOrganisationsTemplatesAndSearchFiltersThem()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        Data(Submit(site, 0, "Alpha " & user.GUID, 0, "Plinth", 40))
        Data(Submit(site, 0, "Beta " & user.GUID, 0, "Slab", 100))
        Dim list = site.GetPage(Page)
        Assert.Contains(">Alpha " & user.GUID & "<", list)
        Assert.Contains(">Beta " & user.GUID & "<", list)
        ' Pager text: the new user's two templates fit on one page.
        Assert.Contains("of 1 (2 records)", list)
        ' An image button posts its click coordinates as .x and .y. The lower-case "beta" must
        ' still find "Beta".
        Dim found = site.PostBack(Page, list, New Dictionary(Of String, String) From {{C & "txtPS", "beta"}, {C & "imgSearchPS.x", "1"}, {C & "imgSearchPS.y", "1"}})
        Assert.Contains(">Beta " & user.GUID & "<", found)
        Assert.DoesNotContain(">Alpha " & user.GUID & "<", found)
        ' A search with no match must not show Alpha.
        Dim none = site.PostBack(Page, list, New Dictionary(Of String, String) From {{C & "txtPS", "zzz"}, {C & "imgSearchPS.x", "1"}, {C & "imgSearchPS.y", "1"}})
        Assert.DoesNotContain(">Alpha " & user.GUID & "<", none)
    End Sub

    <Fact>
    Public Sub TemplateIsDeletedWithItsStages()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        Dim alpha = CInt(Data(Submit(site, 0, "Alpha " & user.GUID, 0, "Plinth", 40)).Split("#"c)(0))
        Data(Submit(site, 0, "Beta " & user.GUID, 0, "Slab", 100))
        Dim list = site.GetPage(Page)
        ' Takes the grid row's control ID (ctlNN) from the label that holds Alpha's name.
        Dim row = Regex.Match(list, "gvTemplateList_(ctl\d+)_lblTemplateName_\d+"">Alpha").Groups(1).Value
        ' No fields are posted: the row's delete link as event target is the whole request.
        Dim deleted = site.PostBack(Page, list, New Dictionary(Of String, String), C & "gvTemplateList$" & row & "$lnkDelete")
        Assert.Contains("text:'Record Deleted Successfully!!!'", deleted)
        Assert.DoesNotContain(">Alpha " & user.GUID & "<", deleted)
        Assert.Contains(">Beta " & user.GUID & "<", deleted)
        ' The delete also removes the template's detail rows.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..PS_Template_Detail WHERE T_Id = @T", "@T", alpha)))
    End Sub

End Class

' Contractor reports: ContractorListReport.aspx and the report viewer ViewContractorReport.aspx, through the running site.
Public Class ContractorReportTests

    Private Const C As String = "ctl00$contentMain$"

    <Fact>
    Public Sub ContractorListPrintsTheChosenCategoriesOfALibraryOrAll()
        Dim user As New TestUser()
        ' Library and categories are inserted before sign-in, so the first page lists them.
        Dim libNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib A'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", user.GUID))
        Scalar("INSERT INTO SyroTec..Labour_Category (Lib_No, Category_name) VALUES (@L, 'Masonry'), (@L, 'Plumbing')", "@L", libNo)
        Dim site = user.SignedIn()
        Dim page = site.GetPage("ContractorListReport.aspx")
        Assert.Contains(">Lib A<", page)
        ' Choosing the library posts the dropdown as event target, which fills the category
        ' checkbox list.
        Dim categories = site.PostBack("ContractorListReport.aspx", page, New Dictionary(Of String, String) From {{C & "ddlLibrary", CStr(libNo)}}, C & "ddlLibrary")
        Assert.Contains(">Masonry<", categories)
        Assert.Contains(">Plumbing<", categories)
        ' Ticks the second checkbox with the library's highest category code, then prints. The
        ' response opens the viewer through a script, not a redirect.
        Dim print = site.PostBack("ContractorListReport.aspx", categories, New Dictionary(Of String, String) From {{C & "ddlLibrary", CStr(libNo)}, {C & "chkContList$1", CStr(Scalar("SELECT MAX(Category_code) FROM SyroTec..Labour_Category WHERE Lib_No = @L", "@L", libNo))}, {C & "btnPrint", "Print"}})
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=ContractorList&SelectionFormulas=", print)
        Dim all = site.PostBack("ContractorListReport.aspx", categories, New Dictionary(Of String, String) From {{C & "btnPrintAll", "Print All"}})
        Assert.Contains("window.open('ViewContractorReport.aspx?FileName=AllContractorList&SelectionFormulas=", all)
        ' Reset with a library still posted must clear the category list.
        Dim reset = site.PostBack("ContractorListReport.aspx", categories, New Dictionary(Of String, String) From {{C & "ddlLibrary", CStr(libNo)}, {C & "btnReset", "Reset"}})
        Assert.DoesNotContain(">Masonry<", reset)
    End Sub

    <Fact>
    Public Sub ViewerShowsEachReportWithTheSelectionAndParametersTheQueryGives()
        Dim site = New TestUser().SignedIn()
        Dim list = site.GetPage("ViewContractorReport.aspx?FileName=ContractorList&ContractorList=" & Uri.EscapeDataString("7;9"))
        Assert.Contains("Contractors_List_Category.rpt", list)
        ' The semicolon list "7;9" becomes one equality per code, joined by OR inside parentheses,
        ' then ANDed with the GUID clause.
        Assert.Contains("({Contractor_Category.Category_Code} = 7 OR {Contractor_Category.Category_Code} = 9) and {Contractor.GUID} = 0", list)
        Assert.Contains("contractors_List.rpt", site.GetPage("ViewContractorReport.aspx?FileName=AllContractorList"))
        ' Dates are posted day first. The selection formula is passed through and shows up
        ' HTML-encoded, hence the decode.
        Dim payment = site.GetPage("ViewContractorReport.aspx?FileName=PaymentSummery&FromDate=01/04/2026&ToDate=31/03/2027&sbSelectionFormula_payment=" & Uri.EscapeDataString("{RA_Bills.Proj_no} in [1,2]"))
        Assert.Contains("Contractors_Payment_Report.rpt", payment)
        Assert.Contains("{RA_Bills.Proj_no} in [1,2]", WebUtility.HtmlDecode(payment))
        Dim aging = site.GetPage("ViewContractorReport.aspx?FileName=AgingDetails&FromDate=01/04/2026&ToDate=31/03/2027&Contractor=5&ProjList=" & Uri.EscapeDataString("1,2"))
        Assert.Contains("Contractor_PaymentAgeing.rpt", aging)
        ' Aging details pass contractor and project list as report parameters, not as a formula.
        Assert.Contains("@Contractor = 5", aging)
        Assert.Contains("@Project = 1,2", aging)
        Dim lrm = site.GetPage("ViewContractorReport.aspx?FileName=LRM&SelectionFormulas=" & Uri.EscapeDataString("{V_LRM.LRM_Id} = 3"))
        Assert.Contains("{V_LRM.LRM_Id} = 3", WebUtility.HtmlDecode(lrm))
        ' MPCBill is not shown by the viewer: the request ends on the support-desk page, seen from
        ' the final URL.
        site.GetPage("ViewContractorReport.aspx?FileName=MPCBill&SelectionFormulas=x")
        Assert.Contains("DordezoSupportDesk.aspx", site.LastUrl.ToString())
    End Sub

    <Fact>
    Public Sub PaymentReportPrintsEachTypeForTheChosenProjectsAndAProjectIsRequired()
        Dim user As New TestUser()
        Scalar("INSERT INTO SyroTec..Project (GUID, Projnm) VALUES (@G, 'Tower A'), (@G, 'Tower B')", "@G", user.GUID)
        ' Project numbers are read back by name, since both rows share the GUID.
        Dim projects = {CInt(Scalar("SELECT Projno FROM SyroTec..Project WHERE GUID = @G AND Projnm = 'Tower A'", "@G", user.GUID)),
                        CInt(Scalar("SELECT Projno FROM SyroTec..Project WHERE GUID = @G AND Projnm = 'Tower B'", "@G", user.GUID))}
        Dim site = user.SignedIn()
        Const Page As String = "ContractorPaymentReport.aspx"
        Dim form = site.GetPage(Page)
        Assert.Contains(">Tower A<", form)
        ' Ticking both projects and posting the close button makes the list header read "2
        ' Selected".
        Dim chosen = site.PostBack(Page, form, New Dictionary(Of String, String) From {{C & "chklistProjectList$0", CStr(projects(0))}, {C & "chklistProjectList$1", CStr(projects(1))}}, C & "imgbtnClose")
        Assert.Contains("2 Selected", chosen)
        ' Shared date fields. Each New Dictionary(dates) below copies them, and From adds the
        ' test-specific fields to the copy.
        Dim dates As New Dictionary(Of String, String) From {{C & "txtFromDate", "01/04/2026"}, {C & "txtToDate", "31/03/2027"}, {C & "btnPrint", "Print"}}
        ' Printing with no project ticked must show the validation text.
        Dim none = site.PostBack(Page, form, New Dictionary(Of String, String)(dates) From {{C & "rbtnReoprtType", "1"}})
        Assert.Contains(">Select project<", none)
        ' Each entry is "radio value:FileName", split at the colon.
        For Each type In {"1:PaymentSummery", "2:PaymentDetail", "3:DateTracking"}
            Dim fields As New Dictionary(Of String, String)(dates) From {{C & "chklistProjectList$0", CStr(projects(0))}, {C & "rbtnReoprtType", type.Split(":"c)(0)}}
            ' The dates come back URL-encoded in the viewer link, "/" as %2f.
            Assert.Contains("window.open('ViewContractorReport.aspx?FileName=" & type.Split(":"c)(1) & "&FromDate=01%2f04%2f2026&ToDate=31%2f03%2f2027", site.PostBack(Page, form, fields))
        Next
        ' Choosing type 4 through its fourth radio item as event target returns the page with the
        ' aging choices, which the next post starts from.
        Dim aging = site.PostBack(Page, form, New Dictionary(Of String, String) From {{C & "rbtnReoprtType", "4"}}, C & "rbtnReoprtType$3")
        Dim summary = site.PostBack(Page, aging, New Dictionary(Of String, String)(dates) From {{C & "chklistProjectList$1", CStr(projects(1))}, {C & "rbtnReoprtType", "4"}, {C & "Aging", "rbtAgingSummery"}})
        ' With no contractor picked, Contractor=0. ProjList holds only the one ticked project.
        Assert.Contains("FileName=AgingSummery&FromDate=01%2f04%2f2026&ToDate=31%2f03%2f2027&Contractor=0&ProjList=" & projects(1) & "&", summary)
    End Sub

    <Fact>
    Public Sub ContractorIsPickedThroughTheSearchPopupAndGoesIntoTheAgingReport()
        Dim user As New TestUser()
        Scalar("INSERT INTO SyroTec..Project (GUID, Projnm) VALUES (@G, 'Tower A');" &
               "INSERT INTO HighriseContracting..Contractor (GUID, contnm, PANNo, Organization_Type_ID, Group_Id) VALUES (@G, 'Alpha Builders', 'P1', 1, 0), (@G, 'Beta Works', 'P2', 1, 0)", "@G", user.GUID)
        Dim project = CInt(Scalar("SELECT Projno FROM SyroTec..Project WHERE GUID = @G", "@G", user.GUID))
        Dim alpha = CInt(Scalar("SELECT contno FROM HighriseContracting..Contractor WHERE GUID = @G AND contnm = 'Alpha Builders'", "@G", user.GUID))
        Dim beta = CInt(Scalar("SELECT contno FROM HighriseContracting..Contractor WHERE GUID = @G AND contnm = 'Beta Works'", "@G", user.GUID))
        Dim site = user.SignedIn()
        Const Page As String = "ContractorPaymentReport.aspx"
        Dim form = site.GetPage(Page)
        ' Clicking the popup's search image lists contractors in its grid.
        Dim popup = site.PostBack(Page, form, New Dictionary(Of String, String) From {{C & "SearchContractorPopUp$imgSearch.x", "1"}, {C & "SearchContractorPopUp$imgSearch.y", "1"}})
        ' Finds the postback target of the grid button on the row showing "Beta Works".
        Dim row = Regex.Match(WebUtility.HtmlDecode(popup), "__doPostBack\('([^']*btnGridName)'[^>]*>[^<]*Beta Works").Groups(1).Value
        ' Posting that button with no fields picks the contractor and selects it in the dropdown.
        Dim picked = site.PostBack(Page, popup, New Dictionary(Of String, String), row)
        Assert.Matches("<option selected=""selected"" value=""" & beta & """>Beta Works</option>", picked)
        Dim aging = site.PostBack(Page, picked, New Dictionary(Of String, String) From {{C & "txtFromDate", "01/04/2026"}, {C & "txtToDate", "31/03/2027"},
            {C & "chklistProjectList$0", CStr(project)}, {C & "rbtnReoprtType", "4"}, {C & "Aging", "rbtAgingD"}, {C & "btnPrint", "Print"}})
        ' The picked contractor's number goes into the aging-details link with the ticked project.
        Assert.Contains("FileName=AgingDetails&FromDate=01%2f04%2f2026&ToDate=31%2f03%2f2027&Contractor=" & beta & "&ProjList=" & project & "&", aging)
        ' Picking through the popup's own dropdown must also change the selection, here to Alpha.
        Dim dropDown = site.PostBack(Page, picked, New Dictionary(Of String, String) From {{C & "SearchContractorPopUp$ddlSearchDropDown", CStr(alpha)}}, C & "SearchContractorPopUp$ddlSearchDropDown")
        Assert.Matches("<option selected=""selected"" value=""" & alpha & """>Alpha Builders</option>", dropDown)
    End Sub

End Class
