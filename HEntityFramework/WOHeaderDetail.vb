''' <summary>
''' Carries a WO header together with its WODetail rows. Most members are plain get/set pairs over
''' private fields. The rows live in the public WODetailList, which every new instance starts as an
''' empty list. MatAmt is the only member that converts, exposing a String over a Decimal field.
''' BudgetHeadId and BudgetAmount stay Strings with no conversion. No member reads another, so
''' values can be set in any order.
''' </summary>
Public Class WOHeaderDetail
    Private _WO_No As Integer
    Private _Contractor_Id As Integer
    ''' <summary>
    ''' Dates are value types, so an unset Wo_Date, ValidTill_Date, CommencementDate or
    ''' CompletionDate reads as Date.MinValue, and nothing checks that an end date falls after its
    ''' start.
    ''' </summary>
    Private _Wo_Date As Date
    Private _ValidTill_Date As Date
    Private _Project_Id As Integer
    Private _WO_Status As Integer
    Private _Remark_Print As String
    Private _Remark As String
    Private _Category_id As Integer
    ''' <summary>
    ''' Decimal storage behind the String-typed MatAmt property, so the amount keeps Decimal
    ''' precision whatever text form callers use.
    ''' </summary>
    Private _MatAmt As Decimal
    Private _CommencementDate As Date
    Private _CompletionDate As Date
    Private _MaxAdv As Decimal
    Private _WO_Title As String
    Private _TDSAC As Integer
    Private _WOType_Id As Integer
    Private _MaxRet As Decimal
    Private _STS_Id As Integer
    Private _WCT As Integer
    Private _WCTPer As Decimal
    ''' <summary>
    ''' Initialized inline, so each instance gets its own empty list rather than Nothing; because it
    ''' is a public field, callers can still replace or clear it.
    ''' </summary>
    Public WODetailList As New List(Of WODetail)
    Private _UserName As String
    Private _State_id As Integer
    ''' <summary>
    ''' These Decimal values are only stored; nothing here bounds them or computes with them.
    ''' </summary>
    Private _PF_Empl_Per As Decimal
    Private _PF_Empr_Per As Decimal
    Private _ESI_Empl_Per As Decimal
    Private _ESI_Empr_Per As Decimal
    Private _Labour_Cess_OnPer As Decimal
    Private _Labour_Cess_Per As Decimal
    Private _Insurance_Cess_Per As Decimal
    ''' <summary>
    ''' Both budget fields are Strings, so a caller that needs the id as a number or the amount for
    ''' arithmetic must parse them; unlike MatAmt, nothing converts them here.
    ''' </summary>
    Private _BudgetHeadId As String
    Private _BudgetAmount As String

    ''' <summary>
    ''' Reads 0 until assigned; nothing here generates or checks the number.
    ''' </summary>
    Property WO_No() As Integer
        Get
            Return _WO_No
        End Get
        Set(ByVal Value As Integer)
            _WO_No = Value
        End Set
    End Property
    Property Contractor_Id() As Integer
        Get
            Return _Contractor_Id
        End Get
        Set(ByVal Value As Integer)
            _Contractor_Id = Value
        End Set
    End Property
    Property Wo_Date() As Date
        Get
            Return _Wo_Date
        End Get
        Set(ByVal Value As Date)
            _Wo_Date = Value
        End Set
    End Property

    '--------ValidTill_Date------------------
    Property ValidTill_Date() As Date
        Get
            Return _ValidTill_Date
        End Get
        Set(ByVal Value As Date)
            _ValidTill_Date = Value
        End Set
    End Property

    '--------Project_Id--------------------------------
    Property Project_Id() As Integer
        Get
            Return _Project_Id
        End Get
        Set(ByVal Value As Integer)
            _Project_Id = Value
        End Set
    End Property

    '---------WO_Status------------------------------
    Property WO_Status() As Integer
        Get
            Return _WO_Status
        End Get
        Set(ByVal Value As Integer)
            _WO_Status = Value
        End Set
    End Property

    '---------Remark_Print------------------------------
    Property Remark_Print() As String
        Get
            Return _Remark_Print
        End Get
        Set(ByVal Value As String)
            _Remark_Print = Value
        End Set
    End Property

    '---------Remark------------------------------
    Property Remark() As String
        Get
            Return _Remark
        End Get
        Set(ByVal Value As String)
            _Remark = Value
        End Set
    End Property

    '------------Category_Id----------------------------
    Property Category_id() As Integer
        Get
            Return _Category_id
        End Get
        Set(ByVal Value As Integer)
            _Category_id = Value
        End Set
    End Property
    '================ MatAmt================================
    Property MatAmt() As String
        Get
            ' The Decimal is converted to String implicitly, which compiles only with Option
            ' Strict Off and formats with the current culture; for example, a stored 1250.5 reads
            ' back as "1250.5" where the decimal separator is a period.
            Return (_MatAmt)
        End Get
        Set(ByVal Value As String)
            ' The text is converted to Decimal on assignment, so "1250.5" stores 1250.5, while a
            ' non-numeric string such as "abc" throws InvalidCastException here rather than later.
            _MatAmt = Value
        End Set
    End Property
    '================ CommencementDate================================
    Property CommencementDate() As Date
        Get
            Return (_CommencementDate)
        End Get
        Set(ByVal Value As Date)
            _CommencementDate = Value
        End Set
    End Property
    '================ CompletionDate================================
    Property CompletionDate() As Date
        Get
            Return (_CompletionDate)
        End Get
        Set(ByVal Value As Date)
            _CompletionDate = Value
        End Set
    End Property
    '================MaxAdv===============================================
    Property MaxAdv() As Decimal
        Get
            ' MaxAdv and MaxRet are stored as given; no check ties them to MatAmt or to any total.
            Return (_MaxAdv)
        End Get
        Set(ByVal Value As Decimal)
            _MaxAdv = Value
        End Set
    End Property

    '=============WO_Title================================================
    Property WO_Title() As String
        Get
            Return (_WO_Title)
        End Get
        Set(ByVal Value As String)
            _WO_Title = Value
        End Set
    End Property
    '=============TDSAC================================================
    Property TDSAC() As Integer
        Get
            Return (_TDSAC)
        End Get
        Set(ByVal Value As Integer)
            _TDSAC = Value
        End Set
    End Property
    '=========WOType_Id============================================
    Property WOType_Id() As Integer
        Get
            Return (_WOType_Id)
        End Get
        Set(ByVal Value As Integer)
            _WOType_Id = Value
        End Set
    End Property
    '=========MaxRet=================================================
    Property MaxRet() As Decimal
        Get
            Return (_MaxRet)
        End Get
        Set(ByVal Value As Decimal)
            _MaxRet = Value
        End Set
    End Property
    '=========STS_Id=================================================
    Property STS_Id() As Integer
        Get
            Return (_STS_Id)
        End Get
        Set(ByVal Value As Integer)
            _STS_Id = Value
        End Set
    End Property
    '=========WCT=================================================
    Property WCT() As Integer
        Get
            ' WCT is an Integer kept separately from WCTPer, so setting one does not change the
            ' other.
            Return (_WCT)
        End Get
        Set(ByVal Value As Integer)
            _WCT = Value
        End Set
    End Property
    '-------------WCTPer-------------------------
    Property WCTPer() As Decimal
        Get
            Return (_WCTPer)
        End Get
        Set(ByVal Value As Decimal)
            _WCTPer = Value
        End Set
    End Property
    Property UserName() As String
        Get
            ' The parentheses around returned values only group the expression; they neither copy
            ' nor convert.
            Return (_UserName)
        End Get
        Set(ByVal Value As String)
            _UserName = Value
        End Set
    End Property
    Property State_id() As Integer
        Get
            Return (_State_id)
        End Get
        Set(ByVal Value As Integer)
            _State_id = Value
        End Set
    End Property
    Property PF_Empl_Per() As Decimal
        Get
            Return (_PF_Empl_Per)
        End Get
        Set(value As Decimal)
            _PF_Empl_Per = value
        End Set
    End Property
    Property PF_Empr_Per() As Decimal
        Get
            Return (_PF_Empr_Per)
        End Get
        Set(value As Decimal)
            _PF_Empr_Per = value
        End Set
    End Property
    Property ESI_Empl_Per() As Decimal
        Get
            Return (_ESI_Empl_Per)
        End Get
        Set(value As Decimal)
            _ESI_Empl_Per = value
        End Set
    End Property
    Property ESI_Empr_Per() As Decimal
        Get
            Return (_ESI_Empr_Per)
        End Get
        Set(value As Decimal)
            _ESI_Empr_Per = value
        End Set
    End Property
    Property Labour_Cess_OnPer() As Decimal
        Get
            Return (_Labour_Cess_OnPer)
        End Get
        Set(value As Decimal)
            _Labour_Cess_OnPer = value
        End Set
    End Property
    Property Labour_Cess_Per() As Decimal
        Get
            Return (_Labour_Cess_Per)
        End Get
        Set(value As Decimal)
            _Labour_Cess_Per = value
        End Set
    End Property
    Property Insurance_Cess_Per() As Decimal
        Get
            Return (_Insurance_Cess_Per)
        End Get
        Set(value As Decimal)
            _Insurance_Cess_Per = value
        End Set
    End Property

    Property BudgetHeadId() As String
        Get
            Return (_BudgetHeadId)
        End Get
        Set(value As String)
            _BudgetHeadId = value
        End Set
    End Property
    Property BudgetAmount() As String
        Get
            ' Returned exactly as stored, so Nothing or an empty string reaches callers unchanged.
            Return (_BudgetAmount)
        End Get
        Set(value As String)
            _BudgetAmount = value
        End Set
    End Property
End Class
