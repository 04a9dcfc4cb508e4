''' <summary>
''' Carries one record as independent read/write properties, each a private field that its getter
''' returns and its setter replaces without validation. The object does no work of its own: callers
''' set whichever properties apply, in any order, and read them back unchanged. Members that are
''' never set keep their type defaults, which are 0 for numbers, Nothing for strings and 1 January
''' 0001 for the two DateTime members.
''' </summary>
Public Class Issue
    Private _IssueNo As Integer
    Public Property IssueNo() As Integer
        Get
            Return _IssueNo
        End Get
        Set(ByVal value As Integer)
            _IssueNo = value
        End Set
    End Property

    ''' <summary>
    ''' IssueDate and InvoiceDate keep the full DateTime, including the time of day, so an equality
    ''' test against a date-only value such as Today fails for any record stamped after midnight;
    ''' compare the .Date part when only the day matters.
    ''' </summary>
    Private _IssueDate As DateTime
    Public Property IssueDate() As DateTime
        Get
            Return _IssueDate
        End Get
        Set(ByVal value As DateTime)
            _IssueDate = value
        End Set
    End Property

    Private _MatNo As Integer
    Public Property MatNo() As Integer
        Get
            Return _MatNo
        End Get
        Set(ByVal value As Integer)
            _MatNo = value
        End Set
    End Property

    Private _TaskStoreSuppNo As Integer
    Public Property TaskStoreSuppNo() As Integer
        Get
            Return _TaskStoreSuppNo
        End Get
        Set(ByVal value As Integer)
            _TaskStoreSuppNo = value
        End Set
    End Property

    Private _IssueType As Integer
    Public Property IssueType() As Integer
        Get
            Return _IssueType
        End Get
        Set(ByVal value As Integer)
            _IssueType = value
        End Set
    End Property

    Private _IssuingStore As Integer
    Public Property IssuingStore() As Integer
        Get
            Return _IssuingStore
        End Get
        Set(ByVal value As Integer)
            _IssuingStore = value
        End Set
    End Property

    ''' <summary>
    ''' The three quantities are independent Decimals; the class enforces no sign and no total among
    ''' them.
    ''' </summary>
    Private _GoodQty As Decimal
    Public Property GoodQty() As Decimal
        Get
            Return _GoodQty
        End Get
        Set(ByVal value As Decimal)
            _GoodQty = value
        End Set
    End Property

    Private _RetainedQty As Decimal
    Public Property RetainedQty() As Decimal
        Get
            Return _RetainedQty
        End Get
        Set(ByVal value As Decimal)
            _RetainedQty = value
        End Set
    End Property

    Private _RejectedQty As Decimal
    Public Property RejectedQty() As Decimal
        Get
            Return _RejectedQty
        End Get
        Set(ByVal value As Decimal)
            _RejectedQty = value
        End Set
    End Property

    ''' <summary>
    ''' IssueStatus and IssueType are raw Integers with no enumeration behind them here, so any
    ''' value is accepted, including 0 when they are unset.
    ''' </summary>
    Private _IssueStatus As Integer
    Public Property IssueStatus() As Integer
        Get
            Return _IssueStatus
        End Get
        Set(ByVal value As Integer)
            _IssueStatus = value
        End Set
    End Property

    Private _ProjNo As Integer
    Public Property ProjNo() As Integer
        Get
            Return _ProjNo
        End Get
        Set(ByVal value As Integer)
            _ProjNo = value
        End Set
    End Property

    ''' <summary>
    ''' Invoiceno is a String while ChallanNo and BillId are Integers, so an invoice reference such
    ''' as INV-07 fits here but a challan reference containing letters does not; GRN stores its
    ''' ChallanNo as a String.
    ''' </summary>
    Private _Invoiceno As String
    Public Property Invoiceno() As String
        Get
            Return _Invoiceno
        End Get
        Set(ByVal value As String)
            _Invoiceno = value
        End Set
    End Property

    Private _InvoiceDate As DateTime
    Public Property InvoiceDate() As DateTime
        Get
            Return _InvoiceDate
        End Get
        Set(ByVal value As DateTime)
            _InvoiceDate = value
        End Set
    End Property

    Private _ChallanNo As Integer
    Public Property ChallanNo() As Integer
        Get
            Return _ChallanNo
        End Get
        Set(ByVal value As Integer)
            _ChallanNo = value
        End Set
    End Property

    Private _BillId As Integer
    Public Property BillId() As Integer
        Get
            Return _BillId
        End Get
        Set(ByVal value As Integer)
            _BillId = value
        End Set
    End Property

    ''' <summary>
    ''' Rate is Decimal, so multiplying it by GoodQty stays exact in base ten; for example, 12.50
    ''' times 3 gives 37.50, with the trailing scale kept.
    ''' </summary>
    Private _Rate As Decimal
    Public Property Rate() As Decimal
        Get
            Return _Rate
        End Get
        Set(ByVal value As Decimal)
            _Rate = value
        End Set
    End Property

    Private _Remark As String
    Public Property Remark() As String
        Get
            Return _Remark
        End Get
        Set(ByVal value As String)
            _Remark = value
        End Set
    End Property

    Private _Brand_Id As Integer
    Public Property Brand_Id() As Integer
        Get
            Return _Brand_Id
        End Get
        Set(ByVal value As Integer)
            _Brand_Id = value
        End Set
    End Property

    Private _ContNo As Integer
    Public Property ContNo() As Integer
        Get
            Return _ContNo
        End Get
        Set(ByVal value As Integer)
            _ContNo = value
        End Set
    End Property

    Private _VehicleId As Integer
    Public Property VehicleId() As Integer
        Get
            Return _VehicleId
        End Get
        Set(ByVal value As Integer)
            _VehicleId = value
        End Set
    End Property

    ''' <summary>
    ''' Source, UserName and HostName have no default text; each is Nothing until set, and an empty
    ''' string is stored as given rather than treated as unset.
    ''' </summary>
    Private _Source As String
    Public Property Source() As String
        Get
            Return _Source
        End Get
        Set(ByVal value As String)
            _Source = value
        End Set
    End Property

    Private _UserName As String
    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
        End Set
    End Property

    Private _HostName As String
    Public Property HostName() As String
        Get
            Return _HostName
        End Get
        Set(ByVal value As String)
            _HostName = value
        End Set
    End Property

End Class
