''' <summary>
''' Popup with a project's WBS (its task tree, TaskBL.GetTaskListFromTaskTbl, shown by
''' UCSyroTecTreeview and filled level by level as nodes open). InitiateWBSTree opens it for a
''' project; picking a node closes it and raises NodeSelected. The host then reads SelectedNodeText,
''' SelectedNodeValue (the task number) and SelectedNodeTreeId (the task's Tree_Id; Nothing until a
''' task is picked, and for the "All" root).
''' </summary>
Public Class WBSTreePopup
    Inherits System.Web.UI.UserControl

    Protected WithEvents pnlWBSTree As Panel
    Protected WithEvents lnkClose As LinkButton
    Protected WithEvents tvWBS As UCSyroTecTreeview

    Public Event NodeSelected()

    Public Property SelectedNodeTreeId() As String
        Get
            Return CStr(ViewState("SelectedNodeTreeId"))
        End Get
        Set(ByVal value As String)
            ViewState("SelectedNodeTreeId") = value
        End Set
    End Property

    Public Property SelectedNodeText() As String
        Get
            Return CStr(ViewState("SelectedNodeText"))
        End Get
        Set(ByVal value As String)
            ViewState("SelectedNodeText") = value
        End Set
    End Property

    Public Property SelectedNodeValue() As String
        Get
            Return CStr(ViewState("SelectedNodeValue"))
        End Get
        Set(ByVal value As String)
            ViewState("SelectedNodeValue") = value
        End Set
    End Property

    Public Sub InitiateWBSTree(ByVal intProjNo As Integer)
        ViewState("ProjNo") = intProjNo
        tvWBS.PopulateSyroTecTreeview(UCSyroTecTreeview.TreeviewType.Task, New BusinessLogicLayer.TaskBL().GetTaskListFromTaskTbl(intProjNo), Constants.IMGPATH_TASKGROUP, Constants.IMGPATH_TASK_NORMAL)
        pnlWBSTree.Visible = True
    End Sub

    Protected Sub tvWBS_TreeNode_Expand(ByVal objParentNode As TreeNode, ByVal intParentNodeNo As Integer) Handles tvWBS.UCSyroTecTreeview_TreeNode_Expand
        tvWBS.PopulateSyroTecTreeview(UCSyroTecTreeview.TreeviewType.Task, New BusinessLogicLayer.TaskBL().GetTaskListFromTaskTbl(CInt(ViewState("ProjNo")), intParentNodeNo), Constants.IMGPATH_TASKGROUP, Constants.IMGPATH_TASK_NORMAL, objParentNode)
    End Sub

    ''' <summary>The node value is "type;task number;tree id" (HighriseTreeView.Node).</summary>
    Protected Sub tvWBS_TreeNode_NodeSelected(ByVal objSelectedNode As TreeNode) Handles tvWBS.UCSyroTecTreeview_TreeNode_NodeSelected
        Dim arrValue As String() = objSelectedNode.Value.Split(";"c)
        SelectedNodeText = objSelectedNode.Text
        SelectedNodeValue = arrValue(1)
        SelectedNodeTreeId = If(objSelectedNode.Depth = 0, Nothing, arrValue(arrValue.Length - 1))
        pnlWBSTree.Visible = False
        RaiseEvent NodeSelected()
    End Sub

    Protected Sub lnkClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkClose.Click
        pnlWBSTree.Visible = False
    End Sub

End Class
