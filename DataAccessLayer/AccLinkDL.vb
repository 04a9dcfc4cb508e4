' Runs stored procedures for account linkage data. Two methods pass fields of an AccountLinkages
' object as named parameters to a write procedure and return its integer result. Two others read
' dropdown data by project, and optionally contract, and return the first result table. Each
' method creates its own SQLHelper and parameter dictionary, so calls share no state and can run
' in any order.
Imports HEntityFramework

Public Class AccLinkDL

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sends eight linkage properties, each under a parameter name matching the property, and
    ''' returns ExecuteStoredProcedure's integer unchanged.
    ''' </summary>
    Public Function ACNTLINK(ByVal objAccLink As AccountLinkages) As Integer
        Dim objHDL As New SQLHelper
        Dim param As New Dictionary(Of String, Object)

        param.Add("@type", objAccLink.type)
        param.Add("@Ref", objAccLink.Ref)
        param.Add("@Acnt_no", objAccLink.Acnt_no)
        param.Add("@CrAcnt_no", objAccLink.CrAcnt_no)
        param.Add("@Proj", objAccLink.Proj)
        param.Add("@STACNO", objAccLink.STACNO)
        param.Add("@ECACNO", objAccLink.ECACNO)
        param.Add("@WCT_Account_No", objAccLink.WCT_Account_No)

        Dim Result As Integer = objHDL.ExecuteStoredProcedure("SP_Web_ACNTLINK", param, Nothing)


        Return Result

    End Function

    ''' <summary>
    ''' Sends only the project, retention account and contract number; other AccountLinkages fields
    ''' are ignored here.
    ''' </summary>
    Public Function ACNTLINKInertUpdate(ByVal objAccLink As AccountLinkages) As Integer
        Dim objHDL As New SQLHelper
        Dim param As New Dictionary(Of String, Object)

        param.Add("@Project_Id", objAccLink.Project_Id)
        param.Add("@Retaintion_Acnt", objAccLink.Retaintion_Acnt)
        param.Add("@Contno", objAccLink.Contno)

        Dim Result As Integer = objHDL.ExecuteStoredProcedure("SP_Web_ContAcnt_InsertUpdate", param, Nothing)

        Return Result

    End Function

    Public Function GetDDListDL(ByVal ProjNo As Integer) As DataTable
        Dim DList As New DataTable
        Dim objds As New DataSet
        Dim objHDL As New SQLHelper
        Dim param As New Dictionary(Of String, Object)

        param.Add("@ProjNo", ProjNo)

        objds = objHDL.GetMultipleResultSets("SP_Web_Get_AccLinkDDL", param, Nothing)


        ' Keeps the empty DataTable created above when no DataSet or no tables come back, so
        ' callers never receive Nothing.
        If Not (IsNothing(objds)) Then
            If objds.Tables.Count > 0 Then
                DList = objds.Tables(0)
            End If
        End If

        Return DList
    End Function

    Public Function GetDDList_AsPer_LinkedAccounts(ByVal Action As String, ByVal ProjNo As Integer, ByVal ContNo As Integer) As DataTable
        Dim DList As New DataTable
        Dim objds As New DataSet
        Dim objHDL As New SQLHelper
        Dim param As New Dictionary(Of String, Object)

        ' @action is added only when Action equals one of these four names. A value matches at
        ' most one, so the key is never added twice. Any other value calls the procedure without
        ' @action.
        If Action = "Cr_Account_No" Then
            param.Add("@action", Action)
        End If
        If Action = "WCT_Account_No" Then
            param.Add("@action", Action)
        End If
        If Action = "Retention" Then
            param.Add("@action", Action)
        End If
        If Action = "Db_Account_No" Then
            param.Add("@action", Action)
        End If

        param.Add("@Proj", ProjNo)
        param.Add("@Cont", ContNo)

        objds = objHDL.GetMultipleResultSets("SP_Web_GetLinkAccounts", param, Nothing)


        ' Same fallback as GetDDListDL: an empty table when nothing is returned.
        If Not (IsNothing(objds)) Then
            If objds.Tables.Count > 0 Then
                DList = objds.Tables(0)
            End If
        End If

        Return DList
    End Function


End Class
