' Drives taxschemes.aspx and getTemplateDetails.aspx through the running site. WithScheme seeds a
' company, an organisation type and one service tax scheme under it for a new user and signs in.
' SelectNode clicks a node of the organisation type tree by its text: first the type, then the
' scheme within the page that selection returned. The tests then post close or delete buttons, or
' call the SubmitTemplate web method, and check response text, the final URL or the database.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' Masters on Mono: taxschemes.aspx's Close buttons, the database's messages on taxschemes.aspx and
' getTemplateDetails.aspx, deleting the only template shown, through the running site.
Public Class MastersOnMonoTests

    Private Const Tax As String = "taxschemes.aspx"
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user with a company and the organisation type "Trust" with the scheme "Half".</summary>
    Private Shared Function WithScheme(user As TestUser) As SiteClient
        ' The type id is set to one above the table's current maximum. The names end with the GUID
        ' so the tree text matched later is unique, and the scheme splits 25 percent provider and
        ' 75 percent receiver.
        Scalar("INSERT INTO Accounts..Company (GUID, Name) VALUES (@G, 'Builders');" &
               "INSERT INTO HighriseContracting..Organization_Type (Organization_Type_ID, Organization_Type, Remark, GUID) SELECT MAX(Organization_Type_ID) + 1, @T, 'r', @G FROM HighriseContracting..Organization_Type;" &
               "INSERT INTO HighriseContracting..ServiceTax_Scheme (GUID, Organization_Type_ID, ServiceTax_Scheme, ServiceProvider_Contribution, ServiceReceiver_Contribution, Remark, Status) " &
               "SELECT @G, Organization_Type_ID, @S, 25, 75, 'r', 1 FROM HighriseContracting..Organization_Type WHERE GUID = @G", "@G", user.GUID, "@T", "Trust " & user.GUID, "@S", "Half " & user.GUID)
        Return user.SignedIn()
    End Function

    ''' <summary>Selects the tree node with this text.</summary>
    Private Shared Function SelectNode(site As SiteClient, page As String, text As String) As String
        ' Captures the postback argument, sel| followed by the node path, of the tree link whose
        ' text is exactly this name. The pipe is escaped in the pattern and the name through
        ' Regex.Escape, and the argument is posted with the tree as event target, as a node click
        ' sends it.
        Dim path = Regex.Match(WebUtility.HtmlDecode(page), "tvOrganizationType','(sel\|[\d_]+)'\)"">" & Regex.Escape(text) & "<").Groups(1).Value
        Return site.PostBack(Tax, page, New Dictionary(Of String, String) From {{"__EVENTARGUMENT", path}}, C & "tvOrganizationType")
    End Function

    <Fact>
    Public Sub TaxSchemesCloseButtonsCloseTheirPanels()
        Dim user As New TestUser()
        Dim site = WithScheme(user)
        Dim type = SelectNode(site, site.GetPage(Tax), "Trust " & user.GUID)
        Dim scheme = SelectNode(site, type, "Half " & user.GUID)
        Assert.Contains("txtDescriptionST", scheme)
        ' Both scheme panel buttons are posted from the same scheme page; each must stay on
        ' taxschemes.aspx and stop rendering the scheme description box.
        For Each close In {"TabContainer1$TabPanel1$btnCloseST", "TabContainer1$TabPanel2$btnCloseSTAccLink"}
            Dim closed = site.PostBack(Tax, scheme, New Dictionary(Of String, String) From {{C & close, "Close"}})
            Assert.Equal("/" & Tax, site.LastUrl.AbsolutePath)
            Assert.DoesNotContain("txtDescriptionST", closed)
        Next
        Dim closedType = site.PostBack(Tax, type, New Dictionary(Of String, String) From {{C & "btnCloseOT", "Close"}})
        Assert.Equal("/" & Tax, site.LastUrl.AbsolutePath)
        Assert.DoesNotContain("txtDescriptionOT", closedType)
    End Sub

    <Fact>
    Public Sub MessagesOfTheDatabaseReachThePageAsOneLine()
        Dim user As New TestUser()
        Dim site = WithScheme(user)
        Dim type = SelectNode(site, site.GetPage(Tax), "Trust " & user.GUID)
        ' confirm_value Yes is posted as a confirmed dialog would send it. The type still has a
        ' scheme, so the refusal must come back as one quoted alert string.
        Dim refused = site.PostBack(Tax, type, New Dictionary(Of String, String) From {{C & "btnDeleteOT", "Delete"}, {"confirm_value", "Yes"}})
        Assert.Contains("text:'Organization Type has Tax Schemes, it cannot be deleted'", refused)
        ' A single detail of 120 percent exceeds 100. The error sits inside a JSON string, hence
        ' the escaped quotes in the expected text.
        Dim over = site.PostJson("getTemplateDetails.aspx/SubmitTemplate", "{""templateId"":0,""TemplateName"":""T" & user.GUID & """,""Detid"":0,""Desription"":""Plinth"",""percentage"":120}")
        Assert.Contains("\""ErrorDesc\"":\""Total percentage of the template exceeds 100\""}", over)
    End Sub

    <Fact>
    Public Sub DeletingTheOnlyTemplateShownLeavesAnEmptyList()
        Dim user As New TestUser()
        Dim site = user.SignedIn()
        Assert.Contains("Success", site.PostJson("getTemplateDetails.aspx/SubmitTemplate", "{""templateId"":0,""TemplateName"":""Only " & user.GUID & """,""Detid"":0,""Desription"":""Plinth"",""percentage"":40}"))
        Dim list = site.GetPage("getTemplateDetails.aspx")
        ' The row's ctl id comes from the label showing this template and builds the delete link's
        ' posted name.
        Dim row = Regex.Match(list, "gvTemplateList_(ctl\d+)_lblTemplateName_\d+"">Only").Groups(1).Value
        Dim deleted = site.PostBack("getTemplateDetails.aspx", list, New Dictionary(Of String, String), C & "gvTemplateList$" & row & "$lnkDelete")
        ' Status 200 shows the delete postback completed, and the count confirms no template of
        ' this user remains.
        Assert.Equal(200, site.LastStatus)
        Assert.Contains("text:'Record Deleted Successfully!!!'", deleted)
        Assert.DoesNotContain(">Only " & user.GUID & "<", deleted)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..PS_Template WHERE GUID = @G", "@G", user.GUID)))
    End Sub

End Class
