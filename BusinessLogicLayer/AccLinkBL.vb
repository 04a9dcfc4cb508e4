' Gives pages account-link saves and dropdown lists, making a new data-layer object on every call,
' so no state carries from one call to the next.
Imports DataAccessLayer
Imports HEntityFramework

''' <summary>
''' Account links of contractors. Each method creates a new AccLinkDL and passes its arguments
''' through unchanged.
''' </summary>
Public Class AccLinkBL

    ''' <summary>
    ''' Returns the data layer's Integer for the whole AccountLinkages object; nothing is read from
    ''' or changed on it here.
    ''' </summary>
    Public Function ACNTLINK(ByVal objAccLink As AccountLinkages) As Integer
        Dim objAccLinkDL As New AccLinkDL
        Return objAccLinkDL.ACNTLINK(objAccLink)
    End Function

    Public Function ACNTLINKInertUpdate(ByVal objAccLink As AccountLinkages) As Integer
        Dim objAccLinkDL As New AccLinkDL
        Return objAccLinkDL.ACNTLINKInertUpdate(objAccLink)
    End Function

    ''' <summary>
    ''' Calls GetDDListDL, a differently named method of the data layer, with only the project
    ''' number.
    ''' </summary>
    Public Function GetDDList(ByVal ProjNo As Integer) As DataTable
        Dim objAccLinkDL As New AccLinkDL
        Return objAccLinkDL.GetDDListDL(ProjNo)
    End Function

    ''' <summary>
    ''' Action is forwarded as an unchecked string, so any set of allowed values is not enforced at
    ''' this layer.
    ''' </summary>
    Public Function GetDDList_AsPer_LinkedAccounts(ByVal Action As String, ByVal ProjNo As Integer, ByVal ContNo As Integer) As DataTable
        Dim objAccLinkDL As New AccLinkDL
        Return objAccLinkDL.GetDDList_AsPer_LinkedAccounts(Action, ProjNo, ContNo)
    End Function

End Class
