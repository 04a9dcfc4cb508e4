' Maps DataTables returned by DataAccessLayer.TaskDL into entity lists for a task tree. The lists
' cover child tasks, a task's labour, material, equipment and QC requirements, its dependencies,
' the requisitions under one of its materials and the work orders under one of its labour items,
' plus a scalar library number. Every method creates its own TaskDL, calls the TaskDL method of
' the same name, and builds one new object per row, so no state is shared between calls. A Nothing
' or empty table yields an empty list, or 0 for the library number. Most objects get a TreeID made
' from the task number, a tag and the row key, and requisition and work order IDs extend the
' material and labour IDs, so child nodes carry their parent's ID as a prefix.
Imports HEntityFramework
Imports System.Math
Public Class TaskBL

    ''' <summary>
    ''' Function to Return DataTable of Tasks From Task Table having parent as given parameter into List Of Task
    ''' </summary>
    ''' <param name="intProjectNo">integer</param>
    ''' <param name="intParentTaskNo">integer</param>
    ''' <returns>List Of Task</returns>
    ''' <remarks></remarks>
    Public Function GetTaskListFromTaskTbl(ByVal intProjectNo As Int32, Optional ByVal intParentTaskNo As Int32 = 0) As List(Of Task)
        ' The list is returned even when nothing is added, so callers get an empty list and never
        ' Nothing.
        Dim ObjListOfTask = New List(Of Task)()
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        Dim objDataTable = objTaskDL.GetTaskListFromTaskTbl(intProjectNo, intParentTaskNo)
        Dim objDataRow As DataRow

        Dim objTask As Task
        ' Both the Nothing check and the row count check must pass before any row is read;
        ' otherwise the empty list from above is returned.
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objTask = New Task
                    objTask.TaskNo = Convert.ToInt32(objDataRow.Item("taskno"))
                    objTask.tasknm = objDataRow.Item("tasknm").ToString.Trim()
                    objTask.Task_Type = Convert.ToInt32(objDataRow.Item("Task_Type"))
                    ' Only tasks of type EnumTaskType.WorkOrder get the volume and unit appended.
                    ' The "0.####" format keeps at most four decimals and drops trailing zeros, so
                    ' name "Plaster", volume 12.50000 and unit "sqm" give "Plaster - 12.5 sqm".
                    If objTask.Task_Type = EnumTaskType.WorkOrder Then
                        'add volume and Unit
                        objTask.tasknm = objTask.tasknm + " - " + String.Format("{0:0.####}", objDataRow.Item("TASK_VolOfWork")) + " " + objDataRow.Item("UnitOfWork").ToString.Trim()
                    End If
                    ' Parent comes from the argument, not from the row, so every task in the
                    ' result carries the requested parent number, or 0 when the optional argument
                    ' is omitted.
                    objTask.Parent = Convert.ToInt32(intParentTaskNo)
                    objTask.Status = Convert.ToInt32(objDataRow.Item("Status"))
                    ' Tree_Id is read from the row as stored, unlike the other methods here, which
                    ' compose it from numbers.
                    objTask.Tree_Id = objDataRow.Item("Tree_Id").ToString.Trim()
                    ObjListOfTask.Add(objTask)
                Next
            End If
        End If

        Return ObjListOfTask
    End Function

    ''' <summary>
    ''' Function to Return List Of Labour from DataTable of Tasks Labour Requirement for Task and Labour Library
    ''' </summary>
    ''' <param name="intTaskNo">integer</param>
    ''' <param name="intLibraryNo">integer</param>
    ''' <returns>List Of Labour</returns>
    ''' <remarks></remarks>
    Public Function GetLabourRequirementForTaskAndLibrary(ByVal intTaskNo As Int32, ByVal intLibraryNo As Int32) As List(Of Labour)

        Dim ObjListOfLabour = New List(Of Labour)()
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        Dim objDataTable = objTaskDL.GetLabourRequirementForTaskAndLibrary(intTaskNo, intLibraryNo)
        Dim objDataRow As DataRow

        Dim objLabour As Labour
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objLabour = New Labour

                    objLabour.LabourNo = Convert.ToInt32(objDataRow.Item("Labour_no"))

                    ' The display name joins name, raw quantity text and unit with fixed spacing,
                    ' for example "Mason   -- 4  Day". DataRow column lookup ignores case, so
                    ' "qty_required" and "qty_Required" reach the same column.
                    objLabour.LabourName = objDataRow.Item("Labour_name").ToString.Trim & "   -- " & objDataRow.Item("qty_required").ToString.Trim & "  " & objDataRow.Item("unit_name").ToString.Trim

                    objLabour.UnitName = objDataRow.Item("unit_name").ToString.Trim
                    ' QuantityRequired keeps the numeric value separately from the text already
                    ' embedded in LabourName.
                    objLabour.QuantityRequired = Convert.ToDouble(objDataRow.Item("qty_Required"))
                    objLabour.TaskNo = intTaskNo
                    ' Task 15 and labour 7 give "15_L_7". GetWorkOrdersForTaskAndLabour builds the
                    ' same prefix, so its work orders nest under this node.
                    objLabour.TreeID = intTaskNo.ToString.Trim + "_L_" + objDataRow.Item("Labour_no").ToString.Trim
                    ObjListOfLabour.Add(objLabour)
                Next
            End If
        End If

        Return ObjListOfLabour
    End Function


    ''' <summary>
    ''' Function to Return List Of MaterialLibrary from DataTable of Tasks Material Requirement for Task and Material Library
    ''' </summary>
    ''' <param name="intTaskNo">integer</param>
    ''' <param name="intLibraryNo">integer</param>
    ''' <returns>List Of MaterialLibrary</returns>
    ''' <remarks></remarks>
    Public Function GetMaterialRequirementForTaskAndLibrary(ByVal intTaskNo As Int32, ByVal intLibraryNo As Int32) As List(Of MaterialLibrary)

        Dim ObjListOfMaterialLibrary = New List(Of MaterialLibrary)()
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        Dim objDataTable = objTaskDL.GetMaterialRequirementForTaskAndLibrary(intTaskNo, intLibraryNo)
        Dim objDataRow As DataRow

        Dim objMaterialLibrary As MaterialLibrary
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objMaterialLibrary = New MaterialLibrary

                    objMaterialLibrary.MaterialNo = Convert.ToInt32(objDataRow.Item("material_no"))

                    ' The name is built the same way as the labour name: material name, quantity
                    ' text and unit.
                    objMaterialLibrary.MaterialName = objDataRow.Item("Material_name").ToString.Trim & "   -- " & objDataRow.Item("qty_required").ToString.Trim & "  " & objDataRow.Item("unit_name").ToString.Trim

                    objMaterialLibrary.UnitName = objDataRow.Item("unit_name").ToString.Trim
                    objMaterialLibrary.QuantityRequired = Convert.ToDouble(objDataRow.Item("qty_Required"))
                    objMaterialLibrary.TaskNo = intTaskNo
                    ' Task 15 and material 3 give "15_M_3", the prefix that
                    ' GetRequisitionsForTaskAndMaterial extends for its requisitions.
                    objMaterialLibrary.TreeId = intTaskNo.ToString.Trim + "_M_" + objDataRow.Item("material_no").ToString.Trim
                    ObjListOfMaterialLibrary.Add(objMaterialLibrary)
                Next
            End If
        End If

        Return ObjListOfMaterialLibrary
    End Function

    ''' <summary>
    ''' Function to Return List Of Dependancy Tasks from DataTable of Tasks Dependency as Parent
    ''' </summary>
    ''' <param name="intTaskNo">integer</param>
    ''' <returns>List Of Task</returns>
    ''' <remarks></remarks>
    Public Function GetDependencies(ByVal intTaskNo As Int32) As List(Of Task)

        Dim ObjListOfDependentTask = New List(Of Task)()
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        Dim objDataTable = objTaskDL.GetDependencies(intTaskNo)
        Dim objDataRow As DataRow

        Dim objTask As Task
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objTask = New Task

                    ' TaskNo is taken from the Dependancy column rather than from intTaskNo, so
                    ' each item names the other task in the dependency row.
                    objTask.TaskNo = Convert.ToInt32(objDataRow.Item("Dependancy"))
                    objTask.tasknm = objDataRow.Item("tasknm").ToString.Trim
                    ' Only TaskNo, name and an empty Tree_Id are set. Parent, Status and Task_Type
                    ' keep whatever defaults Task gives them.
                    objTask.Tree_Id = ""        'Make blank
                    ObjListOfDependentTask.Add(objTask)
                Next
            End If
        End If

        Return ObjListOfDependentTask
    End Function

    ''' <summary>
    ''' Function to Return List Of Equipment from DataTable of Tasks Equipment Requirement For task and equipment Library
    ''' </summary>
    ''' <param name="intTaskNo">integer</param>
    ''' <param name="intLibraryNo">integer</param>
    ''' <returns>List Of Equipment</returns>
    ''' <remarks></remarks>
    Public Function GetEquipmentRequirementForTaskAndLibrary(ByVal intTaskNo As Int32, ByVal intLibraryNo As Int32) As List(Of EquipmentLibrary)

        Dim ObjListOfEquipmentLibrary = New List(Of EquipmentLibrary)()
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        Dim objDataTable = objTaskDL.GetEquipmentRequirementForTaskAndLibrary(intTaskNo, intLibraryNo)
        Dim objDataRow As DataRow

        Dim objEquipmentLibrary As EquipmentLibrary
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objEquipmentLibrary = New EquipmentLibrary

                    objEquipmentLibrary.EquipNo = Convert.ToInt32(objDataRow.Item("Equip_no"))

                    ' Same display pattern as labour and material: equipment name, quantity text
                    ' and unit.
                    objEquipmentLibrary.EquipName = objDataRow.Item("Equip_name").ToString.Trim & "   -- " & objDataRow.Item("qty_required").ToString.Trim & "  " & objDataRow.Item("unit_name").ToString.Trim

                    objEquipmentLibrary.UnitName = objDataRow.Item("unit_name").ToString.Trim
                    objEquipmentLibrary.QuantityRequired = Convert.ToDouble(objDataRow.Item("qty_Required"))
                    objEquipmentLibrary.TaskNo = intTaskNo
                    ' Task 15 and equipment 2 give "15_E_2".
                    objEquipmentLibrary.TreeId = intTaskNo.ToString.Trim + "_E_" + objDataRow.Item("Equip_no").ToString.Trim


                    ObjListOfEquipmentLibrary.Add(objEquipmentLibrary)
                Next
            End If
        End If

        Return ObjListOfEquipmentLibrary
    End Function


    ''' <summary>
    ''' Function to Return List Of QualityCheck from DataTable of Tasks Quality Check requirement for Task
    ''' </summary>
    ''' <param name="intTaskNo">integer</param>
    ''' <returns>List Of QualityCheck</returns>
    ''' <remarks></remarks>
    Public Function GetQCRequirementForTask(ByVal intTaskNo As Int32) As List(Of QualityCheck)

        Dim ObjListOfQualityCheck = New List(Of QualityCheck)()
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        Dim objDataTable = objTaskDL.GetQCRequirementForTask(intTaskNo)
        Dim objDataRow As DataRow

        Dim objQualityCheck As QualityCheck
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objQualityCheck = New QualityCheck

                    objQualityCheck.QCName = objDataRow.Item("QC_name").ToString.Trim

                    ' The QC library ID is kept as trimmed text, not converted to a number, so it
                    ' enters the TreeId unchanged.
                    objQualityCheck.QCLibId = objDataRow.Item("QC_Lib_Id").ToString.Trim
                    objQualityCheck.TaskNo = intTaskNo
                    ' Task 15 and QC library ID 9 give "15_QC_9".
                    objQualityCheck.TreeId = intTaskNo.ToString.Trim + "_QC_" + objDataRow.Item("QC_Lib_Id").ToString.Trim

                    ObjListOfQualityCheck.Add(objQualityCheck)
                Next
            End If
        End If

        Return ObjListOfQualityCheck
    End Function

    ''' <summary>
    ''' Returns the list of requisitions for given Task and Material on that task
    ''' </summary>
    ''' <param name="intTaskNo">integer</param>
    ''' <param name="intMaterialNo">integer</param>
    ''' <returns>List Of Requisition</returns>
    ''' <remarks></remarks>
    Public Function GetRequisitionsForTaskAndMaterial(ByVal intTaskNo As Int32, ByVal intMaterialNo As Int32) As List(Of Requisition)

        Dim ObjListOfRequisition = New List(Of Requisition)()
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        Dim objDataTable = objTaskDL.GetRequisitionsForTaskAndMaterial(intTaskNo, intMaterialNo)
        Dim objDataRow As DataRow

        Dim objRequisition As Requisition
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objRequisition = New Requisition

                    ' The two branches differ only in whether the formatted date appears. In both,
                    ' the PO, supplier and status text is added only when po_no is not DBNull. For
                    ' example, requisition 42 with Qty 10, no date and no PO gives "42   -- 10".
                    If Not IsDBNull(objDataRow.Item("Requisition_Date")) Then
                        objRequisition.RequisitionName = Convert.ToInt32(objDataRow.Item("Requisition_id")) & "   -- " & Format(objDataRow.Item("Requisition_Date"), "dd/MM/yyyy") & "  " & objDataRow.Item("Qty") & IIf(IsDBNull(objDataRow.Item("po_no")), "", "  -  PO NO: " & objDataRow.Item("po_no") & "  " & objDataRow.Item("SuppNm").ToString.Trim & "" & " - " & objDataRow.Item("PO_Status").ToString.Trim & "")
                    Else
                        objRequisition.RequisitionName = Convert.ToInt32(objDataRow.Item("Requisition_id")) & "   -- " & objDataRow.Item("Qty") & IIf(IsDBNull(objDataRow.Item("po_no")), "", "  -  PO NO: " & objDataRow.Item("po_no") & "  " & objDataRow.Item("SuppNm").ToString.Trim & "" & " - " & objDataRow.Item("PO_Status").ToString.Trim & "")
                    End If

                    objRequisition.RequisitionID = Convert.ToInt32(objDataRow.Item("Requisition_id"))
                    ' The date, PO number and PODetailID are assigned only when the column is not
                    ' DBNull; otherwise those properties keep their defaults.
                    If Not IsDBNull(objDataRow.Item("Requisition_Date")) Then
                        objRequisition.RequisitionDate = objDataRow.Item("Requisition_Date")
                    End If
                    objRequisition.Quantity = Convert.ToDouble(objDataRow.Item("Qty"))
                    If Not IsDBNull(objDataRow.Item("PO_No")) Then
                        objRequisition.PONo = Convert.ToInt32(objDataRow.Item("PO_No"))
                    End If
                    ' Supplier name and PO status are always assigned through ToString, so a row
                    ' without a PO still sets them, to whatever text the null values produce.
                    objRequisition.SupplierName = objDataRow.Item("Suppnm").ToString.Trim
                    If Not IsDBNull(objDataRow.Item("Podetail_Id")) Then
                        objRequisition.PODetailID = Convert.ToInt32(objDataRow.Item("Podetail_Id"))
                    End If
                    objRequisition.POStatus = objDataRow.Item("PO_Status").ToString.Trim

                    objRequisition.TaskNo = intTaskNo
                    objRequisition.MaterialNo = intMaterialNo
                    ' Task 15, material 3 and requisition 42 give "15_M_3_REQ_42", extending the
                    ' material node ID "15_M_3".
                    objRequisition.TreeID = intTaskNo.ToString.Trim & "_M_" & intMaterialNo & "_REQ_" & objDataRow.Item("Requisition_id").ToString.Trim

                    ObjListOfRequisition.Add(objRequisition)
                Next
            End If
        End If

        Return ObjListOfRequisition
    End Function

    ''' <summary>
    ''' Returns the list of WorkOrders for given Task and Labour on that task
    ''' </summary>
    ''' <param name="intTaskNo">integer</param>
    ''' <param name="intLabourNo">integer</param>
    ''' <returns>List Of WorkOrder</returns>
    ''' <remarks></remarks>
    Public Function GetWorkOrdersForTaskAndLabour(ByVal intTaskNo As Int32, ByVal intLabourNo As Int32) As List(Of WorkOrder)
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        Dim ObjListOfWorkOrder = New List(Of WorkOrder)()
        Dim objDataTable = objTaskDL.GetWorkOrdersForTaskAndLabour(intTaskNo, intLabourNo)
        Dim objDataRow As DataRow

        Dim objWorkOrder As WorkOrder
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objWorkOrder = New WorkOrder

                    ' Factors 0 and 1 show the raw quantity: 0 would divide by zero and 1 would
                    ' not change it. Any other factor divides the quantity and rounds to four
                    ' decimals, so Qty 10 with factor 3 shows 3.3333. Appending "" before Val is
                    ' the usual idiom for reading a null or blank Qty as 0.
                    If Convert.ToDouble(objDataRow.Item("Conversion_Factor")) <> 0 And Convert.ToDouble(objDataRow.Item("Conversion_Factor")) <> 1 Then
                        objWorkOrder.WorkOrderName = "WO NO : " & objDataRow.Item("WO_SrNo").ToString.Trim & "   -- " & objDataRow.Item("ContNm").ToString.Trim & " " & Format(objDataRow.Item("WODetail_Date"), "dd/MM/yyyy") & "  " & Round(Val(objDataRow.Item("Qty") & "") / objDataRow.Item("Conversion_Factor"), 4) & " " & objDataRow.Item("Status").ToString.Trim
                    Else
                        objWorkOrder.WorkOrderName = "WO NO : " & objDataRow.Item("WO_SrNo").ToString.Trim & "   -- " & objDataRow.Item("ContNm").ToString.Trim & " " & Format(objDataRow.Item("WODetail_Date"), "dd/MM/yyyy") & "  " & Val(objDataRow.Item("Qty") & "") & " " & objDataRow.Item("Status").ToString.Trim
                    End If

                    objWorkOrder.WONo = Convert.ToInt32(objDataRow.Item("WO_NO"))
                    objWorkOrder.WODetailDate = objDataRow.Item("WODetail_Date")
                    ' Quantity stores the unconverted QTY, not the divided figure shown in the
                    ' name. ConversionFactor is stored next to it, so the shown value can be
                    ' derived again.
                    objWorkOrder.Quantity = Convert.ToDouble(objDataRow.Item("QTY"))
                    objWorkOrder.WOSRNo = Convert.ToInt32(objDataRow.Item("WO_SRNo"))
                    objWorkOrder.ContractorName = objDataRow.Item("ContNm").ToString.Trim
                    objWorkOrder.ConversionFactor = Convert.ToDouble(objDataRow.Item("Conversion_Factor"))
                    objWorkOrder.WOStatus = objDataRow.Item("Status").ToString.Trim
                    objWorkOrder.TaskNo = intTaskNo
                    objWorkOrder.LabourNo = intLabourNo

                    ' Task 15, labour 7 and work order 101 give "15_L_7_WO_101", nesting under the
                    ' labour node "15_L_7".
                    objWorkOrder.TreeID = intTaskNo.ToString.Trim & "_L_" & intLabourNo & "_WO_" & objDataRow.Item("WO_NO").ToString.Trim

                    ObjListOfWorkOrder.Add(objWorkOrder)
                Next
            End If
        End If

        Return ObjListOfWorkOrder
    End Function


    ''' <summary>
    ''' Returns the library number for given project and Project Node GUID
    ''' </summary>
    ''' <param name="intProjectNo">project number</param>
    ''' <param name="GUID">node GUID</param>
    ''' <returns>library number</returns>
    ''' <remarks></remarks>
    Public Function GetLibraryNoForProject(ByVal intProjectNo, ByVal GUID) As Integer
        ' Both parameters are declared without a type and are passed unchanged to TaskDL.
        Dim objTaskDL = New DataAccessLayer.TaskDL()
        ' Starts at 0, and 0 is returned when the table is Nothing or has no rows.
        Dim intLibraryNo As Integer = 0
        Dim objDataTable = objTaskDL.GetLibraryNoForProject(intProjectNo, GUID)

        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                ' Only the first column of the first row is read; any further rows are ignored.
                intLibraryNo = CType(objDataTable.Rows(0)(0), Integer)
            End If
        End If

        Return intLibraryNo
    End Function


End Class
