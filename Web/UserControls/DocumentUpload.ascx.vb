' Lets a user attach files to a record identified by DocTypeID and DocRefID, list those files in a
' paged grid, download them and delete them. The storage folder for a document type is column 2 of
' the first row returned by GetDocumentPath. ValidatdocumentPath disables the upload buttons when
' that folder is unset or missing. An upload first saves the posted file under its bare name in
' that folder. SaveDocument then renames it to "DocRefID_DocType_name" and records it through the
' document service, and the grid is rebound from the service; downloads stream the file into the
' response, while deletes remove the record and then the file.
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.Web.UI
Imports System.IO
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Text

Public Partial Class DocumentUpload
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Raised at the end of btn_upload_Click, whatever its outcome, and of btnAttachDoc_Click, so a
    ''' handler on the containing page runs after each of these postbacks.
    ''' </summary>
    Public Event ShowModalPopUp()

    ''' <summary>
    ''' Table with no columns or rows; binding it gives gvDocument no data rows, so the grid renders
    ''' its empty-data content instead of earlier rows.
    ''' </summary>
    Dim dtempty As New DataTable
    ''' <summary>
    ''' Kept in ViewState under the key "IsPopUp " with its trailing space, so it survives
    ''' postbacks; reading it before any set returns 0. Load, upload and every grid event handler
    ''' here set it to 1.
    ''' </summary>
    Public Property IsPopUp() As Integer
        Get
            Return CType(ViewState("IsPopUp "), Integer)
        End Get

        Set(ByVal value As Integer)
            ViewState("IsPopUp ") = value
        End Set
    End Property

#Region "Document Attachment"
    ''' <summary>
    ''' Reading before any set yields 0, because CType of Nothing to Integer is 0; the value
    ''' persists across postbacks in ViewState.
    ''' </summary>
    Public Property DocRefID() As Integer
        Get
            Return CType(ViewState("DocRefID"), Integer)
        End Get
        Set(ByVal value As Integer)
            ViewState("DocRefID") = value
        End Set
    End Property

    ''' <summary>
    ''' Selects both the storage folder through GetDocumentPath and the document list;
    ''' ValidatdocumentPath checks nothing while it is 0 or less.
    ''' </summary>
    Public Property DocTypeID() As Integer
        Get
            Return CType(ViewState("DocTypeID"), Integer)
        End Get
        Set(ByVal value As Integer)
            ViewState("DocTypeID") = value
        End Set
    End Property
    ''' <summary>
    ''' Forms the middle part of stored file names after trimming, e.g. DocRefID 42 and DocType "PO"
    ''' give "42_PO_report.pdf".
    ''' </summary>
    Public Property DocType() As String
        Get
            Return CType(ViewState("DocType"), String)
        End Get
        Set(ByVal value As String)
            ViewState("DocType") = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the hidden field, so after a postback it returns what the browser posted in
    ''' hdDocFilePath, not the ViewState copy that the setter also writes.
    ''' </summary>
    Public Property DocFilePath() As String

        Get
            Dim strDocGUID As String
            strDocGUID = hdDocFilePath.Value
            Return strDocGUID
        End Get
        Set(ByVal value As String)
            ViewState("DocFilePath") = value
            hdDocFilePath.Value = value
        End Set
    End Property
    ''' <summary>
    ''' Sends a stored document to the browser as an attachment, looking it up in the folder for the
    ''' current DocTypeID. A Nothing name or a file that is not on disk leaves the response
    ''' untouched.
    ''' </summary>
    Private Sub DownloadFile(ByVal Filename As String)

        Dim ds As New DataSet()
        If Filename IsNot Nothing Then
            Dim fbytes() As Byte
            Dim doc_service As New DocumentManagementService.DocumentManagementService
            ds = doc_service.GetDocumentPath(DocTypeID, SessionManager.GUID)


            ' Filename is the stored name taken from the grid's lblLocation label, so it is
            ' resolved relative to the type's folder.
            Dim strFileName As String = System.IO.Path.Combine(ds.Tables(0).Rows(0).Item(2).ToString().Trim, Filename.Trim())
            Dim fi As New System.IO.FileInfo(strFileName)
            Dim fs As FileStream

            If (IO.File.Exists(strFileName)) Then
                fs = fi.Open(FileMode.Open, FileAccess.Read, FileShare.Read)
                ' The whole file is read into memory first; a length beyond the Integer range
                ' makes CInt throw, which the caller's Try hands to ExceptionHandler.
                ReDim fbytes(CInt(fi.Length) - 1)
                fs.Read(fbytes, 0, CInt(fi.Length))
                fs.Close()
                Using MyMemoryStream As New MemoryStream(fbytes)

                    Dim BytesToRead As Int32
                    Dim FileSize As Long = MyMemoryStream.Length
                    ' Chunks are at most 5000 bytes: a 12,000-byte file goes out as 5000, 5000 and
                    ' 2000 bytes, while a 300-byte file goes out as one 300-byte chunk.
                    BytesToRead = IIf(FileSize >= 5000, 5000, FileSize)
                    ' VB array bounds are inclusive, so this buffer holds FileSize + 1 bytes,
                    ' always enough for one chunk.
                    Dim Buffer(FileSize) As Byte

                    ' Earlier output and headers are cleared so that only the file bytes and the
                    ' headers below reach the client.
                    Response.Clear()
                    Response.ClearContent()
                    Response.ClearHeaders()
                    Response.BufferOutput = True
                    Response.AddHeader("Content-Disposition", "attachment; filename=" & fi.Name)
                    Response.AddHeader("Content-Length", fi.Length.ToString())
                    Response.ContentType = "application/octet-stream"
                    Dim length As Int32
                    ' Stops early if the browser disconnects; otherwise it runs until every byte
                    ' of the memory stream has been written.
                    Do While FileSize > 0 And Response.IsClientConnected
                        length = MyMemoryStream.Read(Buffer, 0, BytesToRead)
                        Response.OutputStream.Write(Buffer, 0, length)
                        FileSize = FileSize - length
                    Loop
                    Response.Flush()
                    Response.Close()

                End Using
            End If

        End If

    End Sub
    ''' <summary>
    ''' Compares the trimmed name with the lblLocation text of each row now in gvDocument.Rows.
    ''' After a paged FillGrid this covers only the rows of the page on screen. An empty grid gives
    ''' False.
    ''' </summary>
    Private Function CheckFileExist(ByVal strFileName As String) As Boolean
        Dim vRow As GridViewRow
        Dim lblLocation As Label
        For Each vRow In gvDocument.Rows
            lblLocation = DirectCast(vRow.FindControl("lblLocation"), Label)
            If lblLocation.Text.Trim = strFileName.Trim Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Function createTable() As DataTable
        Dim dtEntity As DataTable
        Dim column As DataColumn
        dtEntity = New DataTable()
        column = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "Srno"
        dtEntity.Columns.Add(column)
        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "FilePath"
        dtEntity.Columns.Add(column)
        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "FileName"
        dtEntity.Columns.Add(column)
        column = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "filesize"
        dtEntity.Columns.Add(column)
        createTable = dtEntity
    End Function

    ''' <summary>
    ''' Stores the table's XML text in Session under "XMLdt", replacing any earlier value.
    ''' </summary>
    Private Sub MakeXML(ByVal dt As DataTable)
        Dim sw As StringWriter = New StringWriter()
        dt.WriteXml(sw, True)
        Session("XMLdt") = sw.ToString()
    End Sub
    ''' <summary>
    ''' Rebinds gvDocument with one page of documents for DocTypeID and DocRefID, after
    ''' ValidatdocumentPath has refreshed the folder check and the upload buttons. The page rows are
    ''' read from Tables(0) of the FilterDataPageWise result, and the total count feeding the pager
    ''' from the first cell of Tables(1).
    ''' </summary>
    Public Sub FillGrid()

        ValidatdocumentPath()
        Dim strDocTypeId As String
        Dim ds As New DataSet
        Dim intDocRef As Integer = DocRefID
        strDocTypeId = DocTypeID

        Dim IntRecCount As Integer
        Dim dt As DataTable = New DataTable()
        hdIsFirstRecord.Value = 0
        GridViewPager.Visible = False
        ' Turns the pager's current page into the index the filter takes by subtracting the
        ' pager's page-number offset.
        Dim intpageInventory As Integer = GridViewPager.PagerCurrentPage - GridViewPager.DataContainerPageIndexPageNumberDifference
        Dim dsPage As New DataSet
        Dim svcPurchase As New DocumentManagementService.DocumentManagementService
        ' DocTypeID is an Integer, so its string form is never empty and this branch runs even
        ' when it is 0.
        If strDocTypeId.ToString().Trim() <> Nothing Then
            dt = svcPurchase.GetPurchaseDocumentDetails(CInt(strDocTypeId.Trim()), intDocRef, SessionManager.GUID).Tables(0)
            dsPage = Services.FilterDataPageWise(dt, intpageInventory, GridViewPager.PagerDataContainerSize)
        End If

        IntRecCount = 0
        If dsPage.Tables(1) IsNot Nothing AndAlso dsPage.Tables(1).Rows.Count > 0 Then
            IntRecCount = CInt(dsPage.Tables(1).Rows(0)(0))
        End If
        Dim dtPurchaseDoc As New DataTable()
        dtPurchaseDoc = dsPage.Tables(0)

        If dtPurchaseDoc.Rows.Count = 0 Then
        Else
        End If
        ' Only a non-empty page updates the pager count; an empty result binds dtempty with the
        ' pager hidden.
        If dtPurchaseDoc.Rows.Count > 0 Then
            If dsPage.Tables(0).Rows.Count > 0 Then
                GridViewPager.PagerRecordCount = IntRecCount
                gvDocument.DataSource = dtPurchaseDoc
                gvDocument.DataBind()
            End If
        Else
            GridViewPager.Visible = False
            gvDocument.DataSource = dtempty
            gvDocument.DataBind()
        End If
    End Sub


    ''' <summary>
    ''' Runs when the pager changes page; clearing EditIndex first makes every rebound row
    ''' read-only.
    ''' </summary>
    Protected Sub GridViewPager_BindDataContainer() Handles GridViewPager.BindDataContainer
        gvDocument.EditIndex = -1
        FillGrid()
    End Sub

    ''' <summary>
    ''' Unpaged rebind used right after an upload: binds every document for the given type and
    ''' reference, or dtempty when there are none. strDocTypeId must be numeric text, since it
    ''' passes through CInt.
    ''' </summary>
    Private Sub FillGrid(ByVal strDocTypeId As String, ByVal intDocRef As Integer)

        ValidatdocumentPath()
        Dim dtPurchaseDoc As New DataTable
        Dim ds As New DataSet
        Dim Svcpurchase As New DocumentManagementService.DocumentManagementService()
        dtPurchaseDoc = Svcpurchase.GetPurchaseDocumentDetails(CInt(strDocTypeId), intDocRef, SessionManager.GUID).Tables(0)
        If dtPurchaseDoc.Rows.Count > 0 Then
            gvDocument.DataSource = dtPurchaseDoc
            gvDocument.DataBind()
        Else
            gvDocument.DataSource = dtempty
            gvDocument.DataBind()
        End If
    End Sub

    ''' <summary>
    ''' Renames the just-saved upload in the type's folder and records it through
    ''' SavePurchaseDocumentInsertUpdate. It relies on btn_upload_Click having saved the file under
    ''' strFileName first. A new name already shown in the grid stops it with "File Already Exist"
    ''' before anything is renamed or stored.
    ''' </summary>
    Private Sub SaveDocument(ByVal strFileName As String, ByVal strRemark As String)
        Try
            lblErrorMessage.Visible = False
            lblErrorMessage.InnerText = ""
            Dim Svcpurchase As New DocumentManagementService.DocumentManagementService()
            Dim lstParams As New List(Of String)
            Dim intId As Integer
            Dim strLocation As List(Of String) = New List(Of String)()
            Dim strNewFileName As String
            strNewFileName = DocRefID() & "_" & DocType.ToString().Trim() & "_" & strFileName.Trim()
            ' Commas become spaces: "a,b.pdf" for reference 42 and type "PO" ends as "42_PO_a
            ' b.pdf". btn_upload_Click builds its name by the same rule, so both duplicate checks
            ' compare the same name.
            strNewFileName = strNewFileName.Replace(",", " ")
            If CheckFileExist(strNewFileName) = True Then
                lblErrorMessage.Visible = True
                lblErrorMessage.InnerText = "File Already Exist"
                Exit Sub
            Else
                lblErrorMessage.Visible = False
                lblErrorMessage.InnerText = ""

                ' RenameFile takes a bare new name, so the file stays in the document folder; an
                ' existing file of that name makes it throw into the Catch below.
                My.Computer.FileSystem.RenameFile(System.IO.Path.Combine(GetDocumentFolder(), strFileName.Trim), strNewFileName)
            End If

            ' The service receives these only by position, all as strings: 0, type id, reference
            ' id, new file name, remark.
            lstParams.Add(0)
            lstParams.Add(DocTypeID())
            lstParams.Add(DocRefID())
            lstParams.Add(strNewFileName)
            lstParams.Add(strRemark)
            intId = Svcpurchase.SavePurchaseDocumentInsertUpdate(lstParams.ToArray, SessionManager.GUID)
            ' On success the upload panel closes and the attach button returns, reversing
            ' btnAttachDoc_Click.
            divUpload.Visible = False
            btnAttachDoc.Visible = True

        Catch ex As Exception
            Dim strError As New StringBuilder
            strError.Append("User=" & Session("username"))
            strError.Append("; CurrentProject=" & Session("CurrentProject"))
            ExceptionHandler(ex, strError.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the trimmed column 2 of the first row that GetDocumentPath gives for DocTypeID; an
    ''' empty result throws, which the callers' Try blocks hand to ExceptionHandler.
    ''' </summary>
    Private Function GetDocumentFolder() As String
        Dim svcDocument As New DocumentManagementService.DocumentManagementService
        Dim dsDocPath As DataSet = svcDocument.GetDocumentPath(DocTypeID, SessionManager.GUID)
        Return dsDocPath.Tables(0).Rows(0).Item(2).ToString().Trim()
    End Function

    ''' <summary>
    ''' Shows the message built by Services.ErrorHandlingService in lblErrorMessage; if building it
    ''' fails as well, a bare error heading and the second exception's text are written straight
    ''' into the response.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, Optional ByVal strAdditionalInfo As String = "")
        Try
            lblErrorMessage.Visible = True
            lblErrorMessage.InnerText = Services.ErrorHandlingService(ex, strAdditionalInfo)

        Catch exHandler As Exception
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & exHandler.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' btn_upload_Click 
    ''' To upload file to server location
    ''' </summary>
    Protected Sub btn_upload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_upload.Click
        Dim dsPath As New DataSet()
        IsPopUp = 1
        If FileUpload1.HasFile Then

            Dim strFileName As String = [FileUpload1].PostedFile.FileName.ToString()
            Dim FileNameIsExist As Boolean = False
            Dim objHttpFileCollection As HttpFileCollection = Request.Files
            Dim i As Integer = 0

            ' Only the first file in the request is handled, whichever input posted it.
            Dim myFile As HttpPostedFile = objHttpFileCollection(0)
            Try
                If (myFile.ContentLength > 0) Then
                    ' The duplicate check uses the name the file will have after SaveDocument
                    ' renames it, so repeating an upload for this record is refused before
                    ' anything is written.
                    If CheckFileExist((DocRefID() & "_" & DocType.ToString().Trim() & "_" & System.IO.Path.GetFileName(myFile.FileName).Trim()).Replace(",", " ")) = True Then
                        lblErrorMessage.Visible = True
                        lblErrorMessage.InnerText = "File Already Exist"
                        Exit Sub
                    Else
                        lblErrorMessage.Visible = False
                        lblErrorMessage.InnerText = ""

                        ' The file is saved under its bare client name, which is also what
                        ' FileUpload1.FileName passes to SaveDocument for the rename, so these two
                        ' calls must stay in this order.
                        myFile.SaveAs(GetDocumentFolder() + "\" + System.IO.Path.GetFileName(myFile.FileName))

                    End If
                    'Save the File into Database
                    SaveDocument(FileUpload1.FileName, txtRemark.Text.Trim())
                    ' The ViewState values are converted implicitly to the String and Integer
                    ' parameters.
                    FillGrid(ViewState("DocTypeID"), ViewState("DocRefID"))

                End If

            Catch ex As Exception
                Dim strError As New StringBuilder
                strError.Append("User=" & Session("username"))

                ExceptionHandler(ex, strError.ToString)
            End Try
        Else
            lblErrorMessage.Visible = True
            lblErrorMessage.InnerText = "Please Select File"
        End If
        RaiseEvent ShowModalPopUp()
    End Sub

    Protected Sub gvDocument_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gvDocument.PageIndexChanging
        gvDocument.PageIndex = e.NewPageIndex
        FillGrid()
    End Sub
    ''' <summary>
    ''' Dispatches the grid's row buttons by command name; each branch finds its row and reads the
    ''' stored file name from that row's lblLocation label.
    ''' </summary>
    Protected Sub gvDocument_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gvDocument.RowCommand
        IsPopUp = 1

        Dim row As GridViewRow
        Dim lblLocation As Label
        Dim iRowIndex As Integer
        Try

            If e.CommandName = "Delete" Then
                Dim dsDocPath As DataSet
                Dim strFolderPath As String

                Dim svcPurchase As New DocumentManagementService.DocumentManagementService
                Dim intIsDeleted As Integer = 0


                ' The row comes from the clicked LinkButton's naming container, so the command
                ' source must be a LinkButton for this cast to succeed.
                Dim gvrow As GridViewRow = DirectCast(DirectCast(e.CommandSource, LinkButton).NamingContainer, GridViewRow)
                Dim rowIndex As Integer = gvrow.RowIndex
                gvrow = gvDocument.Rows(rowIndex)
                Dim rowDetail As GridViewRow = gvDocument.Rows(rowIndex)
                Dim lblLoc As Label = DirectCast(gvDocument.Rows(rowIndex).FindControl("lblLocation"), Label)
                Dim lblDoc_Id As Label = DirectCast(gvDocument.Rows(rowIndex).FindControl("lblDoc_Id"), Label)
                dsDocPath = svcPurchase.GetDocumentPath(DocTypeID, SessionManager.GUID)
                strFolderPath = dsDocPath.Tables(0).Rows(0).Item(2)
                Dim strFileName As String = lblLoc.Text.Trim()
                strFolderPath = strFolderPath.Trim() + "\" + strFileName
                ' The file is removed from disk only after the service reports a removed record, a
                ' result above 0, and only if the file still exists; a failed removal leaves both
                ' record and file in place.
                intIsDeleted = svcPurchase.RemoveDocument(CInt(lblDoc_Id.Text), SessionManager.GUID)

                If intIsDeleted > 0 Then
                    If IO.File.Exists(strFolderPath) Then
                        IO.File.Delete(strFolderPath)
                    End If

                End If

            End If
            If e.CommandName = "Select" Then
                ' For this command the row index arrives in CommandArgument.
                iRowIndex = Convert.ToInt32(e.CommandArgument)
                row = gvDocument.Rows(iRowIndex)
                lblLocation = DirectCast(gvDocument.Rows(iRowIndex).FindControl("lblLocation"), Label)
                Dim strLabelText As String = lblLocation.Text.Trim()
            End If
            ' DownloadFile clears the response and writes the file into it, which works only as a
            ' full postback; DocumentUpload_Load arranges that by registering the grid with the
            ' ScriptManager.
            If e.CommandName.ToString().Equals("DownLoad") Then
                Dim gvrow As GridViewRow = DirectCast(DirectCast(e.CommandSource, LinkButton).NamingContainer, GridViewRow)
                Dim rowIndex As Integer = gvrow.RowIndex
                Dim rowDetail As GridViewRow = gvDocument.Rows(rowIndex)
                Dim lnkBtn As LinkButton = DirectCast(gvDocument.Rows(rowIndex).FindControl("imgbtnDownload"), LinkButton)
                Dim lblLoc As Label = DirectCast(gvDocument.Rows(rowIndex).FindControl("lblLocation"), Label)
                Dim strFileName As String = lblLoc.Text.Trim()
                Dim arr As String() = strFileName.Split("\")
                Dim lbl As Label = DirectCast(gvDocument.Rows(rowIndex).FindControl("lblLocation"), Label)
                DownloadFile(strFileName)
            End If
        Catch ex As Exception
            Dim strError As New StringBuilder
            strError.Append("User=" & Session("username"))
            ExceptionHandler(ex, strError.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Cells 0 to 2 are hidden on header and data rows alike so the columns stay aligned;
    ''' RowDataBound still reads the text of hidden cell 0.
    ''' </summary>
    Protected Sub gvDocument_RowCreated(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvDocument.RowCreated
        IsPopUp = 1
        If e.Row.RowType = DataControlRowType.DataRow Or e.Row.RowType = DataControlRowType.Header Then

            e.Row.Cells(0).Visible = False
            e.Row.Cells(1).Visible = False
            e.Row.Cells(2).Visible = False

        End If
    End Sub
    Protected Sub gvDocument_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gvDocument.RowDataBound
        IsPopUp = 1
        'The Header portion will also come in this event, so if the row was a header row, 
        If (e.Row.RowType = DataControlRowType.DataRow) Then
            ' Every data row shows the current DocTypeID, not a value from its own data.
            Dim lblDocType As Label = DirectCast(e.Row.FindControl("lblDocType"), Label)
            lblDocType.Text = DocTypeID
            ' A value of -1 in hidden cell 0 hides the delete button, the first control in cell 5,
            ' so such rows cannot be deleted from the grid.
            If (e.Row.Cells(0).Text = "-1") Then
                Dim btnDelete As Button = DirectCast(e.Row.Cells(5).Controls(0), Button)
                btnDelete.Visible = False
            End If
            Dim lnkbtnDownload As LinkButton = DirectCast(e.Row.FindControl("imgbtnDownload"), LinkButton)
            Dim lblLoc As Label = DirectCast(e.Row.FindControl("lblLocation"), Label)
            Dim strFileName As String = lblLoc.Text.Trim()
            Dim arr As String() = strFileName.Split("\")
            Dim sb As StringBuilder
            sb = New StringBuilder()
            ' Builds an onclick such as "javascript: return ReturnDocuments(1,'42_PO_a b.pdf');";
            ' the page's ReturnDocuments function runs first, and a false result cancels the
            ' download postback.
            sb.Append("javascript:")
            sb.Append(" return ReturnDocuments(")
            sb.Append("1," & "'" & strFileName & "'")
            sb.Append(");")
            lnkbtnDownload.Attributes.Add("onclick", sb.ToString())
        End If
    End Sub
    Protected Sub DocumentUpload_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init

    End Sub
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
        Dim resourceList As New List(Of ResourceURL)
        Try
            ' A "text/css" entry becomes a link tag and a "text/javascript" entry a script tag in
            ' the page head, which needs runat="server" for Page.Header to exist; other types are
            ' ignored.
            For Each resource As ResourceURL In resourceList
                If resource.ResourceType = "text/css" Then
                    Dim lnkCss As New HtmlLink
                    lnkCss.Href = resource.ResourceHref
                    lnkCss.Attributes.Add("rel", resource.ResourceRel)
                    lnkCss.Attributes.Add("type", resource.ResourceType)
                    Page.Header.Controls.Add(lnkCss)
                End If
                If resource.ResourceType = "text/javascript" Then
                    Dim js As New HtmlGenericControl("script")
                    js.Attributes("type") = resource.ResourceType
                    js.Attributes("src") = resource.ResourceHref
                    Page.Header.Controls.Add(js)
                End If
            Next

        Catch ex As Exception
            Dim strError As New StringBuilder
            strError.Append("User=" & Session("username"))
            ExceptionHandler(ex, strError.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks that the folder configured for DocTypeID exists on the server and enables or disables
    ''' btnAttachDoc and btn_upload to match. When DocTypeID is 0 or less, or no table comes back,
    ''' it changes nothing and the buttons keep their earlier state.
    ''' </summary>
    Private Sub ValidatdocumentPath()
        If DocTypeID > 0 Then
            Dim dsDocPath As DataSet
            Dim strFolderPath As String
            Dim svcPurchase As New DocumentManagementService.DocumentManagementService
            dsDocPath = svcPurchase.GetDocumentPath(DocTypeID, SessionManager.GUID)
            If dsDocPath.Tables.Count > 0 Then
                If dsDocPath.Tables(0).Rows.Count > 0 Then
                    ' A DBNull path means no folder is configured; it gets the same message as an
                    ' empty result.
                    If (Not IsDBNull(dsDocPath.Tables(0).Rows(0).Item(2))) Then


                        strFolderPath = dsDocPath.Tables(0).Rows(0).Item(2).ToString().Trim()
                        If IO.Directory.Exists(strFolderPath) = False Then
                            lblErrorMessage.InnerText = " Document attachment path does not exists, for these documents"
                            lblErrorMessage.Visible = True
                            btnAttachDoc.Enabled = False
                            btn_upload.Enabled = False
                        Else
                            ' On success the folder path goes into hdFilePaths for the client
                            ' side, and any earlier error text is cleared.
                            hdFilePaths.Value = strFolderPath
                            btnAttachDoc.Enabled = True
                            btn_upload.Enabled = True
                            lblErrorMessage.InnerText = ""
                            lblErrorMessage.Visible = False
                        End If
                    Else
                        lblErrorMessage.InnerText = "Document attachment path is not configured,for these documents"

                        lblErrorMessage.Visible = True
                        btnAttachDoc.Enabled = False
                        btn_upload.Enabled = False
                    End If
                Else

                    lblErrorMessage.InnerText = "Document attachment path is not configured,for these documents"
                    lblErrorMessage.Visible = True
                    btnAttachDoc.Enabled = False
                    btn_upload.Enabled = False
                End If


            End If
        End If
    End Sub
    Protected Sub DocumentUpload_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' FileUpload posts file bytes only with multipart encoding; HtmlControl attributes are
        ' kept in view state, so setting it on the first request is enough.
        If Not IsPostBack Then Me.Page.Form.Attributes.Add("enctype", "multipart/form-data")
        IsPopUp = 1

        Dim scriptMgr As New ScriptManager()
        ' GetCurrent returns the page's ScriptManager, which must exist; registering the grid
        ' makes its commands full postbacks, as downloads and uploads need inside an UpdatePanel.
        scriptMgr = ScriptManager.GetCurrent(Page)
        scriptMgr.RegisterPostBackControl(gvDocument)

    End Sub

    ''' <summary>
    ''' The "Delete" command is carried out in gvDocument_RowCommand. The grid is rebound here, after it has read
    ''' the row of the command (Mono's GridView reads Rows(index) after RowCommand), so the document disappears.
    ''' </summary>
    Protected Sub gvDocument_RowDeleting(ByVal sender As Object, ByVal e As GridViewDeleteEventArgs) Handles gvDocument.RowDeleting
        FillGrid()
    End Sub

    ''' <summary>
    ''' Opens the upload panel and hides the attach button; SaveDocument reverses both after a
    ''' successful save.
    ''' </summary>
    Protected Sub btnAttachDoc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAttachDoc.Click
        divUpload.Visible = True
        btnAttachDoc.Visible = False
        RaiseEvent ShowModalPopUp()
    End Sub


#End Region
End Class
