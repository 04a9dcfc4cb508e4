' The project's tree-view control library that UCSyroTecTreeview uses (not shipped): a TreeView
' whose nodes carry "nodeType;number;treeId" as their value.
Namespace HighriseTreeView

    ''' <summary>
    ''' Node types held in the first field of a node's value: the parent (group) nodes of each tree
    ''' and the category nodes under a task, labour or material (see UCSyroTecTreeview).
    ''' </summary>
    Public Enum enumNodeTypes
        Task_2 = 31
        Labour_2 = 41
        Material_2 = 51
        Equipment_2 = 61
        QualityCheck_2 = 71
        TaskMaterialRequirement = 1001
        TaskEquipmentRequirement = 1002
        TaskLabourRequirement = 1003
        TaskQualityCheckRequirement = 1004
        MaterialRequisitionRequirement = 1005
        LabourWorkOrderRequirement = 1006
        TaskDependencyRequirement = 1007
    End Enum

    ''' <summary>
    ''' TreeView whose nodes, also those restored from view state on a postback, are Nodes.
    ''' </summary>
    Public Class HighriseTreeview
        Inherits TreeView

        Protected Overrides Function CreateNode() As TreeNode
            Return New Node()
        End Function

    End Class

    Public Class Node
        Inherits TreeNode

        Public Sub New()
        End Sub

        ''' <summary>
        ''' For example ("Wall", "42", 4, "~\Images\Task-Normal.png", "001002") gives the value
        ''' "4;42;001002".
        ''' </summary>
        Public Sub New(ByVal strText As String, ByVal strValue As String, ByVal intNodeType As Integer, ByVal strImageUrl As String, ByVal strTreeId As String)
            MyBase.New(strText, intNodeType & ";" & strValue & ";" & strTreeId, strImageUrl)
        End Sub

        Public ReadOnly Property NodeValue() As String
            Get
                Return Me.Value
            End Get
        End Property

    End Class

End Namespace
