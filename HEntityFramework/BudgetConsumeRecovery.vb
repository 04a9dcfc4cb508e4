''' <summary>
''' One budget consumption or recovery handed to delConsumeBudgetSingle/Multiple. A negative Amount
''' consumes budget and a positive one recovers it.
''' </summary>
Public Class BudgetConsumeRecovery
    Public Property TaskNo As Integer
    Public Property Ref_Type As BudgetRefType
    Public Property Ref_Id As Integer
    Public Property Remark As String
    Public Property UserName As String
    Public Property CompName As String
    Public Property WB_Id As Integer
    Public Property Amount As Decimal
End Class

''' <summary>
''' Outcome of a budget or save call: IsSuccess, the message for the user, and the budget head it
''' concerns in Data.
''' </summary>
Public Class BaseResponse
    Public Property IsSuccess As Boolean
    Public Property ClientMessage As String
    Public Property Data As String
End Class

''' <summary>
''' Thrown when a budget check or consumption is refused. Catchers read the reason from
''' BudgetResponse.ClientMessage.
''' </summary>
Public Class BudgetException
    Inherits Exception

    Public Property BudgetResponse As BaseResponse

    Public Sub New(ByVal response As BaseResponse)
        MyBase.New(response.ClientMessage)
        BudgetResponse = response
    End Sub
End Class
