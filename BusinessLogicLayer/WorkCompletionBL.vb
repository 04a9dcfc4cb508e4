' Forwards work-completion reads, saves and measurement handling to a new WorkCompletionDL per
' call and returns its results unchanged. No state is kept between calls, so callers pass project,
' work order and task ids each time.
Imports DataAccessLayer
Imports System.Data
Imports HEntityFramework


Public Class WorkCompletionBL

    Public Function GetWorkCompletion(ByVal intProjNo As Integer, ByVal intlabour_no As Integer, ByVal intcont_no As Integer, ByVal intwo_no As Integer, ByVal strTreeId As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer) As DataSet
        Dim objworkcompletiondl As New WorkCompletionDL
        Return objworkcompletiondl.GetWorkCompletion(intProjNo, intlabour_no, intcont_no, intwo_no, strTreeId, intCurrentPageIndex, intPageSize)
    End Function
    ''' <summary>
    ''' All twelve values, including the dimensions and the executing party, go to the data layer in
    ''' the same order, and its integer result is returned.
    ''' </summary>
    Public Function WorkcompInsertUpdate(ByVal intWCId As Integer, ByVal intwoDetailId As Integer, ByVal intPSId As Integer, ByVal dateWCDate As DateTime, _
                                        ByVal dblQtyCompleted As Double, ByVal strRemark As String, ByVal intRABill As Integer, ByVal intconnectivityId As Integer, _
                                         ByVal doubleLength As Double, ByVal doubleBreadth As Double, ByVal doubleHeight As Double, ByVal intExecutedBy As Integer) As Integer
        Dim objWorkcompletionDL As New WorkCompletionDL
        Return objWorkcompletionDL.WorkcompInsertUpdate(intWCId, intwoDetailId, intPSId, dateWCDate, dblQtyCompleted, strRemark, intRABill, intconnectivityId, doubleLength, doubleBreadth, doubleHeight, intExecutedBy)
    End Function
    Public Function GetTaskNameAndLabourNameForMB(ByVal woDetailId As Integer) As DataTable
        Dim objWorkcompletionDL As New WorkCompletionDL
        Return objWorkcompletionDL.GetTaskNameAndLabourNameForMB(woDetailId)
    End Function
    ''' <summary>
    ''' Declared without a return type, so it returns Object, and whatever the data layer's
    ''' SaveMeasurements gives back reaches the caller untyped.
    ''' </summary>
    Public Function SaveMeasurements(ByVal EntityMB As MB)
        Dim objWorkcompletionDL As New WorkCompletionDL
        Return objWorkcompletionDL.SaveMeasurements(EntityMB)
    End Function

    Public Function GetTaskMeasurements(ByVal intTaskNO As Integer) As DataTable
        Dim objWorkcompletionDL As New WorkCompletionDL
        Return objWorkcompletionDL.GetTaskMeasurements(intTaskNO)
    End Function

    ''' <summary>
    ''' Fetches history for the given ps_id within the project; the argument order matches the data
    ''' layer's call.
    ''' </summary>
    Public Function GetWCHistory(ByVal ps_id As Integer, ByVal intProjId As Integer) As DataTable
        Dim objinspectionDL As New WorkCompletionDL
        Return objinspectionDL.GetWCHistory(ps_id, intProjId)
    End Function
End Class
