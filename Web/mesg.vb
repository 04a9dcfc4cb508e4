''' <summary>
''' Carries the key-check reply that License_Faith deserializes from JSON: validity, message,
''' modules, license type, concurrency count, valid-till text and warning. The parameterless
''' constructor lets JavaScriptSerializer build it, and the other two constructors fill only some
''' fields.
''' </summary>
Public Class mesg
    Property valid() As Boolean
    Property message() As String
    Property Modules() As String
    Property License_Type() As Int32
    Property ConcurrencyCount() As Int32
    Property valid_till() As String
    Property warning() As Boolean

    Public Sub New(ByVal vald As Boolean, ByVal mesge As String)
        Me.valid = vald
        Me.message = mesge
    End Sub

    Public Sub New(ByVal vald As Boolean, ByVal mesge As String, ByVal mdls As String, ByVal LicType As Int32, ByVal ConCount As Int32)
        Me.valid = vald
        Me.message = mesge
        Me.Modules = mdls
        Me.License_Type = LicType
        Me.ConcurrencyCount = ConCount
    End Sub
    Public Sub New()

    End Sub
End Class
