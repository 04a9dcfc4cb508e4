''' <summary>
''' Attachments. LabourRequisition imports this class for the codes in CommonUtility.
''' </summary>
Public Class AttachmentBL

    Public Class CommonUtility

        ''' <summary>
        ''' Document type of an attachment. LabourRequisition takes a number that the App's
        ''' DocTypeID list does not use.
        ''' </summary>
        Public Enum DocumentTypes
            LabourRequisition = 46
        End Enum

        ''' <summary>
        ''' Passed by LabourRequisition to InsertUpdateLabourRequisition when it saves a line.
        ''' </summary>
        Public Enum RequisitionStatus
            InsertComplete = 0
        End Enum
    End Class
End Class
