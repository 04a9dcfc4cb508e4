' Checks and spends budget through the BudgetService web service, in single and batch forms. The
' validate methods fetch released balances and throw EF.BudgetException, carrying the failing
' budget id, when the requested amount exceeds the released balance or the budget is past its
' valid-till date. Because they only ever return True on success and throw otherwise, callers must
' catch rather than test the result. The consume methods map EF.BudgetConsumeRecovery items to the
' service's own type through ConverterBudgetConsume and submit them, turning a service failure
' into EF.BudgetException. Consuming makes no local balance or date check, so those checks happen
' only through the validate methods.
Imports EF = HEntityFramework

Public Class BudgetUtility
    ''' <summary>
    ''' A service failure while reading the balance throws a plain Exception, not BudgetException,
    ''' so callers that catch only BudgetException will not see it. A requested amount equal to the
    ''' released balance passes: with a balance of 500, an amount of 500 is accepted and 500.01
    ''' throws.
    ''' </summary>
    Public Shared Function funValidateBudget(budgetId As Integer, SelectedAmount As Decimal) As Boolean
        Dim objBudget As New BudgetService.BudgetServices
        Dim dsResponse As BudgetService.BalanceBudgetEntity
        Dim response As Boolean
        dsResponse = objBudget.GetBudgetBalanceSingle(budgetId, True)
        If Not dsResponse.IsSuccess Then
            Throw New Exception(dsResponse.ClientMessage)
        End If
        ' One payload serves both rule failures below, and Data carries the budget id so the
        ' catcher can tell which budget failed.
        Dim EfresponseB As New EF.BaseResponse
        EfresponseB.IsSuccess = False
        EfresponseB.Data = budgetId 'WB Item

        If SelectedAmount > dsResponse.Release_Balance_Budget Then
            EfresponseB.ClientMessage = "Insuficient Released Budget"
            Throw New EF.BudgetException(EfresponseB)
        End If

        ' Today is compared at midnight, so a budget is still usable on its valid-till date itself
        ' and fails from the following day.
        If Date.Today > dsResponse.ValidTill_Date Then
            EfresponseB.ClientMessage = "Released Budget expired dated on " + dsResponse.ValidTill_Date
            Throw New EF.BudgetException(EfresponseB)
        End If

        ' Reached only when both checks pass, because every failure path throws instead.
        response = True
        Return response
    End Function
    ''' <summary>
    ''' budgetIds and SelectedAmounts are comma-separated lists matched by position. The n-th
    ''' balance returned by the service is checked against the n-th amount and reported with the
    ''' n-th id, so the service must return balances in the order the ids were sent. For ids "11,12"
    ''' and amounts "100,250", the first balance is checked against 100 with Data "11" and the
    ''' second against 250 with Data "12".
    ''' </summary>
    Public Shared Function funValidateBudget(budgetIds As String, SelectedAmounts As String) As Boolean
        Dim objBudget As New BudgetService.BudgetServices
        Dim dsResponse As BudgetService.BudgetBalanceResponse
        Dim response As Boolean
        dsResponse = objBudget.GetBudgetBalanceMultiple(budgetIds)
        If Not dsResponse.IsSuccess Then
            Throw New Exception(dsResponse.ClientMessage)
        End If
        Dim indx As Integer = 0
        Dim arrSelectedAmount() As String = SelectedAmounts.Split(",")
        Dim arrbudgetId() As String = budgetIds.Split(",")
        ' If the service returns no balances, the loop never runs and response keeps its default
        ' False; this is the only way this overload returns False. The amount list must have at
        ' least as many entries as there are returned balances.
        For Each myBudget In dsResponse.lstBalanceBudget
            Dim EfresponseB As New EF.BaseResponse
            EfresponseB.IsSuccess = False
            EfresponseB.Data = budgetIds.Split(",")(indx) 'WB Item

            ' The amount is still a string here and is converted implicitly for the comparison,
            ' and an amount equal to the balance passes, as in the single overload.
            If arrSelectedAmount(indx) > myBudget.Release_Balance_Budget Then
                EfresponseB.ClientMessage = "Insuficient Released Budget"
                EfresponseB.Data = budgetIds.Split(",")(indx) 'WB Item

                Throw New EF.BudgetException(EfresponseB)
            End If

            If Date.Today > myBudget.ValidTill_Date Then
                EfresponseB.ClientMessage = "Released Budget expired dated on " + myBudget.ValidTill_Date
                Throw New EF.BudgetException(EfresponseB)
            End If

            response = True
            indx += 1
        Next
        Return response
    End Function
    ''' <summary>
    ''' Unlike validation, a service failure here is wrapped in BudgetException with the service's
    ''' message, but Data is left unset.
    ''' </summary>
    Public Shared Function funConsumeBudget(consumeBudget As EF.BudgetConsumeRecovery) As Boolean
        Dim objBudget As New BudgetService.BudgetServices
        Dim dsResponse As BudgetService.BaseResponse
        Dim response As Boolean
        dsResponse = objBudget.ConsumeBudgetSingle(ConverterBudgetConsume(consumeBudget))
        If Not dsResponse.IsSuccess Then
            Dim EfresponseB As New EF.BaseResponse
            EfresponseB.IsSuccess = False
            EfresponseB.ClientMessage = dsResponse.ClientMessage
            Throw New EF.BudgetException(EfresponseB)
        End If
        response = True
        Return response
    End Function

    ''' <summary>
    ''' The whole list goes in one ConsumeBudgetMultiple call, so a failure yields a single service
    ''' message for the batch rather than a per-item result. An empty list is still sent, as an
    ''' empty array.
    ''' </summary>
    Public Shared Function funConsumeBudget(lstConsumeBudget As List(Of EF.BudgetConsumeRecovery)) As Boolean
        Dim objBudget As New BudgetService.BudgetServices
        Dim dsResponse As BudgetService.BaseResponse
        Dim response As Boolean
        dsResponse = objBudget.ConsumeBudgetMultiple(ConverterBudgetConsume(lstConsumeBudget).ToArray)
        If Not dsResponse.IsSuccess Then
            Dim EfresponseB As New EF.BaseResponse
            EfresponseB.IsSuccess = False
            EfresponseB.ClientMessage = dsResponse.ClientMessage
            Throw New EF.BudgetException(EfresponseB)
        End If
        response = True
        Return response
    End Function

    ''' <summary>
    ''' Returns True when the project's Use_BudgetLock value is in the accepted set and False when
    ''' it is not. A failed config call throws a plain Exception.
    ''' </summary>
    Public Shared Function funGetProjectConfig(ProjNo As Integer) As Boolean
        Dim response As Boolean
        ' Dim with an upper bound of 2 creates three slots and only the first two are assigned, so
        ' the third stays 0 and Contains also matches a lock value of 0.
        Dim arrBudgetLockMethod(2) As Integer
        arrBudgetLockMethod(0) = EF.Enums.Budget_Lock_Method.LOW
        arrBudgetLockMethod(1) = EF.Enums.Budget_Lock_Method.MEDIUM

        Dim objBudget As New BudgetService.BudgetServices
        Dim dsResponse As BudgetService.BudgetLockResponse
        response = False
        dsResponse = objBudget.GetBudgetConfig(ProjNo, True)
        If dsResponse.IsSuccess Then
            If arrBudgetLockMethod.Contains(dsResponse.Use_BudgetLock) Then
                response = True
            Else
                response = False
            End If
        Else
            Throw New Exception(dsResponse.ClientMessage)
        End If

        Return response
    End Function

    ''' <summary>
    ''' Copies each field one to one, and each value-typed field is paired with its ...Specified
    ''' flag set to True. By the .NET XML serialization convention, that flag tells the proxy to
    ''' send the field rather than omit it. Remark, UserName and CompName have no such flag here.
    ''' </summary>
    Private Shared Function ConverterBudgetConsume(EF_BudConsume As EF.BudgetConsumeRecovery) As BudgetService.BudgetConsumeRecovery
        Dim objConsumeBudget As New BudgetService.BudgetConsumeRecovery
        objConsumeBudget.TaskNo = EF_BudConsume.TaskNo
        objConsumeBudget.TaskNoSpecified = True
        objConsumeBudget.Ref_Id = EF_BudConsume.Ref_Id
        objConsumeBudget.Ref_IdSpecified = True
        objConsumeBudget.Ref_Type = EF_BudConsume.Ref_Type
        objConsumeBudget.Ref_TypeSpecified = True
        objConsumeBudget.Remark = EF_BudConsume.Remark
        objConsumeBudget.UserName = EF_BudConsume.UserName
        objConsumeBudget.CompName = EF_BudConsume.CompName
        objConsumeBudget.WB_Id = EF_BudConsume.WB_Id
        objConsumeBudget.WB_IdSpecified = True
        objConsumeBudget.Amount = EF_BudConsume.Amount
        objConsumeBudget.AmountSpecified = True

        Return objConsumeBudget
    End Function

    ''' <summary>
    ''' Repeats the single-item mapping for each element and keeps the input order, so a field added
    ''' to one converter must be added to both. An empty input gives an empty list.
    ''' </summary>
    Private Shared Function ConverterBudgetConsume(lstEF_BudConsume As List(Of EF.BudgetConsumeRecovery)) As List(Of BudgetService.BudgetConsumeRecovery)
        Dim lstConsume As New List(Of BudgetService.BudgetConsumeRecovery)
        Dim objConsumeBudget As BudgetService.BudgetConsumeRecovery
        For Each EF_BudConsume In lstEF_BudConsume
            objConsumeBudget = New BudgetService.BudgetConsumeRecovery
            objConsumeBudget.TaskNo = EF_BudConsume.TaskNo
            objConsumeBudget.TaskNoSpecified = True
            objConsumeBudget.Ref_Id = EF_BudConsume.Ref_Id
            objConsumeBudget.Ref_IdSpecified = True
            objConsumeBudget.Ref_Type = EF_BudConsume.Ref_Type
            objConsumeBudget.Ref_TypeSpecified = True
            objConsumeBudget.Remark = EF_BudConsume.Remark
            objConsumeBudget.UserName = EF_BudConsume.UserName
            objConsumeBudget.CompName = EF_BudConsume.CompName
            objConsumeBudget.WB_Id = EF_BudConsume.WB_Id
            objConsumeBudget.WB_IdSpecified = True
            objConsumeBudget.Amount = EF_BudConsume.Amount
            objConsumeBudget.AmountSpecified = True
            lstConsume.Add(objConsumeBudget)
        Next

        Return lstConsume
    End Function
End Class
