''' <summary>
''' Holds one record as a flat set of read/write properties, each backed by a private field that its
''' getter returns and its setter overwrites with no check, conversion or side effect. No member
''' reads or changes any field but its own, so properties may be set in any order, and a caller
''' fills the object before passing it on. Fields that are never set keep their type defaults: 0 for
''' the Integer, Decimal and Double ones, Nothing for the String ones, and midnight on 1 January
''' 0001 for the Date ones.
''' </summary>
Public Class GRN
    Private _GRNNo As Integer
    Public Property GRNNo() As Integer
        Get
            Return _GRNNo
        End Get
        Set(value As Integer)
            _GRNNo = value
        End Set
    End Property

    ''' <summary>
    ''' GRNDate, ChDate and GateRegDate are value-type Dates, so none of them can be Nothing; a
    ''' caller that needs to know whether a date was supplied must compare it against Date.MinValue
    ''' or track that separately.
    ''' </summary>
    Private _GRNDate As Date
    Public Property GRNDate() As Date
        Get
            Return _GRNDate
        End Get
        Set(value As Date)
            _GRNDate = value
        End Set
    End Property

    Private _PONo As Integer
    Public Property PONo() As Integer
        Get
            Return _PONo
        End Get
        Set(value As Integer)
            _PONo = value
        End Set
    End Property

    Private _MatNo As Integer
    Public Property MatNo() As Integer
        Get
            Return _MatNo
        End Get
        Set(value As Integer)
            _MatNo = value
        End Set
    End Property

    Private _SuppOrStoreNo As Integer
    Public Property SuppOrStoreNo() As Integer
        Get
            Return _SuppOrStoreNo
        End Get
        Set(value As Integer)
            _SuppOrStoreNo = value
        End Set
    End Property

    Private _GRNType As Integer
    Public Property GRNType() As Integer
        Get
            Return _GRNType
        End Get
        Set(value As Integer)
            _GRNType = value
        End Set
    End Property

    Private _ReceivingStore As Integer
    Public Property ReceivingStore() As Integer
        Get
            Return _ReceivingStore
        End Get
        Set(value As Integer)
            _ReceivingStore = value
        End Set
    End Property

    ''' <summary>
    ''' GoodQty, RetainedQty and RejectedQty are separate Decimal values; nothing here checks that
    ''' they are non-negative or that they add up to any total.
    ''' </summary>
    Private _GoodQty As Decimal
    Public Property GoodQty() As Decimal
        Get
            Return _GoodQty
        End Get
        Set(value As Decimal)
            _GoodQty = value
        End Set
    End Property

    Private _RetainedQty As Decimal
    Public Property RetainedQty() As Decimal
        Get
            Return _RetainedQty
        End Get
        Set(value As Decimal)
            _RetainedQty = value
        End Set
    End Property

    Private _RejectedQty As Decimal
    Public Property RejectedQty() As Decimal
        Get
            Return _RejectedQty
        End Get
        Set(value As Decimal)
            _RejectedQty = value
        End Set
    End Property

    Private _GRNStatus As Integer
    Public Property GRNStatus() As Integer
        Get
            Return _GRNStatus
        End Get
        Set(value As Integer)
            _GRNStatus = value
        End Set
    End Property

    Private _ProjNo As Integer
    Public Property ProjNo() As Integer
        Get
            Return _ProjNo
        End Get
        Set(value As Integer)
            _ProjNo = value
        End Set
    End Property

    ''' <summary>
    ''' ChallanNo is text here, so a value such as 00123 keeps its leading zeros; the ChallanNo on
    ''' Issue is an Integer, so copying between the two needs an explicit conversion.
    ''' </summary>
    Private _ChallanNo As String
    Public Property ChallanNo() As String
        Get
            Return _ChallanNo
        End Get
        Set(value As String)
            _ChallanNo = value
        End Set
    End Property

    ''' <summary>
    ''' Rate is Decimal, which keeps base-ten fractions exact: adding 0.1 and 0.2 gives 0.3, whereas
    ''' the same sum in Double gives 0.30000000000000004.
    ''' </summary>
    Private _Rate As Decimal
    Public Property Rate() As Decimal
        Get
            Return _Rate
        End Get
        Set(value As Decimal)
            _Rate = value
        End Set
    End Property

    Private _Remark As String
    Public Property Remark() As String
        Get
            Return _Remark
        End Get
        Set(value As String)
            _Remark = value
        End Set
    End Property

    Private _Brand_Id As Integer
    Public Property Brand_Id() As Integer
        Get
            Return _Brand_Id
        End Get
        Set(value As Integer)
            _Brand_Id = value
        End Set
    End Property
    Private _ChDate As Date
    Public Property ChDate() As Date
        Get
            Return _ChDate
        End Get
        Set(value As Date)
            _ChDate = value
        End Set
    End Property

    Private _VehicleId As Integer
    Public Property VehicleId() As Integer
        Get
            Return _VehicleId
        End Get
        Set(value As Integer)
            _VehicleId = value
        End Set
    End Property

    Private _GateRegNo As String
    Public Property GateRegNo() As String
        Get
            Return _GateRegNo
        End Get
        Set(value As String)
            _GateRegNo = value
        End Set
    End Property

    ''' <summary>
    ''' ChallanQty is a Double while the other quantities are Decimal, and mixing them in arithmetic
    ''' produces a Double, so a sum such as GoodQty + ChallanQty carries Double rounding unless
    ''' ChallanQty is first converted with CDec.
    ''' </summary>
    Private _ChallanQty As Double
    Public Property ChallanQty() As Double
        Get
            Return _ChallanQty
        End Get
        Set(value As Double)
            _ChallanQty = value
        End Set
    End Property

    Private _GateRegDate As Date
    Public Property GateRegDate() As Date
        Get
            Return _GateRegDate
        End Get
        Set(value As Date)
            _GateRegDate = value
        End Set
    End Property

    Private _WONo As Integer
    Public Property WONo() As Integer
        Get
            Return _WONo
        End Get
        Set(value As Integer)
            _WONo = value
        End Set
    End Property

    Private _localBody As Integer
    Public Property localBody() As Integer
        Get
            Return _localBody
        End Get
        Set(value As Integer)
            _localBody = value
        End Set
    End Property

    ''' <summary>
    ''' User_Name and Comp_Name start as Nothing, so a caller that reads them before they are set
    ''' gets Nothing, not an empty string.
    ''' </summary>
    Private _User_Name As String
    Public Property User_Name() As String
        Get
            Return _User_Name
        End Get
        Set(value As String)
            _User_Name = value
        End Set
    End Property

    Private _Comp_Name As String
    Public Property Comp_Name() As String
        Get
            Return _Comp_Name
        End Get
        Set(value As String)
            _Comp_Name = value
        End Set
    End Property

End Class
