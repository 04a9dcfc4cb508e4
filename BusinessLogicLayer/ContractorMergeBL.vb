' Merges contractors by handing one ContractorMergeOffline to the data layer's
' MergeContractorOffline and returning its Integer.
Imports DataAccessLayer
Imports HEntityFramework

Public Class ContractorMergeBL

    Public Function MergeContractor(objContractorMergeOffline As ContractorMergeOffline) As Integer
        Dim objContractorMergeDL As New ContractorMergeDL
        Return objContractorMergeDL.MergeContractorOffline(objContractorMergeOffline)
    End Function

End Class
