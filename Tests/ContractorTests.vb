' Drives the contractor master page through the running site: browsing and searching the list,
' saving, opening and deleting contractors, contractor groups, account links, registered
' suppliers, the GST registration pop-up, document upload, the page's web methods and the
' contractor merge. Each test builds an Org that seeds a new organisation's library, group,
' company accounts, supplier, remark heading and named contractors, optionally grants a rights row
' to the user's role, and then signs the user in. Form tests post each response back as the next
' page so its state carries forward; Open reaches a contractor's edit form through the list, and
' Upload sends a multipart post in the same session. Results are checked in the returned markup
' and in the database rows.
Imports System.Text.RegularExpressions
Imports Xunit

' Contractors: Contractor.aspx with its GST registration control, through the running site.
Public Class ContractorTests

    Private Const Page As String = "Contractor.aspx"
    ''' <summary>
    ''' Prefix added to each posted control id of the page's content area.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user of a new organisation with a library (two categories), a contractor group, a company with
    ''' account groups (one under fixed group 30, TDS), a supplier, a remark heading with one line, and contractors.</summary>
    Private Class Org
        Public ReadOnly User As New TestUser()
        Public ReadOnly Site As SiteClient
        ''' <summary>
        ''' Keys of the seeded library, contractor group, company, ordinary account group and TDS
        ''' account group, used by the tests to post values and check rows.
        ''' </summary>
        Public ReadOnly LibNo As Integer, GroupId As Integer, CompanyNo As Integer, AccGroupNo As Integer, TdsGroupNo As Integer

        Public Sub New(statusRight As Boolean, ParamArray contractors() As String)
            Dim g = User.GUID
            ' The rights row goes to the user's role only when statusRight is set;
            ' SavingAStatusNeedsTheStatusChangeRight builds without it and expects the save to be
            ' refused.
            If statusRight Then Scalar("INSERT INTO AdminTool..User_Rights (RoleId, RightType, RefId, RightId, RightValue) VALUES (@R, 2, 0, 147, 1)", "@R", User.RoleId)
            LibNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
            Scalar("INSERT INTO SyroTec..Labour_Category (Lib_No, Category_name) VALUES (@L, 'Masonry'), (@L, 'Plumbing')", "@L", LibNo)
            GroupId = CInt(Scalar("INSERT INTO HighriseContracting..Contractor_Group (GUID, Cont_GroupName) VALUES (@G, 'Civil'); SELECT MAX(Cont_GroupID) FROM HighriseContracting..Contractor_Group WHERE GUID = @G", "@G", g))
            CompanyNo = CInt(Scalar("INSERT INTO Accounts..Company (GUID, Name) VALUES (@G, 'Builders'); SELECT MAX(Company_No) FROM Accounts..Company WHERE GUID = @G", "@G", g))
            ' INSERT IGNORE keeps these shared rows (the GUID 0 fixed group and the two states)
            ' from failing when an earlier test already added them; they are not tied to this
            ' organisation.
            Scalar("INSERT IGNORE INTO Accounts..Fixed_Group (Group_No, GUID, Group_Name) VALUES (30, 0, 'Duties and Taxes'); INSERT IGNORE INTO Accounts..State (State_Id, State_Name) VALUES (27, 'Maharashtra'), (29, 'Karnataka')")
            AccGroupNo = CInt(Scalar("INSERT INTO Accounts..Account_Group (Company_No, Group_Name, Fixed_Group_No) VALUES (@Co, 'Contractors Payable', 0); SELECT MAX(Group_No) FROM Accounts..Account_Group WHERE Company_No = @Co", "@Co", CompanyNo))
            ' Fixed_Group_No 30 ties this group to the shared fixed group, and the TDS 194C
            ' account below is placed in it for the GetAccounts check.
            TdsGroupNo = CInt(Scalar("INSERT INTO Accounts..Account_Group (Company_No, Group_Name, Fixed_Group_No) VALUES (@Co, 'TDS Payable', 30); SELECT MAX(Group_No) FROM Accounts..Account_Group WHERE Company_No = @Co", "@Co", CompanyNo))
            Scalar("INSERT INTO Accounts..Account (Company_No, Group_No, Account_Name) VALUES (@Co, @T, 'TDS 194C')", "@Co", CompanyNo, "@T", TdsGroupNo)
            Scalar("INSERT INTO HighrisePurchase..Supplier (GUID, suppnm) VALUES (@G, 'Cement Co')", "@G", g)
            ' The heading is read back so the Quality line below can name it as parent through @H,
            ' giving the opened contractor's remark grid a Quality row.
            Dim head = CInt(Scalar("INSERT INTO HighriseContracting..Remark_Master (GUID, Type, Parent_Id, Header_Name) VALUES (@G, 7, 0, 'Performance'); SELECT MAX(Header_ID) FROM HighriseContracting..Remark_Master WHERE GUID = @G", "@G", g))
            Scalar("INSERT INTO HighriseContracting..Remark_Master (GUID, Type, Parent_Id, Header_Name) VALUES (@G, 7, @H, 'Quality')", "@G", g, "@H", head)
            For Each name In contractors
                ' Each contractor gets organisation type 2, the Civil group and a PAN of its
                ' name's first three letters in capitals plus the GUID, so Alpha Builders gets
                ' "ALP" followed by the GUID, which GetContPAN later searches for.
                Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm, PANNo, Organization_Type_ID, Group_Id) VALUES (@G, @N, @P, 2, @Gr)", "@G", g, "@N", name, "@P", name.Substring(0, 3).ToUpper() & g, "@Gr", GroupId)
            Next
            Site = User.SignedIn()
        End Sub

        Public Function ContNo(name As String) As Integer
            ' Returns the key of this organisation's contractor with exactly that name.
            Return CInt(Scalar("SELECT contno FROM HighriseContracting..Contractor WHERE GUID = @G AND contnm = @N", "@G", User.GUID, "@N", name))
        End Function

        Public Function Post(pageText As String, fields As Dictionary(Of String, String), Optional target As String = "") As String
            ' An empty target is a plain submit; otherwise the named control raises the postback.
            Return Site.PostBack(Page, pageText, fields, target)
        End Function

        ''' <summary>The list, then the contractor's row opened (EditRow).</summary>
        Public Function Open(name As String) As String
            ' The list is fetched fresh, the row whose name label starts with name is found by its
            ' ctlNN part, and that row's lnkEdit is posted to open it.
            Dim list = Site.GetPage(Page)
            Dim row = Regex.Match(list, "gvContractorList_(ctl\d+)_lblContractorName_\d+"">" & name).Groups(1).Value
            Return Post(list, New Dictionary(Of String, String), C & "gvContractorList$" & row & "$lnkEdit")
        End Function
    End Class

    Private Shared Function Alert(text As String) As String
        Return "text:'" & text & "'"
    End Function

    ''' <summary>
    ''' Every post of this form is a Save because imgbtnSave is included. Defaults are org type "2",
    ''' matching the type the constructor stores, status "1", no group, and 01/01/1901 in both date
    ''' boxes.
    ''' </summary>
    Private Shared Function ContractorForm(name As String, Optional orgType As String = "2", Optional status As String = "1") As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {C & "txtContractorNm", name}, {C & "txtPanNo", "PANX1234"}, {C & "txtMobile", "98200"}, {C & "ddlOrgType", orgType},
            {C & "ddlStatus", status}, {C & "ddlGroupName", "0"}, {C & "txtRegDate", "01/01/1901"}, {C & "txtExpirydate", "01/01/1901"},
            {C & "ddlSTEA", "0"}, {C & "ddlFirmtype", "0"}, {C & "imgbtnSave", "Save"}}
    End Function

    <Fact>
    Public Sub BrowseListsTheOrganisationsContractorsAndSearchFiltersThem()
        Dim o As New Org(True, "Alpha Builders", "Beta Works", "Gamma Roads")
        Dim list = o.Site.GetPage(Page)
        Assert.Contains(">Alpha Builders<", list)
        Assert.Contains(">Gamma Roads<", list)
        ' All three contractors fit on one page of the list.
        Assert.Contains("of 1 (3 records)", list)
        Assert.Contains("<script src=""/Scripts/contractors.js""", list)
        ' The image button click is posted as .x and .y coordinates alongside the name text.
        Dim found = o.Post(list, New Dictionary(Of String, String) From {{C & "txtContractorName", "beta"}, {C & "imgSearchContractor.x", "1"}, {C & "imgSearchContractor.y", "1"}})
        ' The matched text is wrapped in a highlight span, so the name appears split as Beta plus
        ' Works.
        Assert.Contains("<span class='SearchTextHighlight'>Beta</span> Works", found)
        Assert.DoesNotContain(">Alpha Builders<", found)
        Dim none = o.Post(list, New Dictionary(Of String, String) From {{C & "txtContractorName", "zzz"}, {C & "imgSearchContractor.x", "1"}, {C & "imgSearchContractor.y", "1"}})
        Assert.Contains(Alert("Records Not Found"), none)
    End Sub

    <Fact>
    Public Sub NewContractorIsSavedWithItsCategoriesAndADuplicateNameIsRefused()
        Dim o As New Org(True, "Alpha Builders")
        ' New first, then the library postback fills the category checklist; Plumbing showing up
        ' means the library's categories are listed.
        Dim form = o.Post(o.Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "imgbtnNew", "New"}})
        form = o.Post(form, New Dictionary(Of String, String) From {{C & "ddlLibrary", CStr(o.LibNo)}}, C & "ddlLibrary")
        Assert.Contains(">Plumbing<", form)
        Dim fields = ContractorForm("Delta Infra")
        fields(C & "ddlLibrary") = CStr(o.LibNo)
        ' One category key is ticked, the library's largest Category_code, so exactly one
        ' Contractor_Category row is expected.
        fields(C & "chkCategoryids") = CStr(Scalar("SELECT MAX(Category_code) FROM SyroTec..Labour_Category WHERE Lib_No = @L", "@L", o.LibNo))
        Dim saved = o.Post(form, fields)
        Assert.Contains(Alert("Contracter Saved Successfully!!!"), saved)
        Dim no = o.ContNo("Delta Infra")
        Assert.Equal("PANX1234", CStr(Scalar("SELECT PANNo FROM HighriseContracting..Contractor WHERE contno = @N", "@N", no)))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Contractor_Category WHERE contno = @N", "@N", no)))
        ' A fresh New form saved with an existing name is refused, and the count of Alpha Builders
        ' stays one.
        Dim dup = o.Post(o.Post(o.Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "imgbtnNew", "New"}}), ContractorForm("Alpha Builders"))
        Assert.Contains(Alert("Record Already Exists"), dup)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Contractor WHERE GUID = @G AND contnm = 'Alpha Builders'", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub SavingAStatusNeedsTheStatusChangeRight()
        Dim o As New Org(False)
        Dim form = o.Post(o.Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "imgbtnNew", "New"}})
        ' Without the rights row the save, which posts status "1", is refused before anything is
        ' written, so the organisation has no contractors.
        Assert.Contains(Alert("You do not have rights to change contractor status."), o.Post(form, ContractorForm("Epsilon")))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub OpenShowsTheContractorSavesRemarksAndRefusesAnUnconfirmedOrganisationTypeChange()
        Dim o As New Org(True, "Alpha Builders")
        Dim form = o.Open("Alpha Builders")
        Dim no = o.ContNo("Alpha Builders")
        ' The opened form shows the contractor's key in lblContractorNo.
        Assert.Contains("lblContractorNo"">" & no & "<", form)
        Assert.Contains(">Quality<", form)
        ' The ctl03 remark row's text box is read by its generated posted name; its text is then
        ' saved as the type 7 remark for the contractor.
        Dim remark = Regex.Match(form, "name=""([^""]*gvRemark\$ctl03\$txtRemark)""").Groups(1).Value
        Dim fields = ContractorForm("Alpha Builders")
        fields(remark) = "Neat work"
        fields(C & "ddlGroupName") = CStr(o.GroupId)
        Assert.Contains(Alert("Contracter Saved Successfully!!!"), o.Post(form, fields))
        Assert.Equal("Neat work", CStr(Scalar("SELECT Description FROM HighriseContracting..Remark_Detail WHERE Ref_ID = @N AND Type = 7", "@N", no)))
        ' The same form posted with org type 3 is refused without confirmation, and the stored
        ' type stays 2.
        Assert.Contains(Alert("Record could not save.Change Organization Type"), o.Post(form, ContractorForm("Alpha Builders", orgType:="3")))
        Assert.Equal(2, CInt(Scalar("SELECT Organization_Type_ID FROM HighriseContracting..Contractor WHERE contno = @N", "@N", no)))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheOpenedContractor()
        Dim o As New Org(True, "Alpha Builders", "Beta Works")
        Dim form = o.Open("Beta Works")
        ' Delete acts on the opened contractor, Beta Works, leaving one of the two.
        Assert.Contains(Alert("Record Deleted Successfully!!!"), o.Post(form, New Dictionary(Of String, String) From {{C & "imgbtnDelete", "Delete"}}))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub GroupsAreAddedRenamedAndDeletedUnlessInUse()
        Dim o As New Org(True, "Alpha Builders")
        ' btnAddGroup shows the group grid with a footer row; the footer box's generated name is
        ' read from the page before posting into it.
        Dim g = o.Post(o.Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "btnAddGroup", "x"}})
        Dim footer = Regex.Match(g, "name=""([^""]*txtGroupNameFooter)""").Groups(1).Value
        g = o.Post(g, New Dictionary(Of String, String) From {{footer, "Electrical"}}, SiteClient.PostBackTarget(g, "lnkAddGroup"))
        Assert.Contains(Alert("Record Saved Successfully!!!"), g)
        ' Civil already exists from the constructor, so adding it again through the footer is
        ' refused.
        Dim again = o.Post(g, New Dictionary(Of String, String) From {{Regex.Match(g, "name=""([^""]*txtGroupNameFooter)""").Groups(1).Value, "Civil"}}, SiteClient.PostBackTarget(g, "lnkAddGroup"))
        Assert.Contains("Contractor Group already exists", again)
        ' The ctl02 row is expected to be in use and kept; the ctl03 row is renamed and then
        ' deleted below.
        Assert.Contains(Alert("Contractor Group in use, cant delete Contractor Group"), o.Post(g, New Dictionary(Of String, String), SiteClient.PostBackTarget(g, "ctl02$lnkDeleteGroup")))
        Dim edit = o.Post(g, New Dictionary(Of String, String), SiteClient.PostBackTarget(g, "ctl03$lnkEditGroup"))
        ' The edit row's text box name is read from the edit response, since the grid generates
        ' it.
        Dim box = Regex.Match(edit, "name=""([^""]*\$txtGroupName)""").Groups(1).Value
        Assert.Contains(Alert("Record Updated Successfully!!!"), o.Post(edit, New Dictionary(Of String, String) From {{box, "Electricals"}}, SiteClient.PostBackTarget(edit, "lnkUpdateGroup")))
        ' The delete is posted against g, the page from before the edit, still addressing ctl03;
        ' one group is left afterwards.
        Dim left = o.Post(g, New Dictionary(Of String, String), SiteClient.PostBackTarget(g, "ctl03$lnkDeleteGroup"))
        Assert.Contains(Alert("Record Deleted Successfully!!!"), left)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Contractor_Group WHERE GUID = @G", "@G", o.User.GUID)))
    End Sub

    <Fact>
    Public Sub AccountLinkOpensTheContractorsAccountsInTheChosenGroups()
        Dim o As New Org(True, "Alpha Builders")
        Dim form = o.Open("Alpha Builders")
        ' Captures the first account-link row's name prefix, up to the $ before chkApply, so the
        ' row's checkbox and dropdowns can be posted by suffix.
        Dim row = Regex.Match(form, "name=""(ctl00\$contentMain\$gvAccountLink\$ctl\d+\$)chkApply""").Groups(1).Value
        ' The row is ticked and both its account group and retention group set to the ordinary
        ' group, posted with fixed group 0 and Save Accounts.
        Dim saved = o.Post(form, New Dictionary(Of String, String) From {{row & "chkApply", "on"}, {row & "ddlGroupName", CStr(o.AccGroupNo)},
                                                                          {row & "drpRetGroup", CStr(o.AccGroupNo)}, {C & "ddlFixedGroup", "0"}, {C & "btnSaveAcc", "Save Accounts"}})
        Assert.Contains(Alert("Account Saved Successfully!!!"), saved)
        ' The save also creates a retention account named after the contractor with " -
        ' Retention".
        Assert.Contains(">Alpha Builders - Retention<", saved)
        ' The credit account linked for the contractor in this company carries the contractor's
        ' name.
        Assert.Equal("Alpha Builders", CStr(Scalar("SELECT a.Account_Name FROM HighriseContracting..Contractor_Account l JOIN Accounts..Account a ON a.Account_NO = l.Cr_Account_No WHERE l.Contractor_No = @N AND l.Company_No = @Co",
                                                  "@N", o.ContNo("Alpha Builders"), "@Co", o.CompanyNo)))
        ' The ticked row posted with group 0 gets the Select Account Group message.
        Dim noGroup = o.Post(form, New Dictionary(Of String, String) From {{row & "chkApply", "on"}, {row & "ddlGroupName", "0"}, {C & "ddlFixedGroup", "0"}, {C & "btnSaveAcc", "Save Accounts"}})
        Assert.Contains("Select Account Group", noGroup)
    End Sub

    <Fact>
    Public Sub RegisteredSuppliersAreSavedForTheChosenContractorAndMarkedWhenItIsChosen()
        Dim o As New Org(True, "Alpha Builders")
        Dim no = o.ContNo("Alpha Builders")
        Dim supp = CInt(Scalar("INSERT INTO HighrisePurchase..Supplier (GUID, suppnm) VALUES (@G, 'Steel Co'); SELECT MAX(suppno) FROM HighrisePurchase..Supplier WHERE GUID = @G", "@G", o.User.GUID))
        Dim list = o.Post(o.Site.GetPage(Page), New Dictionary(Of String, String) From {{C & "btnregSupplier", "x"}})
        Assert.Contains(">Cement Co<", list)
        ' Contractor, ticked supplier and the Register button go together in one post.
        Dim r = o.Post(list, New Dictionary(Of String, String) From {{C & "ddlCont", CStr(no)}, {C & "chkSupplierids", CStr(supp)}, {C & "btnSaveRegCont", "Register"}})
        Assert.Contains(Alert("Supplier Register Successfully"), r)
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Cont_Registered_Suppliers WHERE Cont_No = @N AND Supp_No = @S", "@N", no, "@S", supp)))
        ' Steel Co is second in the list but the contractor's only registered row.
        Dim chosen = o.Post(list, New Dictionary(Of String, String) From {{C & "ddlCont", CStr(no)}}, C & "ddlCont")
        ' The selected option must carry Steel Co's key as its value.
        Assert.Contains("<option selected=""selected"" value=""" & supp & """>Steel Co</option>", chosen)
    End Sub

    <Fact>
    Public Sub GstRegistrationShowsTheStatesAndSavesTheTickedOnes()
        Dim o As New Org(True, "Alpha Builders")
        Dim no = o.ContNo("Alpha Builders")
        ' The GST button on the opened form shows the registration pop-up listing the states.
        Dim gst = o.Post(o.Open("Alpha Builders"), New Dictionary(Of String, String) From {{C & "imgbtnGstRegistration", "GST"}})
        ' Spaces, line breaks and tabs are stripped so the check does not depend on whitespace
        ' between the markup and the state name.
        Assert.Contains(">Maharashtra", gst.Replace(" ", "").Replace(vbLf, "").Replace(vbCr, "").Replace(vbTab, ""))
        ' Takes the first grid row's name prefix from its cb checkbox.
        Dim rowName = Regex.Match(gst, "name=""([^""]*gvGstRegister\$ctl\d+\$)cb""").Groups(1).Value
        ' The row's state id comes from its hdfState_Id hidden field; Regex.Escape is needed
        ' because the prefix holds $ characters, which a pattern would read as anchors.
        Dim stateId = CInt(Regex.Match(gst, "name=""" & Regex.Escape(rowName) & "hdfState_Id""[^>]*value=""(\d+)""").Groups(1).Value)
        ' Saved as the browser posts it, through the control's update panel, with the Registered box the page's script
        ' enabled for the state the control holds as new.
        Dim saved = o.Post(gst, New Dictionary(Of String, String) From {{C & "GSTRegistration1$ddlSearchDropDown", CStr(no)}, {rowName & "cb", "on"},
                                                                       {rowName & "cbRegistered", "on"}, {rowName & "txtRemark", "Head office"}, {C & "GSTRegistration1$imgSave", "Save GST"},
                                                                       {"ctl00$ScriptManager1", C & "GSTRegistration1$upgst|" & C & "GSTRegistration1$imgSave"}, {"__ASYNCPOST", "true"}})
        Assert.Contains("scriptStartupBlock|ScriptContentWithTags|{""language"":""javascript"",""text"":""swal({title:\u0027\u0027, text:\u0027GST Registration Save Successfully\u0027", saved)
        ' CONCAT_WS joins Remark and Registered with a space, so "Head office 1" shows the remark
        ' and the ticked Registered box stored as 1.
        Assert.Equal("Head office 1", CStr(Scalar("SELECT CONCAT_WS(' ', Remark, Registered) FROM HighrisePurchase..Statewise_RegNos WHERE Ref_Id = @N AND Ref_Type = 2 AND State_Id = @S", "@N", no, "@S", stateId)))
    End Sub

    <Fact>
    Public Sub GstPopUpIsHiddenByClose()
        Dim o As New Org(True, "Alpha Builders")
        Dim gst = o.Post(o.Open("Alpha Builders"), New Dictionary(Of String, String) From {{C & "imgbtnGstRegistration", "GST"}})
        Assert.Contains("GSTRegistration1_GSTModel"" style=""display:block;""", gst)
        Dim closed = o.Post(gst, New Dictionary(Of String, String), C & "GSTRegistration1$lnkClose")
        ' Close hides both the pop-up and its mask.
        Assert.Contains("GSTRegistration1_GSTModel"" style=""display:none""", closed)
        Assert.Contains("GSTRegistration1_GSTMask"" style=""display:none""", closed)
    End Sub

    <Fact>
    Public Sub WebMethodsAnswerForTheSignedInOrganisation()
        Dim o As New Org(True, "Alpha Builders", "Beta Works")
        Dim no = o.ContNo("Alpha Builders")
        ' GetAccounts lists the accounts of the given group and company, here the TDS group's TDS
        ' 194C.
        Assert.Contains("TDS 194C", o.Site.PostJson(Page & "/GetAccounts", "{""groupNo"":" & o.TdsGroupNo & ",""companyId"":" & o.CompanyNo & "}"))
        ' "ALP" plus the GUID is Alpha Builders' PAN from the constructor; with ContractorNo "0"
        ' it is found, and with Alpha's own number it is expected to be left out.
        Assert.Contains("Alpha Builders", o.Site.PostJson(Page & "/GetContPAN", "{""PAN"":""ALP" & o.User.GUID & """,""ContractorNo"":""0""}"))
        Assert.DoesNotContain("Alpha Builders", o.Site.PostJson(Page & "/GetContPAN", "{""PAN"":""ALP" & o.User.GUID & """,""ContractorNo"":""" & no & """}"))
        Assert.Contains("""Category_name"":""Plumbing""", o.Site.PostJson(Page & "/BindCategory", "{""Lib_Id"":" & o.LibNo & "}"))
        Dim contractors = o.Site.PostJson(Page & "/BindContractor", "{}")
        Assert.Contains("""Contnm"":""Beta Works""", contractors)
        ' BindContractor's list is expected to include a "---Select-" entry besides the
        ' contractors.
        Assert.Contains("""Contnm"":""---Select-""", contractors)
        ' InsertUpdate takes the GST details as JSON; the row for state 29 is then read back by
        ' Ref_Id, Ref_Type 2 and State_Id.
        Assert.Contains("Success", o.Site.PostJson(Page & "/InsertUpdate", "{""objGst"":{""Ref_Id"":" & no & ",""User_Name"":""t"",""lstGstDtl"":[{""Ref_Type"":2,""State_Id"":29,""Registered"":1,""Composit"":0,""Reg_No"":""29ABC"",""Reg_date"":""2020-04-01T00:00:00"",""Remark"":""r"",""Status"":1,""Address"":""a""}]}}"))
        Assert.Equal("29ABC", CStr(Scalar("SELECT Reg_No FROM HighrisePurchase..Statewise_RegNos WHERE Ref_Id = @N AND Ref_Type = 2 AND State_Id = 29", "@N", no)))
    End Sub

    <Fact>
    Public Sub MandatoryFieldSettingsAreListedAndSaved()
        Dim o As New Org(True)
        ' Menu id built from the GUID: 800000000 plus the GUID's last eight digits, so GUID
        ' 123456789 gives 823456789, giving each organisation its own test menu id.
        Dim pageId = 800000000 + o.User.GUID Mod 100000000
        Scalar("INSERT INTO AdminTool..Menus (Menu_Id, Module_Id, Parent_Id, Menu_Name, Menu_Url, Menu_Type) VALUES (@P, 106, 0, 'Settings test', @U, 1)", "@P", pageId, "@U", "page" & pageId & ".aspx")
        ' One control of that page, txtPanNo, read back by its CId for the later calls.
        Dim cid = CInt(Scalar("INSERT INTO AdminTool..Page_Controls (Page_Id, Control_Name, Control_Label) VALUES (@P, 'txtPanNo', 'PAN'); SELECT MAX(CId) FROM AdminTool..Page_Controls WHERE Page_Id = @P", "@P", pageId))
        Assert.Contains("page" & pageId & ".aspx", o.Site.PostJson(Page & "/GetPageList", "{}"))
        Assert.Contains("txtPanNo", o.Site.PostJson(Page & "/GetControlsList", "{""PageNo"":""" & pageId & """}"))
        ' Marking the control mandatory stores a row for this organisation's GUID and that CId.
        Assert.Contains("true", o.Site.PostJson(Page & "/SaveControls", "{""objControls"":{""PageControls"":[{""CId"":" & cid & ",""IsMandatory"":true}]}}"))
        Assert.True(CBool(Scalar("SELECT IsMandatory FROM AdminTool..Page_Control_Mandatory WHERE GUID = @G AND CId = @C", "@G", o.User.GUID, "@C", cid)))
    End Sub

    <Fact>
    Public Sub MergeMovesTheOldContractorsRecordsAndRefusesTheSameContractor()
        Dim o As New Org(True, "Alpha Builders", "Alpha Builders Old")
        Dim keep = o.ContNo("Alpha Builders"), old = o.ContNo("Alpha Builders Old")
        ' The old contractor gets a category, an insurance policy, an account link and a work
        ' order, so each table the merge moves can be checked afterwards.
        Scalar("INSERT INTO HighriseContracting..Contractor_Category (contno, Category_Code, GUID) SELECT @O, MAX(Category_code), @G FROM SyroTec..Labour_Category WHERE Lib_No = @L", "@O", old, "@G", o.User.GUID, "@L", o.LibNo)
        Scalar("INSERT INTO HighriseContracting..Insurance_Details (Cont_no, Proj_no, policy_no) VALUES (@O, 0, 'POL-M');" &
               "INSERT INTO HighriseContracting..AcntLink (type, Ref, Proj, CrAcnt_no) VALUES (2, @O, 1, 5);" &
               "INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Project_Id, Contractor_Id) VALUES ('WO/M/1', 0, @O)", "@O", old)
        ' Merging a contractor into itself is refused.
        Assert.Contains("Both contractor can not be the same.", o.Site.PostJson("contractormerge.aspx/MergeContractorDetails", "{""objectMerge"":{""intContractorTobeMerge"":" & old & ",""intContractorMergeInto"":" & old & ",""strHostName"":""t""}}"))
        Assert.Contains("Contractor merged successfully.", o.Site.PostJson("contractormerge.aspx/MergeContractorDetails", "{""objectMerge"":{""intContractorTobeMerge"":" & old & ",""intContractorMergeInto"":" & keep & ",""strHostName"":""t""}}"))
        ' After the merge the old contractor row is gone and each of its records carries the kept
        ' contractor's number.
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Contractor WHERE contno = @O", "@O", old)))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM HighriseContracting..Contractor_Category WHERE contno = @K", "@K", keep)))
        Assert.Equal("POL-M", CStr(Scalar("SELECT policy_no FROM HighriseContracting..Insurance_Details WHERE Cont_no = @K", "@K", keep)))
        Assert.Equal(5, CInt(Scalar("SELECT CrAcnt_no FROM HighriseContracting..AcntLink WHERE type = 2 AND Ref = @K", "@K", keep)))
        Assert.Equal("WO/M/1", CStr(Scalar("SELECT WO_SrNo FROM HighriseContracting..WO_Header WHERE Contractor_Id = @K", "@K", keep)))
    End Sub

    ''' <summary>Posts the page's form with a file, as the browser does for the document upload (multipart), in o's session.</summary>
    Private Shared Function Upload(o As Org, pageText As String, fields As Dictionary(Of String, String), fileField As String, fileName As String, content As String) As String
        ' The boundary is made unique with a new Guid so it cannot appear inside a field value or
        ' the file text.
        Dim boundary = "----h9" & Guid.NewGuid().ToString("N")
        Dim form As New Dictionary(Of String, String)
        ' Copies every hidden input of the page so the post carries the page's state; the pattern
        ' expects type, name, id and value in that order, and values are HTML-decoded since the
        ' markup encodes them.
        For Each m As Match In Regex.Matches(pageText, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
            form(m.Groups(1).Value) = System.Net.WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' Given fields override hidden ones of the same name.
        For Each f In fields
            form(f.Key) = f.Value
        Next
        Dim body As New System.Text.StringBuilder()
        ' One part per field, each opening with the boundary line and a blank line before the
        ' value.
        For Each f In form
            body.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & f.Key & """" & vbCrLf & vbCrLf & f.Value & vbCrLf)
        Next
        ' The file part goes last with its file name and text/plain type, followed by the closing
        ' boundary with two trailing dashes.
        body.Append("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & fileField & """; filename=""" & fileName & """" & vbCrLf &
                    "Content-Type: text/plain" & vbCrLf & vbCrLf & content & vbCrLf & "--" & boundary & "--" & vbCrLf)
        Dim request = DirectCast(System.Net.WebRequest.Create(SiteClient.BaseUrl & Page), System.Net.HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "multipart/form-data; boundary=" & boundary
        ' A new cookie container holding only the two cookies copied from o's client makes the
        ' upload run in the same signed-in session.
        request.CookieContainer = New System.Net.CookieContainer()
        For Each name In {".MONOAUTH", "ASP.NET_SessionId"}
            If o.Site.Cookie(name) IsNot Nothing Then request.CookieContainer.Add(o.Site.Cookie(name))
        Next
        ' The body is encoded as UTF-8 and written whole; the reply is read back as text.
        Dim data = System.Text.Encoding.UTF8.GetBytes(body.ToString())
        Using stream = request.GetRequestStream()
            stream.Write(data, 0, data.Length)
        End Using
        Using response = request.GetResponse(), reader As New System.IO.StreamReader(response.GetResponseStream())
            Return reader.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub DocumentsAreUploadedRenamedDownloadedAndDeleted()
        Dim o As New Org(True, "Alpha Builders")
        ' Temp folder per organisation; the trailing "/" is needed because file paths below are
        ' built as folder & name.
        Dim folder = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "contractor-docs-" & o.User.GUID) & "/"
        System.IO.Directory.CreateDirectory(folder)
        ' The organisation's document path row for type 45 sets that folder as the default
        ' location uploads are written to.
        Scalar("INSERT INTO TELDAREXAdmin..Document_Path (GUID, DocType_Id, DocType_Name, Default_Location) VALUES (@G, 45, 'Contractor', @F)", "@G", o.User.GUID, "@F", folder)
        Dim no = o.ContNo("Alpha Builders")
        Dim attach = o.Post(o.Open("Alpha Builders"), New Dictionary(Of String, String) From {{C & "DocUpload1$btnAttachDoc", "Attach Document"}})
        Dim page = Upload(o, attach, New Dictionary(Of String, String) From {{C & "DocUpload1$txtRemark", "site plan"}, {C & "DocUpload1$btn_upload", "Upload"}}, C & "DocUpload1$FileUpload1", "plan.txt", "plan one")
        ' Stored names are the contractor's key, "_Contractor_" and the uploaded name, so
        ' contractor 17 uploading plan.txt gives 17_Contractor_plan.txt.
        Assert.Contains(">" & no & "_Contractor_plan.txt<", page)
        ' The attach button is posted again before the second upload, road.txt, which has no
        ' remark.
        page = Upload(o, o.Post(page, New Dictionary(Of String, String) From {{C & "DocUpload1$btnAttachDoc", "Attach Document"}}),
                      New Dictionary(Of String, String) From {{C & "DocUpload1$btn_upload", "Upload"}}, C & "DocUpload1$FileUpload1", "road.txt", "road two")
        ' The saved file holds the uploaded text unchanged, and its Documents row keeps the
        ' remark.
        Assert.Equal("plan one", System.IO.File.ReadAllText(folder & no & "_Contractor_plan.txt"))
        Assert.Equal("site plan", CStr(Scalar("SELECT Remark FROM TELDAREXAdmin..Documents WHERE GUID = @G AND Location = @L", "@G", o.User.GUID, "@L", no & "_Contractor_plan.txt")))
        ' Download on the ctl02 row returns the file's text as the response body.
        Assert.Equal("plan one", o.Post(page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "ctl02$imgbtnDownload")))
        ' The last document listed (the grid it is read from is shorter once it is gone).
        Dim left = o.Post(page, New Dictionary(Of String, String), SiteClient.PostBackTarget(page, "ctl03$lnkDelete"))
        ' Deleting removes both the listing and the file on disk, while plan.txt stays.
        Assert.DoesNotContain("_Contractor_road.txt<", left)
        Assert.Contains("_Contractor_plan.txt<", left)
        Assert.False(System.IO.File.Exists(folder & no & "_Contractor_road.txt"))
    End Sub

End Class
