''' <summary>
''' Attachments. LabourRequisition imports this class for the codes in CommonUtility.
''' </summary>
Public Class AttachmentBL

    Public Class CommonUtility

        ''' <summary>
        ''' Document type of an attachment: the labour requisition's documents are the ones that the
        ''' requisition browse lists (Constants.DocTypeID.LabourRequisitionBrowse = 86).
        ''' </summary>
        Public Enum DocumentTypes
            LabourRequisition = 86
        End Enum

        ''' <summary>
        ''' Passed by LabourRequisition to InsertUpdateLabourRequisition when it saves a line.
        ''' </summary>
        Public Enum RequisitionStatus
            InsertComplete = 0
        End Enum
    End Class
End Class
