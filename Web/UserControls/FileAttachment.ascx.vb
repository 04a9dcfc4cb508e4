Imports System.IO

''' <summary>
''' Attachment box of the document pages (LabourRequisition, labourrequisitionbrowse, RABillApprove,
''' RABillBrowse, RABillGeneration, workorderbrowse): lists, uploads, downloads and deletes the documents
''' of the host's record through the document service, as DocumentUpload.ascx does. The host's hidden
''' fields name them: the document type in hdDocTypeID, the record's id in the field RefField names
''' (e.g. RefField="hdProjNo"). The box shows once the host holds a record.
''' </summary>
Public Class UserControls_FileAttachment
    Inherits System.Web.UI.UserControl

    Protected WithEvents divFileAttachment As HtmlGenericControl
    Protected WithEvents fuDocument As FileUpload
    Protected WithEvents txtRemark As TextBox
    Protected WithEvents btnUpload As Button
    Protected WithEvents lblMessage As HtmlGenericControl
    Protected WithEvents gvFileAttachment As GridView

    ''' <summary>The ID of the host's hidden field that holds the id of the record the documents belong to.</summary>
    Public Property RefField As String

    Private Function HostValue(ByVal id As String) As Integer
        Dim field As HiddenField = If(String.IsNullOrEmpty(id), Nothing, TryCast(NamingContainer.FindControl(id), HiddenField))
        Return If(field Is Nothing, 0, CInt(Val(field.Value)))
    End Function

    Private ReadOnly Property DocTypeID As Integer
        Get
            Return HostValue("hdDocTypeID")
        End Get
    End Property

    Private ReadOnly Property RefID As Integer
        Get
            Return HostValue(RefField)
        End Get
    End Property

    ''' <summary>The document type's folder (it ends with a path separator).</summary>
    Private Function Folder() As String
        Return New DocumentManagementService.DocumentManagementService().GetDocumentPath(DocTypeID, SessionManager.GUID).Tables(0).Rows(0).Item(2).ToString().Trim()
    End Function

    ''' <summary>The upload posts the whole page (a file cannot go in a partial postback).</summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Page.Form.Enctype = "multipart/form-data"
        ScriptManager.GetCurrent(Page).RegisterPostBackControl(btnUpload)
    End Sub

    ''' <summary>Saves the file in the type's folder as "record_file name" and records it with its remark.</summary>
    Protected Sub btnUpload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload.Click
        Try
            If Not fuDocument.HasFile Then
                lblMessage.InnerText = "Please Select File"
                Exit Sub
            End If
            Dim fileName As String = RefID & "_" & Path.GetFileName(fuDocument.FileName)
            fuDocument.SaveAs(Folder() & fileName)
            Dim service As New DocumentManagementService.DocumentManagementService
            service.SavePurchaseDocumentInsertUpdate({"0", CStr(DocTypeID), CStr(RefID), fileName, txtRemark.Text.Trim()}, SessionManager.GUID)
            txtRemark.Text = ""
            lblMessage.InnerText = ""
        Catch ex As Exception
            lblMessage.InnerText = ex.Message
        End Try
    End Sub

    ''' <summary>Download: a copy in Temp/ opens in a new window. Remove: the record, then its file.</summary>
    Protected Sub gvFileAttachment_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles gvFileAttachment.RowCommand
        Try
            If e.CommandName = "Download" Then
                Dim fileName As String = Path.GetFileName(CStr(e.CommandArgument))
                File.Copy(Folder() & fileName, Server.MapPath("~/Temp/" & fileName), True)
                ScriptManager.RegisterStartupScript(Me, Me.GetType(), "download", "window.open('" & HttpUtility.JavaScriptStringEncode("Temp/" & Uri.EscapeDataString(fileName)) & "');", True)
            ElseIf e.CommandName = "Remove" Then
                Dim parts() As String = CStr(e.CommandArgument).Split("/"c)
                Dim service As New DocumentManagementService.DocumentManagementService
                If service.RemoveDocument(CInt(parts(0)), SessionManager.GUID) > 0 AndAlso File.Exists(Folder() & Path.GetFileName(parts(1))) Then
                    File.Delete(Folder() & Path.GetFileName(parts(1)))
                End If
            End If
        Catch ex As Exception
            lblMessage.InnerText = ex.Message
        End Try
    End Sub

    ''' <summary>The record's documents, listed after the host's events have set its fields.</summary>
    Protected Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRender
        divFileAttachment.Visible = RefID <> 0
        If RefID = 0 Then Exit Sub
        Dim service As New DocumentManagementService.DocumentManagementService
        gvFileAttachment.DataSource = service.GetPurchaseDocumentDetails(DocTypeID, RefID, SessionManager.GUID).Tables(0)
        gvFileAttachment.DataBind()
    End Sub

End Class
