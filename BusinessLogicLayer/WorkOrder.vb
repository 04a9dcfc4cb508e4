''' <summary>
''' Business object for workorder.
''' </summary>
''' <remarks></remarks>
Public Class WorkOrder

#Region " Variables "

    ''' <summary>
    ''' Backing fields for the properties below. Each property reads and writes its field directly
    ''' with no validation, so unset values stay at their defaults: 0 for numbers, Nothing for
    ''' strings and DateTime.MinValue for WODetailDate.
    ''' </summary>
    Dim _WONo As Integer
    Dim _WODetailDate As DateTime
    ''' <summary>
    ''' Stored as Double rather than Integer, so fractional quantities are kept as given.
    ''' </summary>
    Dim _Quantity As Double
    Dim _ContractorName As String
    Dim _WOSRNo As Integer
    Dim _ConversionFactor As Double               '//---to get conversion factor
    Dim _WOStatus As String
    Dim _WorkOrderName As String
    Dim _TaskNo As Integer
    Dim _LabourNo As Integer
    ''' <summary>
    ''' Stored as a string and returned exactly as set; no format is checked here.
    ''' </summary>
    Dim _TreeID As String

#End Region

#Region " Properties "

    Public Property WONo() As Integer
        Get
            Return _WONo
        End Get
        Set(ByVal Value As Integer)
            _WONo = Value
        End Set
    End Property

    Public Property WODetailDate() As DateTime
        Get
            Return _WODetailDate
        End Get
        Set(ByVal Value As DateTime)
            _WODetailDate = Value
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            Return _Quantity
        End Get
        Set(ByVal Value As Double)
            _Quantity = Value
        End Set
    End Property

    ''' <summary>
    ''' ContractorName and WorkOrderName are display strings only; this class stores no id for the
    ''' contractor.
    ''' </summary>
    Public Property ContractorName() As String
        Get
            Return _ContractorName
        End Get
        Set(ByVal Value As String)
            _ContractorName = Value
        End Set
    End Property

    Public Property WOSRNo() As Integer
        Get
            Return _WOSRNo
        End Get
        Set(ByVal Value As Integer)
            _WOSRNo = Value
        End Set
    End Property
    '//---to get/set conversion factor
    Public Property ConversionFactor() As Double
        Get
            Return _ConversionFactor
        End Get
        Set(ByVal Value As Double)
            _ConversionFactor = Value
        End Set
    End Property
    ''' <summary>
    ''' WOStatus is free text; nothing here limits it to a known set of values.
    ''' </summary>
    Public Property WOStatus() As String
        Get
            Return _WOStatus
        End Get
        Set(ByVal value As String)
            _WOStatus = value
        End Set
    End Property
    Public Property WorkOrderName() As String
        Get
            Return _WorkOrderName
        End Get
        Set(ByVal Value As String)
            _WorkOrderName = Value
        End Set
    End Property
    ''' <summary>
    ''' TaskNo and LabourNo are plain integers, and nothing checks that they belong to WONo; the
    ''' code that fills this object must keep them consistent.
    ''' </summary>
    Public Property TaskNo() As Integer
        Get
            Return _TaskNo
        End Get
        Set(ByVal Value As Integer)
            _TaskNo = Value
        End Set
    End Property

    Public Property LabourNo() As Integer
        Get
            Return _LabourNo
        End Get
        Set(ByVal Value As Integer)
            _LabourNo = Value
        End Set
    End Property
    Public Property TreeID() As String
        Get
            Return _TreeID
        End Get
        Set(ByVal Value As String)
            _TreeID = Value
        End Set
    End Property
#End Region

End Class
