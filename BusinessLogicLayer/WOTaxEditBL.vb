' Passes work-order tax edits, dropdown lists and tax calculations straight through to a new
' WOTaxEditDL per call, keeping no state between calls.
Imports System.Data
Imports DataAccessLayer
Imports HEntityFramework

''' <summary>
''' BL for WO Tax Editing.
''' </summary>
''' <remarks></remarks>
Public Class WOTaxEditBL

    ''' <summary>
    ''' The budget-validation and budget-consumption delegates and the IsBudgetCheckApplicable flag
    ''' are forwarded untouched, so the data layer decides whether budgets are checked. Its
    ''' BaseResponse is returned as is.
    ''' </summary>
    Public Function InsertUpdateWOTaxEdit(objWOTaxEdit As clsWOTaxEdit, ByVal delValidateBudgetMultiple As delValidateBudgetMultiple, ByVal delConsumeBudgetMultiple As delConsumeBudgetMultiple, ByVal IsBudgetCheckApplicable As Boolean) As BaseResponse
        Dim objWOTaxEditDL As New WOTaxEditDL
        Return objWOTaxEditDL.InsertUpdateWOTaxEdit(objWOTaxEdit, delValidateBudgetMultiple, delConsumeBudgetMultiple, IsBudgetCheckApplicable)

    End Function

    Public Function InsertUpdateSaveWODDL(objWOTEdit As WOTaxEdit) As Integer
        Dim objWOTEditDL As New WOTaxEditDL
        Return objWOTEditDL.InsertUpdateSaveWODDL(objWOTEdit)

    End Function

    Public Function GetDDList(Action As String, WO_No As Integer, ProjNo As Integer, ContNo As Integer) As DataTable
        Dim objWOTEditDL As New WOTaxEditDL
        Return objWOTEditDL.GetDDListDL(Action, WO_No, ProjNo, ContNo)
    End Function

    Public Function GetDDList_AsPerSavedAccounts(Action As String, WO_No As Integer, ProjNo As Integer, ContNo As Integer) As DataTable
        Dim objWOTEditDL As New WOTaxEditDL
        Return objWOTEditDL.GetDDList_AsPerSavedAccounts(Action, WO_No, ProjNo, ContNo)
    End Function

    ''' <summary>
    ''' Returns the data layer's table for the given tax scheme applied to WOAmt; nothing is rounded
    ''' or checked here.
    ''' </summary>
    Public Function CalculateTaxWODEdit(Tax_Scheme_Id As Integer, WOAmt As Double) As DataTable
        Dim objWOTEditDL As New WOTaxEditDL
        Return objWOTEditDL.CalculateTaxWODEdit(Tax_Scheme_Id, WOAmt)
    End Function
End Class
