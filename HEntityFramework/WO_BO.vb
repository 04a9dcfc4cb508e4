''' <summary>
''' Carries work-order data between layers as plain objects. WODetail holds one line's quantities,
''' rates, tax values and dates, and WORemark holds a remark linked to a header id and a detail id.
''' WOTaxEdit holds a line's tax settings plus a loose ArrayList, and clsWOTaxEdit groups many
''' WOTaxEdit rows with a budget head and amount. No member here computes, validates or converts
''' anything: every property stores and returns its value unchanged, so keeping related fields
''' consistent is the caller's job. BudgetRefType numbers the kinds of record a budget entry can
''' refer to. The four delegates describe functions that check or consume budget amounts, for one
''' budget or for several at once.
''' </summary>
Public Class WODetail
    ''' <summary>
    ''' Value-type fields start at zero and string fields at Nothing, so an unset WODetail reads as
    ''' id 0, quantity 0 and no text rather than raising an error.
    ''' </summary>
    Private _WO_No As Int32
    Private _WODetail_Id As Int32
    Private _Labour_No As Int32
    Private _Qty As Decimal
    Private _Rate As Decimal
    Private _Specifications As String
    Private _Brand_Id As Int32
    Private _Discount As Decimal
    Private _RMDetail_Id As Int32
    Private _WODetail_Status As Int32
    Private _Task_No As Int32
    Private _Retaintion As Decimal
    Private _Work_Tax As Decimal
    ''' <summary>
    ''' An unassigned Date field holds Date.MinValue, and callers can tell an unset date from a real
    ''' one only by comparing against that value.
    ''' </summary>
    Private _Start_Date As Date
    Private _Completion_date As Date
    Private _STax As Decimal
    Private _VATOnPer As Decimal
    Private _STOnPer As Decimal
    Private _VATONRateVar As Int32
    Private _VATONQtyVar As Int32
    Private _STONRateVar As Int32
    Private _STONQtyVar As Int32
    Private _UsrNm As String
    Private _CompNm As String
    Private _PaymentSchedule As Int32
    Private _GUID As Int32
    Private _BudgetHeadId As Int32
    ''' <summary>
    ''' Stored as given and not summed from STax, Work_Tax or the percentage fields, so whoever sets
    ''' the tax values must also set this total to match.
    ''' </summary>
    Private _TotalTax As Decimal

    Public Property WO_No() As Int32
        Get
            Return _WO_No
        End Get
        Set(ByVal value As Int32)
            _WO_No = value
        End Set
    End Property
    Public Property WODetail_Id() As Int32
        Get
            Return _WODetail_Id
        End Get
        Set(ByVal value As Int32)
            _WODetail_Id = value
        End Set
    End Property

    Public Property Labour_No() As Int32
        Get
            Return _Labour_No
        End Get
        Set(ByVal value As Int32)
            _Labour_No = value
        End Set
    End Property
    ''' <summary>
    ''' Qty and Rate are Decimal, so a line amount built from them keeps exact decimal digits; for
    ''' example, 2.5 × 120.40 gives exactly 301.00 with no binary floating-point error.
    ''' </summary>
    Public Property Qty() As Decimal
        Get
            Return _Qty
        End Get
        Set(ByVal value As Decimal)
            _Qty = value
        End Set
    End Property

    Public Property Rate() As Decimal
        Get
            Return _Rate
        End Get
        Set(ByVal value As Decimal)
            _Rate = value
        End Set
    End Property

    Public Property Specifications() As String
        Get
            Return _Specifications
        End Get
        Set(ByVal value As String)
            _Specifications = value
        End Set
    End Property

    Public Property Brand_Id() As Int32
        Get
            Return _Brand_Id
        End Get
        Set(ByVal value As Int32)
            _Brand_Id = value
        End Set
    End Property
    ''' <summary>
    ''' Discount and Retaintion accept any Decimal, including negative values or values above 100,
    ''' so any limits must be enforced where they are set or used.
    ''' </summary>
    Public Property Discount() As Decimal
        Get
            Return _Discount
        End Get
        Set(ByVal value As Decimal)
            _Discount = value
        End Set
    End Property
    Public Property RMDetail_Id() As Int32
        Get
            Return _RMDetail_Id
        End Get
        Set(ByVal value As Int32)
            _RMDetail_Id = value
        End Set
    End Property
    Public Property WODetail_Status() As Int32
        Get
            Return _WODetail_Status
        End Get
        Set(ByVal value As Int32)
            _WODetail_Status = value
        End Set
    End Property
    Public Property Task_No() As Int32
        Get
            Return _Task_No
        End Get
        Set(ByVal value As Int32)
            _Task_No = value
        End Set
    End Property
    Public Property Retaintion() As Decimal
        Get
            Return _Retaintion
        End Get
        Set(ByVal value As Decimal)
            _Retaintion = value
        End Set
    End Property
    Public Property Work_Tax() As Decimal
        Get
            Return _Work_Tax
        End Get
        Set(ByVal value As Decimal)
            _Work_Tax = value
        End Set
    End Property
    Public Property Start_Date() As Date
        Get
            Return _Start_Date
        End Get
        Set(ByVal value As Date)
            _Start_Date = value
        End Set
    End Property
    ''' <summary>
    ''' No check ties Completion_date to Start_Date, so a completion earlier than the start is
    ''' stored without complaint.
    ''' </summary>
    Public Property Completion_date() As Date
        Get
            Return _Completion_date
        End Get
        Set(ByVal value As Date)
            _Completion_date = value
        End Set
    End Property
    Public Property STax() As Decimal
        Get
            Return _STax
        End Get
        Set(ByVal value As Decimal)
            _STax = value
        End Set
    End Property
    Public Property VATOnPer() As Decimal
        Get
            Return _VATOnPer
        End Get
        Set(ByVal value As Decimal)
            _VATOnPer = value
        End Set
    End Property
    Public Property STOnPer() As Decimal
        Get
            Return _STOnPer
        End Get
        Set(ByVal value As Decimal)
            _STOnPer = value
        End Set
    End Property
    Public Property VATONRateVar() As Int32
        Get
            Return _VATONRateVar
        End Get
        Set(ByVal value As Int32)
            _VATONRateVar = value
        End Set
    End Property
    Public Property VATONQtyVar() As Int32
        Get
            Return _VATONQtyVar
        End Get
        Set(ByVal value As Int32)
            _VATONQtyVar = value
        End Set
    End Property
    Public Property STONRateVar() As Int32
        Get
            Return _STONRateVar
        End Get
        Set(ByVal value As Int32)
            _STONRateVar = value
        End Set
    End Property
    Public Property STONQtyVar() As Int32
        Get
            Return _STONQtyVar
        End Get
        Set(ByVal value As Int32)
            _STONQtyVar = value
        End Set
    End Property
    Public Property UsrNm() As String
        Get
            Return _UsrNm
        End Get
        Set(ByVal value As String)
            _UsrNm = value
        End Set
    End Property

    Public Property CompNm() As String
        Get
            Return _CompNm
        End Get
        Set(ByVal value As String)
            _CompNm = value
        End Set
    End Property


    Public Property PaymentSchedule() As Int32
        Get
            Return _PaymentSchedule
        End Get
        Set(ByVal value As Int32)
            _PaymentSchedule = value
        End Set
    End Property


    ''' <summary>
    ''' This is an Int32, not a System.Guid, so it is compared and stored as an ordinary integer.
    ''' </summary>
    Public Property GUID() As Int32
        Get
            Return _GUID
        End Get
        Set(ByVal value As Int32)
            _GUID = value
        End Set
    End Property

    ''' <summary>
    ''' This is an Int32, while clsWOTaxEdit.BudgetHeadId is a String, so moving a value between the
    ''' two needs an explicit conversion.
    ''' </summary>
    Public Property BudgetHeadId() As Int32
        Get
            Return _BudgetHeadId
        End Get
        Set(ByVal value As Int32)
            _BudgetHeadId = value
        End Set
    End Property
    Public Property TotalTax() As Decimal
        Get
            Return _TotalTax
        End Get
        Set(ByVal value As Decimal)
            _TotalTax = value
        End Set
    End Property

End Class

''' <summary>
''' A remark record that links text to a header id, a detail id and a Ref_ID. Type and Status are
''' kept as raw integers whose meaning is decided by the code that reads them.
''' </summary>
Public Class WORemark
    Private _Header_ID As Int32
    Private _Detail_ID As Int32
    Private _Description As String
    Private _RemDate As String
    Private _Type As Int32
    Private _Ref_ID As Int32
    Private _Status As Int32
    Private _UserName As String
    Private _GUID As Int32

    Public Property Header_ID() As Int32
        Get
            Return _Header_ID
        End Get
        Set(ByVal value As Int32)
            _Header_ID = value
        End Set
    End Property
    Public Property Detail_ID() As Int32
        Get
            Return _Detail_ID
        End Get
        Set(ByVal value As Int32)
            _Detail_ID = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    ''' <summary>
    ''' RemDate is a String, so no date parsing or format check happens here. The text keeps
    ''' whatever format the caller supplied, and sorting it orders characters, not calendar
    ''' positions.
    ''' </summary>
    Public Property RemDate() As String
        Get
            Return _RemDate
        End Get
        Set(ByVal value As String)
            _RemDate = value
        End Set
    End Property

    Public Property Type() As Int32
        Get
            Return _Type
        End Get
        Set(ByVal value As Int32)
            _Type = value
        End Set
    End Property
    Public Property Ref_ID() As Int32
        Get
            Return _Ref_ID
        End Get
        Set(ByVal value As Int32)
            _Ref_ID = value
        End Set
    End Property
    Public Property Status() As Int32
        Get
            Return _Status
        End Get
        Set(ByVal value As Int32)
            _Status = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
        End Set
    End Property
    Public Property GUID() As Int32
        Get
            Return Me._GUID
        End Get
        Set(ByVal value As Int32)
            Me._GUID = value
        End Set
    End Property

End Class

''' <summary>
''' Holds one work-order line's tax and deduction settings together with its identifying fields
''' (WO_No, WODetail_Id, Seq_No, RMDetail_Id) and its Qty, Rate and Specifications, so one object
''' carries both the line and its tax settings.
''' </summary>
Public Class WOTaxEdit

    Private _WODetail_Id As Integer
    Private _VAT As Decimal
    Private _VATON As Decimal
    Private _ST As Decimal
    Private _STON As Decimal
    Private _User_Name As String
    Private _Comp_Name As String
    Private _TrailType As Integer
    Private _WO_No As Int32
    Private _ServiceTax_Scheme_ID As Integer
    Private _TDS_Account As Integer
    Private _WCT_AC_No As Integer
    ''' <summary>
    ''' WCT_On_Per is an Integer while the neighbouring percentage fields are Decimal, so it can
    ''' only hold whole numbers.
    ''' </summary>
    Private _WCT_On_Per As Integer
    Private _Tax_Scheme_Id As Integer
    Private _state As Integer
    ''' <summary>
    ''' These percentages accept any Decimal. Nothing here limits them to 0 to 100 or checks
    ''' PF_Empl_Per against PF_Empr_Per, or ESI_Empl_Per against ESI_Empr_Per.
    ''' </summary>
    Private _PF_Empl_Per As Decimal
    Private _PF_Empr_Per As Decimal
    Private _ESI_Empl_Per As Decimal
    Private _ESI_Empr_Per As Decimal
    Private _Labour_Cess_OnPer As Decimal
    Private _Labour_Cess_Per As Decimal
    Private _Insurance_Cess_Per As Decimal
    Private _WO_Title As String
    ''' <summary>
    ''' Seq_No is text, so ordering by it as a string puts "10" before "9" unless the reader
    ''' converts it to a number first.
    ''' </summary>
    Private _Seq_No As String
    Private _Qty As Decimal
    Private _Rate As Decimal
    Private _RMDetail_Id As Integer
    Private _Specifications As String
    ''' <summary>
    ''' WB_Id is a String while the other ids in this class are Integer, so it is never converted or
    ''' range-checked here.
    ''' </summary>
    Private _WB_Id As String
    Private _TotalTax As Decimal
    ''' <summary>
    ''' A public field, not a property, created empty with each instance. As an untyped ArrayList,
    ''' its items come back as Object and the reader must cast them, and any caller can replace or
    ''' clear the whole list.
    ''' </summary>
    Public arrList As New ArrayList

    Property WODetail_Id() As Integer
        Get
            Return _WODetail_Id
        End Get
        Set(ByVal value As Integer)
            _WODetail_Id = value
        End Set
    End Property

    Property VAT() As Decimal
        Get
            Return _VAT
        End Get
        Set(ByVal value As Decimal)
            _VAT = value
        End Set
    End Property

    Property VATON() As Decimal
        Get
            Return _VATON
        End Get
        Set(ByVal value As Decimal)
            _VATON = value
        End Set
    End Property

    Property ST() As Decimal
        Get
            Return _ST
        End Get
        Set(ByVal value As Decimal)
            _ST = value
        End Set
    End Property

    Property STON() As Decimal
        Get
            Return _STON
        End Get
        Set(ByVal value As Decimal)
            _STON = value
        End Set
    End Property

    Property User_Name() As String
        Get
            Return _User_Name
        End Get
        Set(ByVal value As String)
            _User_Name = value
        End Set
    End Property

    Property Comp_Name() As String
        Get
            Return _Comp_Name
        End Get
        Set(ByVal value As String)
            _Comp_Name = value
        End Set
    End Property

    Property TrailType() As Integer
        Get
            Return _TrailType
        End Get
        Set(ByVal value As Integer)
            _TrailType = value
        End Set
    End Property

    Property WO_No() As Int32
        Get
            Return _WO_No
        End Get
        Set(ByVal value As Int32)
            _WO_No = value
        End Set
    End Property

    Property ServiceTax_Scheme_ID() As Integer
        Get
            Return _ServiceTax_Scheme_ID
        End Get
        Set(ByVal value As Integer)
            _ServiceTax_Scheme_ID = value
        End Set
    End Property

    Property TDS_Account() As Integer
        Get
            Return _TDS_Account
        End Get
        Set(ByVal value As Integer)
            _TDS_Account = value
        End Set
    End Property

    Property WCT_AC_No() As Integer
        Get
            Return _WCT_AC_No
        End Get
        Set(ByVal value As Integer)
            _WCT_AC_No = value
        End Set
    End Property

    Property WCT_On_Per() As Integer
        Get
            Return _WCT_On_Per
        End Get
        Set(ByVal value As Integer)
            _WCT_On_Per = value
        End Set
    End Property

    Property Tax_Scheme_Id() As Integer
        Get
            Return _Tax_Scheme_Id
        End Get
        Set(ByVal value As Integer)
            _Tax_Scheme_Id = value
        End Set
    End Property

    Property state() As Integer
        Get
            Return _state
        End Get
        Set(ByVal value As Integer)
            _state = value
        End Set
    End Property

    Property PF_Empl_Per() As Decimal
        Get
            Return _PF_Empl_Per
        End Get
        Set(ByVal value As Decimal)
            _PF_Empl_Per = value
        End Set
    End Property

    Property PF_Empr_Per() As Decimal
        Get
            Return _PF_Empr_Per
        End Get
        Set(ByVal value As Decimal)
            _PF_Empr_Per = value
        End Set
    End Property

    Property ESI_Empl_Per() As Decimal
        Get
            Return _ESI_Empl_Per
        End Get
        Set(ByVal value As Decimal)
            _ESI_Empl_Per = value
        End Set
    End Property

    Property ESI_Empr_Per() As Decimal
        Get
            Return _ESI_Empr_Per
        End Get
        Set(ByVal value As Decimal)
            _ESI_Empr_Per = value
        End Set
    End Property

    Property Labour_Cess_OnPer() As Decimal
        Get
            Return _Labour_Cess_OnPer
        End Get
        Set(ByVal value As Decimal)
            _Labour_Cess_OnPer = value
        End Set
    End Property

    Property Labour_Cess_Per() As Decimal
        Get
            Return _Labour_Cess_Per
        End Get
        Set(ByVal value As Decimal)
            _Labour_Cess_Per = value
        End Set
    End Property

    Property Insurance_Cess_Per() As Decimal
        Get
            Return _Insurance_Cess_Per
        End Get
        Set(ByVal value As Decimal)
            _Insurance_Cess_Per = value
        End Set
    End Property

    Public Property WO_Title() As String
        Get
            Return _WO_Title
        End Get
        Set(ByVal value As String)
            _WO_Title = value
        End Set
    End Property

    Public Property Seq_No() As String
        Get
            Return _Seq_No
        End Get
        Set(ByVal value As String)
            _Seq_No = value
        End Set
    End Property

    Public Property Qty() As Decimal
        Get
            Return _Qty
        End Get
        Set(ByVal value As Decimal)
            _Qty = value
        End Set
    End Property

    Public Property Rate() As Decimal
        Get
            Return _Rate
        End Get
        Set(ByVal value As Decimal)
            _Rate = value
        End Set
    End Property

    Public Property RMDetail_Id() As Integer
        Get
            Return _RMDetail_Id
        End Get
        Set(ByVal value As Integer)
            _RMDetail_Id = value
        End Set
    End Property

    Public Property Specifications() As String
        Get
            Return _Specifications
        End Get
        Set(ByVal value As String)
            _Specifications = value
        End Set
    End Property

    Public Property WB_Id() As String
        Get
            Return _WB_Id
        End Get
        Set(ByVal value As String)
            _WB_Id = value
        End Set
    End Property


    Public Property TotalTax() As Decimal
        Get
            Return _TotalTax
        End Get
        Set(ByVal value As Decimal)
            _TotalTax = value
        End Set
    End Property

End Class
''' <summary>
''' Groups several WOTaxEdit rows under one budget head. WODetailList starts as an empty list in
''' each instance, so callers can Add to it without a null check unless something reassigns it.
''' </summary>
Public Class clsWOTaxEdit
    Public WODetailList As New List(Of WOTaxEdit)


    ''' <summary>
    ''' BudgetHeadId and BudgetAmount are auto-implemented String properties that start as Nothing.
    ''' Any numeric use must parse them and handle a missing or non-numeric value at that point.
    ''' </summary>
    Public Property BudgetHeadId As String

    Public Property BudgetAmount As String
End Class

''' <summary>
''' Each value is fixed explicitly, so members can be stored and compared as numbers, and
''' renumbering one would change the meaning of numbers already stored. No member has the value 0,
''' so a default BudgetRefType variable matches no name.
''' </summary>
Public Enum BudgetRefType
    PurchaseOrder = 1
    WorkOrder = 2
    PODebitNoteCreditNote = 3
    WODebitNoteCreditNote = 4
    PurchaseBillExtraamount = 5
    RABillExtraamount = 6
    Extrarequisition = 7
    GRNwithoutPO = 8
    DepartmentalBill = 9
    SalesMarketingBill = 10
    SalesBrokerageBill = 11
    AdminExpensesBill = 12
    HRMobilebill = 13
    VoucherAddEditDelete = 14
    Contractor = 15
    RABill = 16
    ''' <summary>
    ''' WORKORDER_DETAIL below shares the value 17, so ToString or Enum.GetName on 17 may return
    ''' either name. Compare values, not names.
    ''' </summary>
    WODetailId = 17
    ' Ref_Id is a work-order detail id under both names: RaiseWorkOrderDL consumes with WODetailId
    ' and WODL recovers the same detail with WORKORDER_DETAIL.
    WORKORDER_DETAIL = WODetailId
End Enum

''' <summary>
''' Checks one amount against one budget. The implementing function receives the budget id and the
''' selected amount and returns True or False; this declaration fixes only the signature.
''' </summary>
Public Delegate Function delValidateBudgetSingle(budgetId As Int32, SelectedAmount As Decimal) As Boolean
''' <summary>
''' Takes the ids and amounts as two strings rather than lists, so the implementing function and its
''' callers decide how several pairs are packed into them.
''' </summary>
Public Delegate Function delValidateBudgetMultiple(budgetIds As String, SelectedAmounts As String) As Boolean
''' <summary>
''' Consumes budget for a single BudgetConsumeRecovery item and reports success as a Boolean.
''' Despite the parameter name, it takes one item, not a list.
''' </summary>
Public Delegate Function delConsumeBudgetSingle(lstConsumeBudget As BudgetConsumeRecovery) As Boolean
''' <summary>
''' List form of the consume delegate. One call handles several BudgetConsumeRecovery items and
''' returns one Boolean for all of them together.
''' </summary>
Public Delegate Function delConsumeBudgetMultiple(lstConsumeBudget As List(Of BudgetConsumeRecovery)) As Boolean
