''' <summary>
''' Groups the values for one record as read/write properties, each backed by a private field and
''' passed through unchanged. It has no behaviour beyond storage, so properties can be set in any
''' order. Unset numeric members read as 0, the strings as Nothing, and Edit_Date as 1 January 0001.
''' </summary>
Public Class LabourControl
    Private _Labour_Type_No As Integer
    Public Property Labour_Type_No() As Integer
        Get
            Return _Labour_Type_No
        End Get
        Set(ByVal value As Integer)
            _Labour_Type_No = value
        End Set
    End Property

    Private _Lib_No As Integer
    Public Property Lib_No() As Integer
        Get
            Return _Lib_No
        End Get
        Set(ByVal value As Integer)
            _Lib_No = value
        End Set
    End Property

    Private _LabourNo As Integer
    Public Property LabourNo() As Integer
        Get
            Return _LabourNo
        End Get
        Set(ByVal value As Integer)
            _LabourNo = value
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
    ''' Mode is an open Integer; no values are defined or checked here, so an unset instance carries
    ''' 0.
    ''' </summary>
    Private _Mode As Integer
    Public Property Mode() As Integer
        Get
            Return _Mode
        End Get
        Set(ByVal value As Integer)
            _Mode = value
        End Set
    End Property

    ''' <summary>
    ''' Lead_Time, WO_LeadTime and Rate are Decimals, so fractional values such as 1.5 are stored
    ''' exactly.
    ''' </summary>
    Private _Lead_Time As Decimal
    Public Property Lead_Time() As Decimal
        Get
            Return _Lead_Time
        End Get
        Set(ByVal value As Decimal)
            _Lead_Time = value
        End Set
    End Property

    Private _WO_LeadTime As Decimal
    Public Property WO_LeadTime() As Decimal
        Get
            Return _WO_LeadTime
        End Get
        Set(ByVal value As Decimal)
            _WO_LeadTime = value
        End Set
    End Property

    Private _Rate As Decimal
    Public Property Rate() As Decimal
        Get
            Return _Rate
        End Get
        Set(ByVal value As Decimal)
            _Rate = value
        End Set
    End Property

    ''' <summary>
    ''' User_Name and Comp_Name are stored exactly as given, with no trimming or case change.
    ''' </summary>
    Private _User_Name As String
    Public Property User_Name() As String
        Get
            Return _User_Name
        End Get
        Set(ByVal value As String)
            _User_Name = value
        End Set
    End Property

    Private _Comp_Name As String
    Public Property Comp_Name() As String
        Get
            Return _Comp_Name
        End Get
        Set(ByVal value As String)
            _Comp_Name = value
        End Set
    End Property

    ''' <summary>
    ''' No setter in this class updates Edit_Date; it changes only when a caller assigns it.
    ''' </summary>
    Private _Edit_Date As Date
    Public Property Edit_Date() As Date
        Get
            Return _Edit_Date
        End Get
        Set(ByVal value As Date)
            _Edit_Date = value
        End Set
    End Property

End Class
