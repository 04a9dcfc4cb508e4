Namespace Enums
    ''' <summary>
    ''' Budget lock methods a project's budget configuration can name (Use_BudgetLock).
    ''' </summary>
    Public Enum Budget_Lock_Method
        LOW = 1
        MEDIUM = 2
    End Enum
End Namespace

''' <summary>
''' Task_Type values. A work-order task is a leaf task (Task.TaskTypes.LeafNode), the kind whose
''' volume of work is ordered.
''' </summary>
Public Enum EnumTaskType
    WorkOrder = Task.TaskTypes.LeafNode
End Enum
