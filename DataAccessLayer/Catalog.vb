''' <summary>
''' Holds fixed database names as shared read-only properties; with no As clause, each property is
''' typed Object. HighriseReports prefixes a procedure name in AdvanceAndDebitDL to reach that
''' database.
''' </summary>
Public Class Catalog
    Public Shared ReadOnly Property Engineering()

        Get
            Return "SyroTec"
        End Get
    End Property
    Public Shared ReadOnly Property Contracting()

        Get
            Return "HighriseContracting"
        End Get
    End Property
    Public Shared ReadOnly Property Purchase()

        Get
            Return "HighrisePurchase"
        End Get
    End Property
    Public Shared ReadOnly Property H2kAdmin()

        Get
            Return "H2kAdmin"
        End Get
    End Property
    Public Shared ReadOnly Property HighriseReports()

        Get
            Return "HighriseReports"
        End Get
    End Property
End Class
