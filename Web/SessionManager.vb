' Wraps ASP.NET session state in typed shared properties, each reading and writing the session key
' of the same name in HttpContext.Current.Session. Getters return a fallback when the key is
' missing, usually an empty string, but "0", -1, a fixed date string or False for some.
' License_Read fills the AD_ properties from the decrypted activation record, so they hold license
' details for the rest of the session. Every access needs a current HTTP request with session
' state enabled, because outside one HttpContext.Current is Nothing and the call throws.
Imports System.Web

Public Class SessionManager
    ''' <summary>
    ''' The value is stored as an Integer but read back through ToString and converted implicitly to
    ''' Integer, so 42 round-trips as "42" and back to 42. A missing key returns -1.
    ''' </summary>
    Public Shared Property GUID() As Integer
        Get
            If HttpContext.Current.Session("GUID") IsNot Nothing Then
                Return (HttpContext.Current.Session("GUID").ToString)
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            HttpContext.Current.Session("GUID") = value
        End Set
    End Property

    ''' <summary>
    ''' Like most string properties here, this returns an empty string rather than Nothing when the
    ''' key is missing.
    ''' </summary>
    Public Shared Property EventList() As String
        Get
            If HttpContext.Current.Session("EventList") IsNot Nothing Then
                Return (HttpContext.Current.Session("EventList").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("EventList") = value
        End Set
    End Property
    Public Shared Property BuildVersion() As String
        Get
            If HttpContext.Current.Session("BuildVersion") IsNot Nothing Then
                Return (HttpContext.Current.Session("BuildVersion").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("BuildVersion") = value
        End Set
    End Property
    Public Shared Property AD_LicenseKey() As String
        Get
            If HttpContext.Current.Session("AD_LicenseKey") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_LicenseKey").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("AD_LicenseKey") = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to "0" rather than empty, so a numeric parse of a missing value gives zero.
    ''' </summary>
    Public Shared Property AD_Modules() As String
        Get
            If HttpContext.Current.Session("AD_Modules") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_Modules").ToString)
            Else
                Return "0"
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("AD_Modules") = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored object without ToString and relies on implicit conversion. The fallback
    ''' is a fixed slash-separated date string, and License_Read fills this from field 2 of the
    ''' activation record.
    ''' </summary>
    Public Shared Property AD_Valid_Till() As String
        Get
            If HttpContext.Current.Session("AD_Valid_Till") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_Valid_Till"))
            Else
                Return "01/01/1990"
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("AD_Valid_Till") = value
        End Set
    End Property
    ''' <summary>
    ''' Holds field 3 of the activation record, the valid flag as text such as "True".
    ''' </summary>
    Public Shared Property AD_status() As String
        Get
            If HttpContext.Current.Session("AD_status") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_status"))
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("AD_status") = value
        End Set
    End Property
    Public Shared Property AD_Message() As String
        Get
            If HttpContext.Current.Session("AD_Message") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_Message").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("AD_Message") = value
        End Set
    End Property
    ''' <summary>
    ''' License_Read writes this in yyyy-MM-dd form while the fallback is slash-separated, so code
    ''' that parses it must accept both shapes.
    ''' </summary>
    Public Shared Property AD_Updated_On() As String
        Get
            If HttpContext.Current.Session("AD_Updated_On") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_Updated_On"))
            Else
                Return "01/01/1990"
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("AD_Updated_On") = value
        End Set
    End Property
    Public Shared Property AD_LicenseType() As String
        Get
            If HttpContext.Current.Session("AD_LicenseType") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_LicenseType").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("AD_LicenseType") = value
        End Set
    End Property
    ''' <summary>
    ''' Kept as text although the service reply holds an integer, and defaults to "0".
    ''' </summary>
    Public Shared Property AD_ConcurrencyCount() As String
        Get
            If HttpContext.Current.Session("AD_ConcurrencyCount") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_ConcurrencyCount").ToString)
            Else
                Return "0"
            End If
        End Get
        Set(value As String)
            HttpContext.Current.Session("AD_ConcurrencyCount") = value
        End Set
    End Property
    ''' <summary>
    ''' Returning Nothing from a Boolean property yields False, so a missing key and a stored False
    ''' cannot be told apart.
    ''' </summary>
    Public Shared Property AD_Warning() As Boolean
        Get
            If HttpContext.Current.Session("AD_Warning") IsNot Nothing Then
                Return (HttpContext.Current.Session("AD_Warning"))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Boolean)
            HttpContext.Current.Session("AD_Warning") = value
        End Set
    End Property


    Public Shared Property PCUSER_Id() As String
        Get
            If HttpContext.Current.Session("PCUSER_Id") IsNot Nothing Then
                Return (HttpContext.Current.Session("PCUSER_Id").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            HttpContext.Current.Session("PCUSER_Id") = value
        End Set
    End Property

    Public Shared Property username() As String
        Get
            If HttpContext.Current.Session("username") IsNot Nothing Then
                Return (HttpContext.Current.Session("username").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            HttpContext.Current.Session("username") = value
        End Set
    End Property
    Public Shared Property UserId() As String
        Get
            If HttpContext.Current.Session("UserId") IsNot Nothing Then
                Return (HttpContext.Current.Session("UserId").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            HttpContext.Current.Session("UserId") = value
        End Set
    End Property
    Public Shared Property RoleId() As String
        Get
            If HttpContext.Current.Session("RoleId") IsNot Nothing Then
                Return (HttpContext.Current.Session("RoleId").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            HttpContext.Current.Session("RoleId") = value
        End Set
    End Property
    ''' <summary>
    ''' This is a separate session key from AD_LicenseKey, and setting one does not change the
    ''' other.
    ''' </summary>
    Public Shared Property LicenseKey() As String
        Get
            If HttpContext.Current.Session("LicenseKey") IsNot Nothing Then
                Return (HttpContext.Current.Session("LicenseKey").ToString)
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            HttpContext.Current.Session("LicenseKey") = value
        End Set
    End Property

End Class
