' Checks the Photos link of an unbilled work completion on RABillGeneration.aspx through the
' running site. Loaded seeds a library, labour, project, task, contractor and approved work order
' for a new user, adds two completions, signs in and posts the Load of the generation page.
' PhotosOf reads that page for the postback target of one completion's Photos link. Each test
' posts that target back together with the same page and inspects the gallery or alert in the
' response, so PhotosOf must be given the page Loaded returned.
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

' appimagegallery.ascx as RABillGeneration.aspx shows it: the Photos link of an unbilled completion.
Public Class GalleryTests

    ''' <summary>
    ''' Prefix of the posted names of the page's content controls, added to every form key sent to
    ''' them.
    ''' </summary>
    Private Const C As String = "ctl00$contentMain$"

    ''' <summary>A signed-in user with a work order of two approved, unbilled completions; returns the generation page
    ''' with them loaded, its client and the two completion ids.</summary>
    Private Shared Function Loaded(user As TestUser, ByRef site As SiteClient, ByRef wc1 As Integer, ByRef wc2 As Integer) As String
        Dim g = user.GUID
        ' Each seed statement inserts a row and then selects the largest key filtered by this
        ' user's GUID or by the parent row just made, and that value is kept as the new row's id.
        Dim libNo = CInt(Scalar("INSERT INTO HighrisePurchase..Library (GUID, Lib_Name) VALUES (@G, 'Lib'); SELECT MAX(Lib_No) FROM HighrisePurchase..Library WHERE GUID = @G", "@G", g))
        Dim labour = CInt(Scalar("INSERT INTO SyroTec..Labour (Lib_No, Labour_Name) VALUES (@L, 'Mason'); SELECT MAX(Labour_No) FROM SyroTec..Labour WHERE Lib_No = @L", "@L", libNo))
        Dim proj = CInt(Scalar("INSERT INTO SyroTec..Project (GUID, Projnm, Lib_No) VALUES (@G, 'Tower', @L); SELECT MAX(Projno) FROM SyroTec..Project WHERE GUID = @G", "@G", g, "@L", libNo))
        Dim task = CInt(Scalar("INSERT INTO SyroTec..Task (ProjNO, Tree_Id, tasknm, Task_Type, Status, Start_dt) VALUES (@P, '1.', 'Footings', 4, 2, NOW()); SELECT MAX(taskno) FROM SyroTec..Task WHERE ProjNO = @P", "@P", proj))
        Dim cont = CInt(Scalar("INSERT INTO HighriseContracting..Contractor (GUID, contnm) VALUES (@G, 'Alpha Builders'); SELECT MAX(contno) FROM HighriseContracting..Contractor WHERE GUID = @G", "@G", g))
        ' Is_Approved 1 and WOType_Id 1 agree with the hdWOtype posted by the Load below, and the
        ' serial number carries the GUID so it differs for each user.
        Dim wo = CInt(Scalar("INSERT INTO HighriseContracting..WO_Header (WO_SrNo, Contractor_Id, Project_Id, Wo_Date, WOType_Id, WO_Title, Is_Approved, User_Name) VALUES (@S, @C, @P, NOW(), 1, 'Masonry', 1, 'tests');" &
                             "SELECT MAX(WO_No) FROM HighriseContracting..WO_Header WHERE Project_Id = @P", "@S", "WO" & g, "@C", cont, "@P", proj))
        ' Builds one completion on its own work-order line (rate 100, the given quantity) with a
        ' single 100 percent payment stage, completed in full with RABill_Id 0 so it is on no
        ' bill, and returns the completion id.
        Dim completion = Function(qty As Integer)
                             Dim line = CInt(Scalar("INSERT INTO HighriseContracting..WO_Detail (WO_No, Task_No, Labour_No, Qty, Original_Qty, Rate, Retaintion, WODetail_Status) VALUES (@W, @T, @L, @Q, @Q, 100, 0, 0);" &
                                                    "SELECT MAX(WODetail_Id) FROM HighriseContracting..WO_Detail WHERE WO_No = @W", "@W", wo, "@T", task, "@L", labour, "@Q", qty))
                             Dim ps = CInt(Scalar("INSERT INTO HighriseContracting..Payment_Schedule (WoDetail_Id, PS_Description, PS_Percent) VALUES (@D, 'Stage', 100); SELECT MAX(PS_Id) FROM HighriseContracting..Payment_Schedule WHERE WoDetail_Id = @D", "@D", line))
                             Return CInt(Scalar("INSERT INTO HighriseContracting..Work_Completion (WODetail_Id, PS_Id, WC_Date, Qty_Completed, RABill_Id, Exec_by, Status) VALUES (@D, @P, NOW(), @Q, 0, @C, 1);" &
                                                "SELECT MAX(WC_Id) FROM HighriseContracting..Work_Completion WHERE WODetail_Id = @D", "@D", line, "@P", ps, "@Q", qty, "@C", cont))
                         End Function
        ' wc1 covers 10 and wc2 covers 20, on separate lines, so uploads given to one can be
        ' checked against the other.
        wc1 = completion(10)
        wc2 = completion(20)
        site = user.SignedIn()
        Return site.PostBack("RABillGeneration.aspx", site.GetPage("RABillGeneration.aspx"), New Dictionary(Of String, String) From {
                             {C & "hdProjNo", CStr(proj)}, {C & "hdWONo", CStr(wo)}, {C & "hdWOtype", "1"}, {C & "imgBtnLoadData", "Load"}})
    End Function

    ''' <summary>The Photos link of the grid row of completion wc, as the browser's __doPostBack target.</summary>
    Private Shared Function PhotosOf(page As String, wc As Integer) As String
        ' Decoding turns the encoded quotes of the rendered links into plain ones. With Singleline
        ' the lazy .*? crosses line breaks and stops at the first lblWCId after each link, so
        ' group 1, the link's postback target, is paired with group 2, the id in the same row.
        Dim rows = Regex.Matches(WebUtility.HtmlDecode(page), "__doPostBack\('([^']*lnkViewAttachments)'.*?lblWCId[^>]*>(\d+)<", RegexOptions.Singleline)
        ' First throws when no row shows this id, which fails the test before any postback.
        Return rows.Cast(Of Match)().First(Function(m) CInt(m.Groups(2).Value) = wc).Groups(1).Value
    End Function

    <Fact>
    Public Sub Photos_ShowTheCompletionsImagesAndVideos()
        Dim user As New TestUser()
        Dim site As SiteClient = Nothing, wc1, wc2 As Integer
        Dim page = Loaded(user, site, wc1, wc2)
        ' The relative folder holds the GUID so each run has its own directory; the same text is
        ' stored as Default_Location and expected in the URLs.
        Dim folder = "Temp/photos" & user.GUID & "/"
        ' The files go under the Web folder two levels above the test binaries, where the site
        ' resolves that relative folder.
        Dim disk = IO.Directory.CreateDirectory(IO.Path.Combine(TestBin, "..", "..", "Web", folder)).FullName
        IO.File.WriteAllText(IO.Path.Combine(disk, "wall.jpg"), "wall image")
        IO.File.WriteAllText(IO.Path.Combine(disk, "walk.mp4"), "walk video")
        ' wc1 gets type 41 uploads: two images, a video and a PDF, and roof.jpg has no file on
        ' disk. other.jpg has type 26 and next.jpg belongs to wc2, so neither should appear.
        Scalar("INSERT INTO TeldarexAdmin..Document_Path (GUID, DocType_Id, DocType_Name, Default_Location) VALUES (@G, 41, 'Site photos', @F);" &
               "INSERT INTO TeldarexAdmin..Documents (GUID, DocType_Id, Ref_Id, Location) VALUES (@G, 41, @W, 'wall.jpg'), (@G, 41, @W, 'roof.jpg'), (@G, 41, @W, 'walk.mp4'), (@G, 41, @W, 'notes.pdf'), (@G, 26, @W, 'other.jpg'), (@G, 41, @W2, 'next.jpg')",
               "@G", user.GUID, "@F", folder, "@W", wc1, "@W2", wc2)
        Dim shown = site.PostBack("RABillGeneration.aspx", page, New Dictionary(Of String, String), PhotosOf(page, wc1))
        ' The gallery is cut off at the first closing div, so the img and video tags must come
        ' before it.
        Dim gallery = Regex.Match(shown, "class=""appimagegallery"".*?</div>", RegexOptions.Singleline).Value
        Dim images = Regex.Matches(gallery, "<img src='([^']*)'").Cast(Of Match)().Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).ToList()
        ' Both type 41 images are listed in insertion order through the image handler with folder
        ' and GUID; roof.jpg is listed too, although it has no file.
        Assert.Equal({"GetImageHandler.ashx?ImageName=wall.jpg&Type=" & folder & "&GUID=" & user.GUID,
                      "GetImageHandler.ashx?ImageName=roof.jpg&Type=" & folder & "&GUID=" & user.GUID}, images)
        Assert.Equal("wall image", site.GetPage(images(0)))
        ' The video links straight to its relative path rather than through the handler, and the
        ' site serves the written content from there.
        Dim video = Regex.Match(gallery, "<video src='([^']*)'").Groups(1).Value
        Assert.Equal(folder & "walk.mp4", video)
        Assert.Equal("walk video", site.GetPage(video))
        Assert.DoesNotContain("notes.pdf", gallery)
        Assert.DoesNotContain("other.jpg", gallery)
        Assert.DoesNotContain("next.jpg", gallery)
    End Sub

    <Fact>
    Public Sub Photos_OfACompletionWithoutUploads_SayNoneFound()
        Dim user As New TestUser()
        Dim site As SiteClient = Nothing, wc1, wc2 As Integer
        Dim page = Loaded(user, site, wc1, wc2)
        ' No uploads exist for wc2 here, so its link yields the alert and no gallery.
        Dim shown = site.PostBack("RABillGeneration.aspx", page, New Dictionary(Of String, String), PhotosOf(page, wc2))
        Assert.Contains("alert('No uploads found!')", shown)
        Assert.DoesNotContain("class=""appimagegallery""", shown)
    End Sub

End Class
