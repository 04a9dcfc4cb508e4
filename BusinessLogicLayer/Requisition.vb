''' <summary>
''' One material requisition as a tree node under its task and material (TaskBL). TreeID extends
''' the material's TreeId with "_REQ_" and the requisition id.
''' </summary>
Public Class Requisition
    Public Property RequisitionID As Integer
    Public Property RequisitionName As String
    ''' <summary>
    ''' Date.MinValue when the requisition has no date.
    ''' </summary>
    Public Property RequisitionDate As Date
    Public Property Quantity As Double
    Public Property PONo As Integer
    Public Property PODetailID As Integer
    Public Property SupplierName As String
    Public Property POStatus As String
    Public Property TaskNo As Integer
    Public Property MaterialNo As Integer
    Public Property TreeID As String
End Class
