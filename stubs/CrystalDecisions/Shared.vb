' Stands in for the CrystalDecisions.Shared types that the pages use: connection and logon info (kept, never used
' to connect), parameter fields with discrete values, and the export options.
Imports System.Collections.ObjectModel

Namespace CrystalDecisions.[Shared]

    Public Class ConnectionInfo
        Public Property ServerName As String
        Public Property DatabaseName As String
        Public Property UserID As String
        Public Property Password As String
        Public Property IntegratedSecurity As Boolean
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class ParameterFields
        Inherits Collection(Of ParameterField)
    End Class

    Public Class ParameterField
        Public Property ParameterFieldName As String
        Public Property CurrentValues As New ParameterValues
    End Class

    Public Class ParameterValues
        Inherits Collection(Of ParameterDiscreteValue)
    End Class

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class PdfRtfWordFormatOptions
    End Class

    Public Enum ExportFormatType
        NoFormat = 0
        PortableDocFormat = 5
    End Enum

    Public Enum ExportDestinationType
        NoDestination = 0
        DiskFile = 1
    End Enum

End Namespace
