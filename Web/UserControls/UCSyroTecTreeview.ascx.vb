' Builds and drives a tree of library, task and requirement items inside an ASP.NET TreeView
' (tvSyroTec), and reports expansions and selections to the hosting page through two events. A
' host calls PopulateSyroTecTreeview with a typed list. Without a parent node the tree is rebuilt
' under an "All" root; with one, the items are appended under that node. Parent items are marked
' PopulateOnDemand, so expanding one fires TreeNodePopulate, which parses the node's ';'-separated
' Value and raises the Expand event for the host to add the children. A search tree id passed to
' population, or a value path passed to ExpandTreeviewUptoValuePath, opens the ancestors and
' selects the target.
Imports System.Text
Imports System.Web.UI.WebControls

Partial Class UCSyroTecTreeview
    Inherits System.Web.UI.UserControl

#Region "Enum"
    ''' <summary>
    ''' Selects which list type PopulateSyroTecTreeview casts lstNodes to, and which
    ''' node layout it builds.
    ''' </summary>
    Public Enum TreeviewType
        Task
        Labour
        Material
        Equipment
        QualityCheck
        TaskRequirements
        LabourRequirements
        MaterialRequirements
        Requisitions
        WorkOrders
        TaskLibrary
        ProjectSchedule
        Dependency
        ''' <summary>
        ''' Tree has the same underlying value as Labour, so a Select Case on the type runs the
        ''' Labour branch for it.
        ''' </summary>
        Tree = Labour 'the labour library tree of LabourControl
    End Enum
#End Region

#Region "Variables"
    ''' <summary>
    ''' intParentNodeNo is the second ';'-separated field of the expanded node's value. The host is
    ''' expected to add the children to objParentNode, typically by calling
    ''' PopulateSyroTecTreeview with that node as the parent.
    ''' </summary>
    Public Event UCSyroTecTreeview_TreeNode_Expand(objParentNode As TreeNode, intParentNodeNo As Integer)
    ''' <summary>
    ''' Raised in four cases: a user click through SelectedNodeChanged, ExpandTreeviewUptoValuePath
    ''' finding its target, and either an exact or an ancestor search-id match during population.
    ''' </summary>
    Public Event UCSyroTecTreeview_TreeNode_NodeSelected(ByVal objSelectedNode As TreeNode)
#End Region

    ''' <summary>
    ''' Precondition: lstNodes must be the List(Of ...) type that the branch for tvType casts to.
    ''' The two image URLs are trimmed and used for leaf and parent nodes unless a branch overrides
    ''' them, and strSearchNodeTreeID "-1" means no search. Repeated calls with the same parent
    ''' append nodes rather than replace them; only the parentless call clears the tree.
    ''' </summary>
    Public Sub PopulateSyroTecTreeview(ByVal tvType As TreeviewType, ByVal lstNodes _
       As Object, ByVal strParentNodeImageURL As String, ByVal strLeafNodeImageURL As String, _
       Optional ByVal objParentNode As TreeNode = Nothing, Optional ByVal strSearchNodeTreeID As String = "-1")

        ' Declared without a type, so NewRoot is an Object and its ChildNodes.Add calls below are
        ' late-bound, whether it holds the new root or the caller's node.
        Dim NewRoot
        If (objParentNode Is Nothing) Then
            ' Fresh-tree case: all existing nodes are discarded, and every item of lstNodes
            ' becomes a child of a single expanded "All" root with node type 999.
            NewRoot = New HighriseTreeView.Node("All", "0", 999, "", "0")
            Me.tvSyroTec.Nodes.Clear()
            NewRoot.Expand()
            Me.tvSyroTec.Nodes.Add(NewRoot)
        Else
            ' Append case: items become children of the node the host received from the Expand
            ' event, leaving the rest of the tree as it is.
            NewRoot = objParentNode
        End If

        Dim objNodes As Object = Nothing
        Dim objNewPrimaryNode As TreeNode

        Select Case tvType
            Case TreeviewType.Task
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.Task))
                For Each taskNode As HEntityFramework.Task In objNodes
                    objNewPrimaryNode = New TreeNode
                    ' Only Task_Type 4 (leaf) and 31 (parent) get a layout; any other Task_Type
                    ' keeps the blank TreeNode created on the line above, and that blank node is
                    ' still added.
                    Select Case taskNode.Task_Type
                        Case 4 'Leaf node
                            Dim strImgLeafNodeURL As String = strLeafNodeImageURL.ToString.Trim
                            ' A Status from 1 to 5 replaces the caller's leaf image with a fixed
                            ' status icon. Any other Status keeps strLeafNodeImageURL, so Status
                            ' 3, for example, shows Task-Confirm.png whatever leaf URL was passed
                            ' in.
                            Select Case taskNode.Status
                                Case 1 'Tentative
                                    strImgLeafNodeURL = "~\Images\Task-Tentative.png"
                                Case 2 'Normal
                                    strImgLeafNodeURL = "~\Images\Task-Normal.png"
                                Case 3 'Confirm
                                    strImgLeafNodeURL = "~\Images\Task-Confirm.png"
                                Case 4 'Start
                                    strImgLeafNodeURL = "~\Images\Task-Started.png"
                                Case 5 'Completed
                                    strImgLeafNodeURL = "~\Images\Task-Completed.png"
                            End Select
                            objNewPrimaryNode = New HighriseTreeView.Node(taskNode.tasknm.ToString, taskNode.TaskNo.ToString, 4, strImgLeafNodeURL, taskNode.Tree_Id.ToString.Trim)
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            ' Leaves never fire TreeNodePopulate. Parent nodes, with
                            ' PopulateOnDemand True, fire it when expanded, which is how their
                            ' children are loaded through the Expand event.
                            objNewPrimaryNode.PopulateOnDemand = False
                        Case 31 'Parent node
                            objNewPrimaryNode = New HighriseTreeView.Node(taskNode.tasknm.ToString, taskNode.TaskNo.ToString, 31, strParentNodeImageURL.ToString.Trim, taskNode.Tree_Id.ToString.Trim)
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = True
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    ' Called after the node is attached, so Select and Expand act on a node
                    ' already in the tree. With a search id, this may select the node or expand it
                    ' when it lies on the search path.
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, taskNode.Tree_Id.ToString.Trim, strSearchNodeTreeID)
                Next

            Case TreeviewType.Labour
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.Labour))
                For Each mLabour As HEntityFramework.Labour In objNodes
                    objNewPrimaryNode = New TreeNode
                    Select Case True
                        ' Select Case True takes the first true condition. LabourChildNo 0 makes a
                        ' leaf (type 40) and a value above 0 a parent (type 41); a negative count
                        ' matches neither and keeps the blank node.
                        Case (mLabour.LabourChildNo = 0)
                            objNewPrimaryNode = New HighriseTreeView.Node(mLabour.LabourName.ToString.Trim, mLabour.LabourNo.ToString.Trim, 40, strLeafNodeImageURL.Trim, mLabour.TreeID.ToString.Trim) 'Leaf Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = False
                        Case mLabour.LabourChildNo > 0
                            objNewPrimaryNode = New HighriseTreeView.Node(mLabour.LabourName.ToString.Trim, mLabour.LabourNo.ToString.Trim, 41, strParentNodeImageURL.Trim, mLabour.TreeID.ToString.Trim) 'Parent Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = True
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, mLabour.TreeID.ToString.Trim, strSearchNodeTreeID)
                Next

            Case TreeviewType.Material
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.MaterialLibrary))
                For Each mMaterial As HEntityFramework.MaterialLibrary In objNodes
                    objNewPrimaryNode = New TreeNode
                    Select Case True
                        ' Same leaf/parent split as Labour, keyed on Librarychildpresent, with
                        ' node types 50 and 51.
                        Case (mMaterial.Librarychildpresent = 0)
                            objNewPrimaryNode = New HighriseTreeView.Node(mMaterial.MaterialName.ToString.Trim, mMaterial.MaterialNo.ToString.Trim, 50, strLeafNodeImageURL.Trim, mMaterial.TreeId.ToString.Trim) 'Leaf Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = False
                        Case mMaterial.Librarychildpresent > 0
                            objNewPrimaryNode = New HighriseTreeView.Node(mMaterial.MaterialName.ToString.Trim, mMaterial.MaterialNo.ToString.Trim, 51, strParentNodeImageURL.Trim, mMaterial.TreeId.ToString.Trim) 'Parent Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = True
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, mMaterial.TreeId.ToString.Trim, strSearchNodeTreeID)
                Next

            Case TreeviewType.Equipment
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.EquipmentLibrary))
                For Each mEquipment As HEntityFramework.EquipmentLibrary In objNodes
                    objNewPrimaryNode = New TreeNode
                    Select Case True
                        ' Same split again, keyed on LibChildNo, with node types 60 and 61.
                        Case (mEquipment.LibChildNo = 0)
                            objNewPrimaryNode = New HighriseTreeView.Node(mEquipment.EquipName.ToString.Trim, mEquipment.EquipNo.ToString.Trim, 60, strLeafNodeImageURL.Trim, mEquipment.TreeId.ToString.Trim) 'Leaf Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = False
                        Case mEquipment.LibChildNo > 0
                            objNewPrimaryNode = New HighriseTreeView.Node(mEquipment.EquipName.ToString.Trim, mEquipment.EquipNo.ToString.Trim, 61, strParentNodeImageURL.Trim, mEquipment.TreeId.ToString.Trim) 'Parent Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = True
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, mEquipment.TreeId.ToString.Trim, strSearchNodeTreeID)
                Next

            Case TreeviewType.QualityCheck
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.QualityCheck))
                For Each mQualityCheck As HEntityFramework.QualityCheck In objNodes
                    objNewPrimaryNode = New TreeNode
                    Select Case True
                        ' Here the split is by exact QCTypeId: 0 gives a leaf (70) and 1 a parent
                        ' (71); any other value keeps the blank node.
                        Case (mQualityCheck.QCTypeId = 0)
                            objNewPrimaryNode = New HighriseTreeView.Node(mQualityCheck.QCName.ToString.Trim, mQualityCheck.QCLibId.ToString.Trim, 70, strLeafNodeImageURL.Trim, mQualityCheck.TreeId.ToString.Trim) 'Leaf Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = False
                        Case (mQualityCheck.QCTypeId = 1)
                            objNewPrimaryNode = New HighriseTreeView.Node(mQualityCheck.QCName.ToString.Trim, mQualityCheck.QCLibId.ToString.Trim, 71, strParentNodeImageURL.Trim, mQualityCheck.TreeId.ToString.Trim) 'Parent Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = True
                    End Select
                    ' Quality check, requisition, work order and dependency items are not passed
                    ' to ExpandAndPopulateCurrentNodeIfRequired, so a search id never expands or
                    ' selects them.
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                Next

            Case TreeviewType.TaskRequirements
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.Task))
                For Each taskNode As HEntityFramework.Task In objNodes
                    objNewPrimaryNode = New TreeNode
                    Select Case taskNode.Task_Type
                        Case 4 'Leaf node
                            Dim strImgLeafNodeURL As String = strLeafNodeImageURL.ToString.Trim
                            Select Case taskNode.Status
                                Case 1 'Tentative
                                    strImgLeafNodeURL = "~\Images\Task-Tentative.png"
                                Case 2 'Normal
                                    strImgLeafNodeURL = "~\Images\Task-Normal.png"
                                Case 3 'Confirm
                                    strImgLeafNodeURL = "~\Images\Task-Confirm.png"
                                Case 4 'Start
                                    strImgLeafNodeURL = "~\Images\Task-Started.png"
                                Case 5 'Completed
                                    strImgLeafNodeURL = "~\Images\Task-Completed.png"
                            End Select
                            objNewPrimaryNode = New HighriseTreeView.Node(taskNode.tasknm.ToString, taskNode.TaskNo.ToString, 4, strImgLeafNodeURL, taskNode.Tree_Id.ToString.Trim)
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select

                            ' Each task leaf gets four eagerly added category children: Materials
                            ' 1001, Labours 1003, Equipments 1002 and Quality Checks 1004. Each is
                            ' built with the task's TaskNo and with the task's tree id plus a
                            ' suffix such as "_M_", so the four ids differ from the task's and
                            ' from each other. They load on demand, so expanding one goes through
                            ' TreeNodePopulate.
                            Dim objNewPrimaryNode2 As HighriseTreeView.Node = New HighriseTreeView.Node("Materials", taskNode.TaskNo.ToString, 1001, "", taskNode.Tree_Id.ToString.Trim + "_M_")
                            objNewPrimaryNode2.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode2.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode2)

                            Dim objNewPrimaryNode3 As HighriseTreeView.Node = New HighriseTreeView.Node("Labours", taskNode.TaskNo.ToString, 1003, "", taskNode.Tree_Id.ToString.Trim + "_L_")
                            objNewPrimaryNode3.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode3.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode3)

                            Dim objNewPrimaryNode4 As HighriseTreeView.Node = New HighriseTreeView.Node("Equipments", taskNode.TaskNo.ToString, 1002, "", taskNode.Tree_Id.ToString.Trim + "_E_")
                            objNewPrimaryNode4.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode4.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode4)

                            Dim objNewPrimaryNode5 As HighriseTreeView.Node = New HighriseTreeView.Node("Quality Checks", taskNode.TaskNo.ToString, 1004, "", taskNode.Tree_Id.ToString.Trim + "_QC_")
                            objNewPrimaryNode5.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode5.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode5)

                        Case 31 'Parent node
                            objNewPrimaryNode = New HighriseTreeView.Node(taskNode.tasknm.ToString, taskNode.TaskNo.ToString, 31, strParentNodeImageURL.Trim, taskNode.Tree_Id.ToString.Trim)
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = True
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, taskNode.Tree_Id.ToString.Trim, strSearchNodeTreeID)
                Next

            Case TreeviewType.LabourRequirements
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.Labour))
                For Each mLabour As HEntityFramework.Labour In objNodes
                    objNewPrimaryNode = New TreeNode
                    Select Case True
                        Case (mLabour.LabourChildNo = 0)
                            objNewPrimaryNode = New HighriseTreeView.Node(mLabour.LabourName.ToString.Trim, mLabour.LabourNo.ToString.Trim, 40, strLeafNodeImageURL.Trim, mLabour.TreeID.ToString.Trim) 'Leaf Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            ' Only labour items with LabourChildNo 0 get a layout in this branch.
                            ' Each gets one on-demand "Work Orders" child of type 1006, built with
                            ' the number "0" rather than the labour number, and with the tree id
                            ' suffix "_WO_".
                            Dim objNewPrimaryNode2 As HighriseTreeView.Node = New HighriseTreeView.Node("Work Orders", "0", 1006, "", mLabour.TreeID.ToString.Trim + "_WO_")
                            objNewPrimaryNode2.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode2.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode2)
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, mLabour.TreeID.ToString.Trim, strSearchNodeTreeID)
                Next

            Case TreeviewType.MaterialRequirements
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.MaterialLibrary))
                For Each mMaterial As HEntityFramework.MaterialLibrary In objNodes
                    objNewPrimaryNode = New TreeNode
                    Select Case True
                        Case (mMaterial.Librarychildpresent = 0)
                            objNewPrimaryNode = New HighriseTreeView.Node(mMaterial.MaterialName.ToString.Trim, mMaterial.MaterialNo.ToString.Trim, 50, strLeafNodeImageURL.Trim, mMaterial.TreeId.ToString.Trim) 'Leaf Node
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            ' Mirrors the labour case: only leaf materials get a layout, each with
                            ' one on-demand "Requisitions" child of type 1005 and the suffix
                            ' "_REQ_".
                            Dim objNewPrimaryNode2 As HighriseTreeView.Node = New HighriseTreeView.Node("Requisitions", "0", 1005, "", mMaterial.TreeId.ToString.Trim + "_REQ_")
                            objNewPrimaryNode2.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode2.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode2)
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, mMaterial.TreeId.ToString.Trim, strSearchNodeTreeID)
                Next

            Case TreeviewType.Requisitions
                objNodes = TryCast(lstNodes, List(Of BusinessLogicLayer.Requisition))
                For Each mRequisition As BusinessLogicLayer.Requisition In objNodes
                    objNewPrimaryNode = New TreeNode
                    ' Every requisition becomes a leaf of type 80 with no on-demand loading; work
                    ' orders (90) and dependencies (95) below follow the same flat pattern.
                    objNewPrimaryNode = New HighriseTreeView.Node(mRequisition.RequisitionName.ToString.Trim, mRequisition.RequisitionID.ToString.Trim, 80, strLeafNodeImageURL.Trim, mRequisition.TreeID.ToString.Trim) 'Leaf Node
                    objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                    objNewPrimaryNode.PopulateOnDemand = False
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                Next

            Case TreeviewType.WorkOrders
                objNodes = TryCast(lstNodes, List(Of BusinessLogicLayer.WorkOrder))
                For Each mWorkOrder As BusinessLogicLayer.WorkOrder In objNodes
                    objNewPrimaryNode = New TreeNode
                    objNewPrimaryNode = New HighriseTreeView.Node(mWorkOrder.WorkOrderName.ToString.Trim, mWorkOrder.WONo.ToString.Trim, 90, strLeafNodeImageURL.Trim, mWorkOrder.TreeID.ToString.Trim) 'Leaf Node
                    objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                    objNewPrimaryNode.PopulateOnDemand = False
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                Next

            Case TreeviewType.Dependency
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.Task))
                For Each taskNode As HEntityFramework.Task In objNodes
                    objNewPrimaryNode = New TreeNode
                    objNewPrimaryNode = New HighriseTreeView.Node(taskNode.tasknm.ToString.Trim, taskNode.TaskNo.ToString.Trim, 95, strLeafNodeImageURL.Trim, taskNode.Tree_Id.ToString.Trim) 'Leaf Node
                    objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                    objNewPrimaryNode.PopulateOnDemand = False
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                Next

            Case TreeviewType.TaskLibrary
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.Task))
                For Each tLibrary As HEntityFramework.Task In objNodes
                    objNewPrimaryNode = New TreeNode
                    ' Task library items use different Task_Type codes from the Task branch: 2 is
                    ' a leaf and 1 a parent. They are still built with the same node types, 4 and
                    ' 31, and leaves get the same four category children.
                    Select Case tLibrary.Task_Type
                        Case 2 'leaf node
                            objNewPrimaryNode = New HighriseTreeView.Node(tLibrary.tasknm.ToString, tLibrary.TaskNo.ToString, 4, strLeafNodeImageURL.Trim, tLibrary.Tree_Id.ToString.Trim)
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select

                            Dim objNewPrimaryNode2 As HighriseTreeView.Node = New HighriseTreeView.Node("Materials", tLibrary.TaskNo.ToString, 1001, "", tLibrary.Tree_Id.ToString.Trim + "_M_")
                            objNewPrimaryNode2.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode2.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode2)

                            Dim objNewPrimaryNode3 As HighriseTreeView.Node = New HighriseTreeView.Node("Labours", tLibrary.TaskNo.ToString, 1003, "", tLibrary.Tree_Id.ToString.Trim + "_L_")
                            objNewPrimaryNode3.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode3.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode3)

                            Dim objNewPrimaryNode4 As HighriseTreeView.Node = New HighriseTreeView.Node("Equipments", tLibrary.TaskNo.ToString, 1002, "", tLibrary.Tree_Id.ToString.Trim + "_E_")
                            objNewPrimaryNode4.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode4.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode4)

                            Dim objNewPrimaryNode5 As HighriseTreeView.Node = New HighriseTreeView.Node("Quality Checks", tLibrary.TaskNo.ToString, 1004, "", tLibrary.Tree_Id.ToString.Trim + "_QC_")
                            objNewPrimaryNode5.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode5.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode5)

                        Case 1 'parent node
                            objNewPrimaryNode = New HighriseTreeView.Node(tLibrary.tasknm.ToString, tLibrary.TaskNo.ToString, 31, strParentNodeImageURL.Trim, tLibrary.Tree_Id.ToString.Trim)
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = True
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, tLibrary.Tree_Id.ToString.Trim, strSearchNodeTreeID)
                Next

            Case TreeviewType.ProjectSchedule
                objNodes = TryCast(lstNodes, List(Of HEntityFramework.Task))
                For Each taskNode As HEntityFramework.Task In objNodes
                    objNewPrimaryNode = New TreeNode
                    Select Case taskNode.Task_Type
                        Case 4 'Leaf node
                            Dim strImgLeafNodeURL As String = strLeafNodeImageURL.ToString.Trim
                            Select Case taskNode.Status
                                Case 1 'Tentative
                                    strImgLeafNodeURL = "~\Images\Task-Tentative.png"
                                Case 2 'Normal
                                    strImgLeafNodeURL = "~\Images\Task-Normal.png"
                                Case 3 'Confirm
                                    strImgLeafNodeURL = "~\Images\Task-Confirm.png"
                                Case 4 'Start
                                    strImgLeafNodeURL = "~\Images\Task-Started.png"
                                Case 5 'Completed
                                    strImgLeafNodeURL = "~\Images\Task-Completed.png"
                            End Select
                            objNewPrimaryNode = New HighriseTreeView.Node(taskNode.tasknm.ToString, taskNode.TaskNo.ToString, 4, strImgLeafNodeURL, taskNode.Tree_Id.ToString.Trim)
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select

                            ' In the schedule view, a task leaf gets a single on-demand
                            ' "Dependencies" child (type 1007, suffix "_D_") instead of the four
                            ' requirement categories.
                            Dim objNewPrimaryNode2 As HighriseTreeView.Node = New HighriseTreeView.Node("Dependencies", taskNode.TaskNo.ToString, 1007, "", taskNode.Tree_Id.ToString.Trim + "_D_")
                            objNewPrimaryNode2.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode2.PopulateOnDemand = True
                            objNewPrimaryNode.ChildNodes.Add(objNewPrimaryNode2)

                        Case 31 'Parent node
                            objNewPrimaryNode = New HighriseTreeView.Node(taskNode.tasknm.ToString, taskNode.TaskNo.ToString, 31, strParentNodeImageURL.Trim, taskNode.Tree_Id.ToString.Trim)
                            objNewPrimaryNode.SelectAction = TreeNodeSelectAction.Select
                            objNewPrimaryNode.PopulateOnDemand = True
                    End Select
                    NewRoot.ChildNodes.Add(objNewPrimaryNode)
                    Me.ExpandAndPopulateCurrentNodeIfRequired(objNewPrimaryNode, taskNode.Tree_Id.ToString.Trim, strSearchNodeTreeID)
                Next

        End Select

        'select the first node 
        If objParentNode Is Nothing And strSearchNodeTreeID.ToString.Trim.Equals("-1") AndAlso Not (Me.tvSyroTec.Nodes Is Nothing) Then
            ' Reached only when the whole tree was rebuilt and no search id was given: the tree is
            ' collapsed and the "All" root is expanded and selected. This block raises no
            ' NodeSelected event.
            If Me.tvSyroTec.Nodes.Count > 0 Then
                Me.tvSyroTec.CollapseAll()
                Me.tvSyroTec.Nodes(0).Expand()
                Me.tvSyroTec.Nodes(0).Select()
            End If
        End If
    End Sub

    Public Sub ExpandTreeviewUptoValuePath(ByVal strSelectedNodeValuePath As String)
        ' Requires a non-null path with a '/' after its first character; a single-segment path, or
        ' one starting with '/', does nothing at all, not even selection. The hard-coded '/' must
        ' match the TreeView's PathSeparator for FindNode to resolve the prefixes.
        If (Not strSelectedNodeValuePath.Trim.Equals(String.Empty) AndAlso strSelectedNodeValuePath.IndexOf("/") > 0) Then
            Dim pathParts As String() = strSelectedNodeValuePath.Split(New Char() {"/"c})
            Dim valuePath As New StringBuilder
            Dim pathPartCount As Integer = pathParts.Length
            ' Expands each prefix from the top down so every ancestor is open. For example,
            ' "0/5/17" expands "0", then "0/5", then "0/5/17". A prefix with no matching node is
            ' skipped and the loop continues.
            For depth As Integer = 1 To pathPartCount
                If (depth > 1) Then
                    valuePath.Append("/")
                End If
                valuePath.Append(pathParts(depth - 1))
                Dim objNode As TreeNode = Me.tvSyroTec.FindNode(valuePath.ToString)
                If Not (objNode Is Nothing) Then
                    objNode.Expand()
                End If
            Next
            ' The full path is looked up again so the target itself is selected and the host is
            ' notified; if it is not found, nothing is selected or raised.
            Dim objNodeParent As TreeNode = Me.tvSyroTec.FindNode(strSelectedNodeValuePath)
            If Not (objNodeParent Is Nothing) Then
                objNodeParent.Select()
                RaiseEvent UCSyroTecTreeview_TreeNode_NodeSelected(objNodeParent)
            End If
        End If
    End Sub

    Public WriteOnly Property UCShowCheckboxes() As TreeNodeTypes
        Set(ByVal value As TreeNodeTypes)
            ' Write-only: the host can set which node kinds show checkboxes but cannot read the
            ' setting back through this control.
            Me.tvSyroTec.ShowCheckBoxes = value
        End Set
    End Property

    Public ReadOnly Property Nodes As TreeNodeCollection
        Get
            ' Returns the TreeView's own collection, so host changes to it alter the tree
            ' directly.
            Return Me.tvSyroTec.Nodes
        End Get
    End Property

    Protected Sub tvSyroTec_TreeNodePopulate(sender As Object, e As System.Web.UI.WebControls.TreeNodeEventArgs) Handles tvSyroTec.TreeNodePopulate
        Try
            Dim strTreeviewTypeID As String = e.Node.Value
            ' The node's Value is expected to hold at least two ';'-separated fields, the node
            ' type first and a number second; fewer fields throw when the second is read.
            Dim strProjectItems() As String = strTreeviewTypeID.Split(";")
            ' Val reads the leading number of the first field and yields 0 for non-numeric text,
            ' so a bad type field becomes type 0 instead of throwing.
            Dim strProjectTypeID As HighriseTreeView.enumNodeTypes = CType(Val(strProjectItems(0)), HighriseTreeView.enumNodeTypes)
            ' Unlike the type field, a missing or non-numeric second field throws here, and the
            ' exception is reported through ExceptionHandler with the node's value path.
            Dim intProjectTypeNo As Integer = CType(strProjectItems(1), Integer)
            ' Only these node types are forwarded to the host. Any other type completes
            ' TreeNodePopulate without raising Expand, so no children are added to the node here.
            If (strProjectTypeID = HighriseTreeView.enumNodeTypes.Task_2 _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.Labour_2 _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.Material_2 _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.Equipment_2 _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.QualityCheck_2 _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.TaskMaterialRequirement _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.TaskLabourRequirement _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.TaskEquipmentRequirement _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.TaskQualityCheckRequirement _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.MaterialRequisitionRequirement _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.LabourWorkOrderRequirement _
                Or strProjectTypeID = HighriseTreeView.enumNodeTypes.TaskDependencyRequirement) Then
                ' The host's handler runs inside this Try, so an exception it throws is also
                ' caught here and shown in lblTVMessage.
                RaiseEvent UCSyroTecTreeview_TreeNode_Expand(e.Node, intProjectTypeNo)
            End If
        Catch ex As Exception
            Dim sbError As New System.Text.StringBuilder
            If Not (e.Node Is Nothing) Then
                ' ExceptionHandler appends this text directly after "Tree user control", with no
                ' separator.
                sbError.Append("NodeValuePath=" & e.Node.ValuePath)
            End If
            Me.ExceptionHandler(ex, sbError.ToString)
        End Try
    End Sub
    Protected Sub tvSyroTec_SelectedNodeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tvSyroTec.SelectedNodeChanged
        Dim objNode As TreeNode = Nothing
        Try
            ' Exceptions from host handlers are caught below and reported with the selected node's
            ' value path; if objNode was never assigned, the report carries no extra info.
            objNode = TryCast(sender, TreeView).SelectedNode
            RaiseEvent UCSyroTecTreeview_TreeNode_NodeSelected(objNode)
        Catch ex As Exception
            Dim sbError As New StringBuilder
            If Not objNode Is Nothing Then
                sbError.Append("NodeValuePath=" & objNode.ValuePath)
            End If
            Me.ExceptionHandler(ex, sbError.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both event handlers report errors through here instead of rethrowing, so a failure shows as
    ''' a message on the control.
    ''' </summary>
    Private Sub ExceptionHandler(ex As Exception, Optional strAdditionalInfo As String = "")
        Try
            ' Services.ErrorHandlingService turns the exception and the context text into the
            ' message shown in lblTVMessage.
            lblTVMessage.Text = Services.ErrorHandlingService(ex, "Tree user control" & strAdditionalInfo)
        Catch exHandling As Exception
            ' Fallback when the error service itself throws: a red heading and the text of the
            ' handler's exception are written straight into the response.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" + exHandling.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Tests whether strSearchInTreeID is a leading prefix of strSearchNodeTreeID, and returns
    ''' False if either is empty. InStr finds the first occurrence, and Left up to the end of that
    ''' match equals it only when the match starts at position 1. For example, "12" in "1234" gives
    ''' InStr 1, Left 2 chars "12", so True; "23" in "1234" gives InStr 2, Left 3 chars "123" ≠
    ''' "23", so False.
    ''' </summary>
    Private Function IsInSearchPath(ByVal strSearchNodeTreeID As String, ByVal strSearchInTreeID As String) As Boolean
        IsInSearchPath = False
        If (strSearchNodeTreeID <> "" And strSearchInTreeID <> "") Then
            Dim intStartingPosition As Long = InStr(Trim(strSearchNodeTreeID), Trim(strSearchInTreeID))
            If (intStartingPosition > 0 And Left(strSearchNodeTreeID, intStartingPosition + Len(Trim(strSearchInTreeID)) - 1) = Trim(strSearchInTreeID)) Then
                IsInSearchPath = True
            End If
        End If
    End Function

    Private Sub ExpandAndPopulateCurrentNodeIfRequired(ByVal tnNode As HighriseTreeView.Node, _
                                                       ByVal strCurrentNodeTreeID As String, ByVal strSearchNodeTreeID As String)
        ' The shared Constants.ISTREENODESELECT flag is reset on every call, and callers invoke
        ' this once per item, so after population it reflects only the last item passed in.
        Constants.ISTREENODESELECT = False
        If Not strSearchNodeTreeID.ToString.Trim.Equals("-1") Then
            ' An exact tree id match selects this node and notifies the host; the node is not
            ' expanded.
            If strSearchNodeTreeID.ToString.Trim.Equals(strCurrentNodeTreeID) Then
                Constants.ISTREENODESELECT = True
                tnNode.Select()
                RaiseEvent UCSyroTecTreeview_TreeNode_NodeSelected(tnNode)
            ElseIf IsInSearchPath(strSearchNodeTreeID.ToString.Trim, strCurrentNodeTreeID.ToString.Trim) Then
                Constants.ISTREENODESELECT = True
                tnNode.Expand()
                Dim strTempTreeID As String
                Dim intnodeDepth As Integer
                For Each objNode As HighriseTreeView.Node In tnNode.ChildNodes
                    If (objNode.Depth > 2) Then
                        intnodeDepth = objNode.Depth
                    End If
                    ' Takes the last ';'-separated field of the child's NodeValue and compares it
                    ' with the whole search id; a matching child is selected. Only children added
                    ' eagerly, such as the category nodes, exist to be scanned at this point.
                    strTempTreeID = objNode.NodeValue.Split(";")(objNode.NodeValue.Split(";").Length - 1)
                    If (strTempTreeID = strSearchNodeTreeID) Then
                        objNode.Select()
                    End If
                Next
                ' Raised with the ancestor tnNode even when a child was selected in the loop, and
                ' also when no child matched.
                RaiseEvent UCSyroTecTreeview_TreeNode_NodeSelected(tnNode)
            End If
        End If
    End Sub

End Class
