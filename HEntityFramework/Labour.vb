''' <summary>
''' Describes one record through read/write properties that each wrap a private field, with getters
''' returning the stored value and setters storing whatever they receive. There is no constructor,
''' validation or cross-field logic, so members may be filled in any order. A new instance reports 0
''' for its numeric members and Nothing for LabourName, TreeID and UnitName.
''' </summary>
Public Class Labour
    Private _LabourNo As Integer
    Public Property LabourNo() As Integer
        Get
            Return _LabourNo
        End Get
        Set(value As Integer)
            _LabourNo = value
        End Set
    End Property

    Private _LabourName As String
    Public Property LabourName() As String
        Get
            Return _LabourName
        End Get
        Set(ByVal value As String)
            _LabourName = value
        End Set
    End Property
    Private _LabourTypeNo As Integer

    Public Property LabourTypeNo() As Integer
        Get
            Return _LabourTypeNo
        End Get
        Set(value As Integer)
            _LabourTypeNo = value
        End Set
    End Property

    Private _LabourChildNo As Integer
    Public Property LabourChildNo() As Integer
        Get
            Return _LabourChildNo
        End Get
        Set(value As Integer)
            _LabourChildNo = value
        End Set
    End Property

    ''' <summary>
    ''' MinimumWorkQuantity and QuantityRequired are Doubles while LabourRate is Decimal, so a
    ''' product such as QuantityRequired * LabourRate comes out as a Double unless the quantity is
    ''' first converted with CDec.
    ''' </summary>
    Private _MinimumWorkQuantity As Double
    Public Property MinimumWorkQuantity() As Double
        Get
            Return _MinimumWorkQuantity
        End Get
        Set(value As Double)
            _MinimumWorkQuantity = value
        End Set
    End Property

    Private _TypeOfEmp As Integer
    Public Property TypeOfEmp() As Integer
        Get
            Return _TypeOfEmp
        End Get
        Set(value As Integer)
            _TypeOfEmp = value
        End Set
    End Property

    Private _LibraryNo As Integer
    Public Property LibraryNo() As Integer
        Get
            Return _LibraryNo
        End Get
        Set(value As Integer)
            _LibraryNo = value
        End Set
    End Property

    Private _LabourRate As Decimal
    Public Property LabourRate() As Decimal
        Get
            Return _LabourRate
        End Get
        Set(value As Decimal)
            _LabourRate = value
        End Set
    End Property

    Private _UnitNo As Integer
    Public Property UnitNo() As Integer
        Get
            Return _UnitNo
        End Get
        Set(value As Integer)
            _UnitNo = value
        End Set
    End Property

    ''' <summary>
    ''' TreeID is a String, unlike the other identifiers, and is stored as given with no format
    ''' check; it compares as text, so 10 and 010 differ.
    ''' </summary>
    Private _TreeID As String
    Public Property TreeID() As String
        Get
            Return _TreeID
        End Get
        Set(value As String)
            _TreeID = value
        End Set
    End Property

    ''' <summary>
    ''' MasterNo, Parent, LabourChildNo and LabourTypeNo are plain Integers; nothing here checks
    ''' that such numbers refer to existing records, and any of them that is unset reads as 0.
    ''' </summary>
    Private _MasterNo As Integer
    Public Property MasterNo() As Integer
        Get
            Return _MasterNo
        End Get
        Set(value As Integer)
            _MasterNo = value
        End Set
    End Property

    ''' <summary>
    ''' LabourStatus, LabourCategory1, LabourCategory2 and TypeOfEmp accept any Integer, because
    ''' there is no list of allowed codes here.
    ''' </summary>
    Private _LabourStatus As Integer
    Public Property LabourStatus() As Integer
        Get
            Return _LabourStatus
        End Get
        Set(value As Integer)
            _LabourStatus = value
        End Set
    End Property

    Private _LabourCategory1 As Integer
    Public Property LabourCategory1() As Integer
        Get
            Return _LabourCategory1
        End Get
        Set(value As Integer)
            _LabourCategory1 = value
        End Set
    End Property

    Private _LabourCategory2 As Integer
    Public Property LabourCategory2() As Integer
        Get
            Return _LabourCategory2
        End Get
        Set(value As Integer)
            _LabourCategory2 = value
        End Set
    End Property

    Private _TaskNo As Integer
    Public Property TaskNo() As Integer
        Get
            Return _TaskNo
        End Get
        Set(value As Integer)
            _TaskNo = value
        End Set
    End Property

    Private _QuantityRequired As Double
    Public Property QuantityRequired() As Double
        Get
            Return _QuantityRequired
        End Get
        Set(value As Double)
            _QuantityRequired = value
        End Set
    End Property

    ''' <summary>
    ''' UnitName sits beside UnitNo, but the two are not kept in step: setting one leaves the other
    ''' as it was.
    ''' </summary>
    Private _UnitName As String
    Public Property UnitName() As String
        Get
            Return _UnitName
        End Get
        Set(value As String)
            _UnitName = value
        End Set
    End Property
   
    Private _Parent As Integer
    Public Property Parent() As Integer
        Get
            Return _Parent
        End Get
        Set(ByVal value As Integer)
            _Parent = value
        End Set
    End Property

End Class
