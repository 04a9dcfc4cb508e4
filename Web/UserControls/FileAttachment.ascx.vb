''' <summary>
''' Attachment box of the document pages (LabourRequisition, labourrequisitionbrowse, RABillApprove,
''' RABillBrowse, RABillGeneration, workorderbrowse). No server code uses its members: the page's
''' hidden document fields and its attachment web methods (workorderbrowse: FillGrid,
''' UploadDocument, DownloadDocument, DeleteDocument) serve it from the browser.
''' </summary>
Public Class UserControls_FileAttachment
    Inherits System.Web.UI.UserControl
End Class
