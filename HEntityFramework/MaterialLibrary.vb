''' <summary>
''' Tree nodes for a task's material, equipment and quality-check requirements. TreeId starts with
''' the task number and a kind tag (_M_, _E_, _QC_).
''' </summary>
Public Class MaterialLibrary
    Public Property MaterialNo As Integer
    Public Property MaterialName As String
    Public Property UnitName As String
    Public Property QuantityRequired As Double
    Public Property TaskNo As Integer
    Public Property TreeId As String
    Public Property Librarychildpresent As Integer
End Class

Public Class EquipmentLibrary
    Public Property EquipNo As Integer
    Public Property EquipName As String
    Public Property UnitName As String
    Public Property QuantityRequired As Double
    Public Property TaskNo As Integer
    Public Property TreeId As String
    Public Property LibChildNo As Integer
End Class

Public Class QualityCheck
    Public Property QCName As String
    Public Property QCLibId As String
    Public Property QCTypeId As Integer
    Public Property TaskNo As Integer
    Public Property TreeId As String
End Class
