''' <summary>
''' Pairs an Integer BudgetHeaderId with a Double Amount through plain get/set pairs. Both default
''' to 0, and nothing validates or links them.
''' </summary>
Public Class WBSBudgetTrans
    Private _BudgetHeaderId As Integer
    Private _Amount As Double

    Property BudgetHeaderId() As Integer
        Get
            Return _BudgetHeaderId
        End Get
        Set(ByVal Value As Integer)
            _BudgetHeaderId = Value
        End Set
    End Property


    Property Amount() As Double
        Get
            Return _Amount
        End Get
        Set(ByVal Value As Double)
            _Amount = Value
        End Set
    End Property


End Class
