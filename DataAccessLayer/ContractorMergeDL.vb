' Merges one contractor into another offline by handing a stored procedure the id of the
' contractor being merged, the id it merges into, and the acting user's name and host name through
' a fresh SQLHelper. The method returns whatever integer the helper's execution call yields,
' unchanged.
Imports System.Data.SqlClient
Imports HEntityFramework

Public Class ContractorMergeDL

#Region "Contractor Merge Offline 10-08-2015"

    Public Function MergeContractorOffline(objContractorMergeOffline As ContractorMergeOffline) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim lstoutputparameter As New List(Of String)
        Dim lstOutputParamType As New List(Of Integer)
        Dim intStatus As Integer = 0
        Dim dictParam As New Dictionary(Of String, Object)

        dictParam.Add("@OldContractor_Id", objContractorMergeOffline.intContractorTobeMerge)
        dictParam.Add("@NewContractor_Id", objContractorMergeOffline.intContractorMergeInto)
        dictParam.Add("@UserName", objContractorMergeOffline.strUserName)
        dictParam.Add("@HostName", objContractorMergeOffline.strHostName)

        intStatus = objSqlHelper.ExecuteStoredProcedure("SP_Web_ContractorMerge_Offline", dictParam, Nothing, Nothing)
        Return intStatus

    End Function

#End Region

End Class
