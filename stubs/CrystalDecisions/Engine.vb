' Stands in for the parts of CrystalDecisions.CrystalReports.Engine besides ReportDocument that the pages use:
' Database.Tables (one Table per data source table; the logon info applied to it is kept and not used) and
' DataDefinition.FormulaFields (a formula field is made when the code first names it).
Imports System.Collections.ObjectModel
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Inherits Collection(Of Table)
    End Class

    Public Class Table
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property LogOnInfo As New TableLogOnInfo

        Public Sub ApplyLogOnInfo(ByVal logonInfo As TableLogOnInfo)
            _LogOnInfo = logonInfo
        End Sub
    End Class

    Public Class DataDefinition
        Public ReadOnly Property FormulaFields As New FormulaFieldDefinitions
    End Class

    Public Class FormulaFieldDefinitions
        Inherits Collection(Of FormulaFieldDefinition)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As FormulaFieldDefinition
            Get
                Dim field As FormulaFieldDefinition = Me.FirstOrDefault(Function(f) String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase))
                If field Is Nothing Then
                    field = New FormulaFieldDefinition(name)
                    Add(field)
                End If
                Return field
            End Get
        End Property
    End Class

    Public Class FormulaFieldDefinition
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Text As String = ""
    End Class

End Namespace
