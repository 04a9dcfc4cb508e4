''' <summary>
''' One measurement-book line of a work completion (Sp_Web_MBRecord_Insert).
''' </summary>
Public Class MB
    Public Property MBId As Integer
    Public Property WCId As Integer
    Public Property Description As String
    Public Property Number As Integer
    Public Property Length As Double
    Public Property Breadth As Double
    Public Property Depth As Double
    Public Property Qty As Double
    Public Property Remark As String
    Public Property Status As Integer
End Class
