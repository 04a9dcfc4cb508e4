''' <summary>
''' Holds a bill's amounts and percentage rates as public fields that serialization can copy; every
''' field starts at zero except TaxAfterDrCr.
''' </summary>
<Serializable> _
Public Class RABillCRDRData
    ''' <summary>
    ''' An Integer rather than a Decimal, and defaults to 1 rather than 0.
    ''' </summary>
    Public TaxAfterDrCr As Integer = 1
    Public GrossAmount As Decimal = 0
    Public Debit As Decimal = 0 ' Dedution
    Public Credit As Decimal = 0 ' Addition
    Public AdvRecovery As Decimal = 0 ' Dedution
    Public Other As Decimal = 0 ' Dedution
    Public Ret_Per As Decimal = 0 ' Dedution
    Public ST_Per As Decimal = 0 ' Addition
    Public ST_OnPer As Decimal = 0
    Public VAT_Per As Decimal = 0
    Public VAT_OnPer As Decimal = 0
    Public WCT_Per As Decimal = 0
    Public WCT_OnPer As Decimal = 0
    Public TDS_Per As Decimal = 0
    Public QualityDebit As Decimal = 0 ' Dedution
    Public ST_Provider_Contribution As Decimal = 0
    Public ST_Receiver_Contribution As Decimal = 0
End Class
