''' <summary>
''' Holds one task record as auto-implemented properties plus the nested TaskTypes enum, with no
''' methods. Values pass through unchanged, and unset ones read as 0, Nothing or Date.MinValue.
''' </summary>
Public Class Task
    Property actual_cost() As Double
    Property ActualDaysWorked() As Double
    Property actualearliest() As Long
    Property actualstart_date() As Date
    Property Built_Up() As Double
    Property category_code() As Long
    Property Childpresent() As Long
    Property Completion_date() As Date
    Property DaysReqd() As Double
    Property DayStarted() As Long
    Property DaysWorked() As Double
    Property EarliestStartday() As Long
    Property effdaysworked() As Double
    Property estimated_cost() As Double
    Property finish_date() As Date
    Property inspection_incharge() As String
    ''' <summary>
    ''' is_Completed is an Integer while is_started is a String, so these two flags need different
    ''' checks.
    ''' </summary>
    Property is_Completed() As Integer
    Property is_started() As String
    Property Level() As Long
    Property LibTaskNo() As Long
    Property minimum_qty() As Double
    Property Parent() As Long
    Property Projno() As Long
    Property Start_Date() As Date
    Property StartDay() As Long
    Property Status() As Integer
    ''' <summary>
    ''' Typed Integer rather than TaskTypes, so a comparison with TaskTypes.LeafNode converts the
    ''' enum to its Integer value, 4.
    ''' </summary>
    Property Task_Type() As Integer
    Property tasknm() As String
    Property TaskNo() As Long
    Property time_for_unit_vol() As Double
    Property Tree_Id() As String
    Property unit_code() As Long
    Property unit_codelab() As Long
    Property unit_name() As String
    Property unit_namelab() As String
    Property VolCode() As String
    Property volcomplete() As Double
    Property VolOfWork() As Double
    Property VolOfWorkLab() As Double
    Property workseqno() As Long

    ''' <summary>
    ''' Members carry explicit values, 31 and 4, so changing them changes the Integer each one
    ''' converts to.
    ''' </summary>
    Public Enum TaskTypes
        NonLeafNode = 31
        LeafNode = 4

    End Enum

End Class
