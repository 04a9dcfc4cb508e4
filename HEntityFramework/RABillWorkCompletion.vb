''' <summary>
''' The work completions billed in one RA bill, handed to RABillDL.RABill_Insert.
''' </summary>
Public Class RABillWorkCompletionHeader
    Public Property RABillWorkCompletionDetailsList As New List(Of RABillWorkCompletionDetails)
End Class

''' <summary>
''' One billed work completion. TaxArray holds the eight tax amounts of the line in order.
''' </summary>
Public Class RABillWorkCompletionDetails
    Public Property WC_Id As Integer
    Public Property WODetails_Id As Integer
    Public Property CurrAmt As Double
    Public Property OtherAmt As Double
    Public Property TaxArray As ArrayList
    Public Property UserName As String
End Class

''' <summary>
''' The PF/ESI lines of one RA bill, handed to RABillDL.RABill_Insert.
''' </summary>
Public Class RABillPFESIHeader
    Public Property RABillPFESIDetailsList As New List(Of RABillPFESI)
End Class

''' <summary>
''' One labourer's PF/ESI line of an RA bill (SP_Web_RABill_PFESI_Insert).
''' </summary>
Public Class RABillPFESI
    Public Property Emp_Id As Integer
    Public Property Attended_Days As Decimal
    Public Property From_Date As Date
    Public Property To_Date As Date
    Public Property Rate As Decimal
    Public Property Labour_Amount As Decimal
    Public Property PF_Empl_Rate As Decimal
    Public Property PF_Empl_Amount As Decimal
    Public Property PF_Empr_Rate As Decimal
    Public Property PF_Empr_Amount As Decimal
    Public Property ESI_Empl_Rate As Decimal
    Public Property ESI_Empl_Amount As Decimal
    Public Property ESI_Empr_Rate As Decimal
    Public Property ESI_Empr_Amount As Decimal
    Public Property RABill_Id As Integer
    Public Property Remark As String
    Public Property Status As Integer
    Public Property GUID As Integer
    Public Property Entry_Date As Date
    Public Property UserName As String
    Public Property Comp_Name As String
End Class
