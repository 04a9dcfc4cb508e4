' End-to-end tests of SearchPopup on two host pages. Each test builds its own organisation with
' Org and passes every response's HTML into the next postback, so the page's hidden fields carry
' through the steps. Choose raises a drop-down's change event, Search clicks a control's image
' button, and Post sends any other button or link target.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' SearchPopup.ascx for the search types its host pages set: project (1), contractor (3), work order (27).
Public Class SearchPopupTests

    ''' <summary>
    ''' The prefix of the posted names of the host pages' controls; each field and event target is
    ''' this plus the control path, e.g. ctl00$contentMain$SearchPopupProject$ddlSearchDropDown.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with projects Tower A and B, contractors Alpha and Beta, work
    ''' orders WO/A (Tower A, Alpha), WO/B1 (Tower B, Alpha) and WO/B2 (Tower B, Beta), and RA bill 1 on WO/B1.</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' ProjB and Beta are taken as one more than ProjA and Alpha, so each two-row insert must
        ''' hand out consecutive ids; e.g. Tower A 41 gives Tower B 42.
        ''' </summary>
        Public ReadOnly ProjA, ProjB, Alpha, Beta, WoB1 As Integer

        Public Sub New()
            Dim g = User.GUID
            ProjA = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower A', 1), (@G, 'Tower B', 1); SELECT MIN(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g))
            ProjB = ProjA + 1
            Alpha = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'), (@G, 'Beta Works'); SELECT MIN(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
            Beta = Alpha + 1
            NewWo("WO/A", ProjA, Alpha)
            WoB1 = NewWo("WO/B1", ProjB, Alpha)
            NewWo("WO/B2", ProjB, Beta)
            ' The work-order pick test expects this bill to appear as the option text 1 in the
            ' host's bill list.
            Scalar("INSERT INTO HighriseContracting..RABills (RABill_SrNo, WO_No, Proj_No, Cont_No, `Date`) VALUES (1, @W, @P, @C, '2026-11-30')", "@W", WoB1, "@P", ProjB, "@C", Alpha)
            Site = User.SignedIn()
        End Sub

        Private Function NewWo(srNo As String, proj As Integer, cont As Integer) As Integer
            ' LAST_INSERT_ID runs in the same batch and connection as the header insert, so it
            ' returns that header's id; each header also gets one detail row.
            Dim wo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Project_Id, Contractor_Id) VALUES (@S, @P, @C); SELECT LAST_INSERT_ID()", "@S", srNo, "@P", proj, "@C", cont))
            Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No) VALUES (@W)", "@W", wo)
            Return wo
        End Function

        ''' <summary>
        ''' text is the latest response; its hidden inputs go back with fields, so passing an older
        ''' page would post stale hidden fields.
        ''' </summary>
        Public Function Post(page As String, text As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            Return Site.PostBack(page, text, fields, target)
        End Function

        ''' <summary>The drop-down of control set to value (its SelectedIndexChanged).</summary>
        Public Function Choose(page As String, text As String, control As String, value As Integer) As String
            ' Naming the drop-down itself as event target makes the page raise its change event,
            ' as an autopostback would.
            Return Post(page, text, New Dictionary(Of String, String) From {{C & control & "$ddlSearchDropDown", CStr(value)}}, C & control & "$ddlSearchDropDown")
        End Function

        ''' <summary>The search button of control (ShowModelPopup: the page opens its modal list).</summary>
        Public Function Search(page As String, text As String, control As String) As String
            ' An image button click posts only its .x and .y coordinates, with no event target;
            ' any coordinates will do.
            Return Post(page, text, New Dictionary(Of String, String) From {{C & control & "$imgSearch.x", "1"}, {C & control & "$imgSearch.y", "1"}})
        End Function
    End Class

    <Fact>
    Public Sub Project_DropDownListsTheOrganisationsProjects_AndThePickKeysTheWorkOrderSearch()
        Dim o As New Org()
        Dim other As New Org()
        Const Page As String = "wpcreport.aspx"
        Dim text = o.Site.GetPage(Page)
        Assert.Contains("<option value=""" & o.ProjA & """>Tower A</option>", text)
        Assert.Contains("<option value=""" & o.ProjB & """>Tower B</option>", text)
        ' The second organisation's project id must not appear among this organisation's options.
        Assert.DoesNotContain("value=""" & other.ProjA & """", text)
        text = o.Choose(Page, text, "SearchPopupProject", o.ProjB)
        Assert.Contains("<option selected=""selected"" value=""" & o.ProjB & """>Tower B</option>", text)
        ' With Tower B chosen, the search must list only Tower B's work orders: WO/B1 and WO/B2,
        ' not WO/A.
        text = o.Search(Page, text, "SearchPopWorkOrder")
        Assert.Contains(">WO/B1</a>", text)
        Assert.Contains(">WO/B2</a>", text)
        Assert.DoesNotContain("WO/A<", text)
    End Sub

    <Fact>
    Public Sub Project_PickingSelectAgain_ClearsTheChoice()
        Dim o As New Org()
        Const Page As String = "wpcreport.aspx"
        Dim text = o.Choose(Page, o.Site.GetPage(Page), "SearchPopupProject", o.ProjB)
        ' Choosing 0 after Tower B clears the pick; the print postback then shows the Select
        ' Project text again.
        text = o.Choose(Page, text, "SearchPopupProject", 0)
        text = o.Post(Page, text, New Dictionary(Of String, String) From {{C & "btnPrint", "Print"}})
        Assert.Contains(">Select Project<", text)
    End Sub

    <Fact>
    Public Sub Contractor_DropDownPick_NarrowsTheWorkOrderSearchToTheContractor()
        Dim o As New Org()
        Const Page As String = "RABillReport.aspx"
        Dim text = o.Choose(Page, o.Site.GetPage(Page), "SearchPopupProject", o.ProjB)
        Assert.Contains("<option value=""" & o.Beta & """>Beta Works</option>", text)
        text = o.Choose(Page, text, "SearchPopContractor", o.Beta)
        Assert.Contains("<option selected=""selected"" value=""" & o.Beta & """>Beta Works</option>", text)
        ' After Beta Works is picked, WO/B1 drops out because it is Alpha's, and only WO/B2 is
        ' left.
        text = o.Search(Page, text, "SearchPopWorkOrder")
        Assert.Contains(">WO/B2</a>", text)
        Assert.DoesNotContain("WO/B1<", text)
    End Sub

    <Fact>
    Public Sub WorkOrder_PickedFromTheList_FillsTheBoxAndTheHostListsItsRABills()
        Dim o As New Org()
        Const Page As String = "wpcreport.aspx"
        Dim text = o.Search(Page, o.Choose(Page, o.Site.GetPage(Page), "SearchPopupProject", o.ProjB), "SearchPopWorkOrder")
        ' Captures the ctl index of the row whose link reads WO/B1; e.g. ctl01 gives the target
        ' ...$DataListSearch$ctl01$btnGridName.
        Dim row = Regex.Match(text, "SearchModalPop1_DataListSearch_(ctl\d+)_btnGridName(_\d+)?""[^>]*>WO/B1<").Groups(1).Value
        text = o.Post(Page, text, New Dictionary(Of String, String), C & "SearchModalPop1$DataListSearch$" & row & "$btnGridName")
        ' The pick is kept as search type 27, the work order id and its serial, and the text box
        ' shows the serial.
        Assert.Contains("title=""27|" & o.WoB1 & "|WO/B1""", text)
        Assert.Matches("value=""WO/B1"" name=""" & Regex.Escape(C & "SearchPopWorkOrder$txtSearch") & """", text)
        ' The host then fills its RA bill list with the --Select-- item and bill 1 from Org.
        Assert.Contains(">--Select--</option>", text)
        Assert.Matches("<option value=""\d+"">1</option>", text)
    End Sub

    <Fact>
    Public Sub WorkOrder_SearchBeforeAProject_FindsNone()
        Dim o As New Org()
        Const Page As String = "wpcreport.aspx"
        Dim text = o.Search(Page, o.Site.GetPage(Page), "SearchPopWorkOrder")
        Assert.DoesNotContain("WO/B1<", text)
        Assert.DoesNotContain("WO/A<", text)
    End Sub

    <Fact>
    Public Sub Reset_EmptiesThePickedWorkOrdersBox()
        Dim o As New Org()
        Const Page As String = "wpcreport.aspx"
        Dim text = o.Search(Page, o.Choose(Page, o.Site.GetPage(Page), "SearchPopupProject", o.ProjB), "SearchPopWorkOrder")
        ' This clicks the first row, whichever B work order that is, so the check only looks for
        ' the shared prefix WO/B.
        text = o.Post(Page, text, New Dictionary(Of String, String), SiteClient.PostBackTarget(text, "DataListSearch$ctl00$btnGridName"))
        Assert.Contains("value=""WO/B", text)
        text = o.Post(Page, text, New Dictionary(Of String, String) From {{C & "btnReset", "Reset"}})
        Assert.DoesNotContain("value=""WO/B", text)
    End Sub

End Class
