Imports HEntityFramework

''' <summary>
''' Turns labour-library rows into tree-ready Labour objects. Returns an empty list, never Nothing,
''' when the table is Nothing or has no rows.
''' </summary>
Public Class LabourLibraryBL

    ''' <summary>
    ''' The labour nodes of the library under intParentNodeNo. The library query takes no GUID, so
    ''' GUID is not sent.
    ''' </summary>
    Public Function GetLabourNodeList(ByVal intLibraryNo As Int32, ByVal intParentNodeNo As Int32, ByVal GUID As Int32) As List(Of Labour)
        Dim ObjListOfLabour = New List(Of Labour)()
        Dim objLabourLibraryDL = New DataAccessLayer.LabourLibraryDL()
        Dim objDataTable = objLabourLibraryDL.GetLabourNodeListFromLabourLib(intLibraryNo, intParentNodeNo)
        Dim objDataRow As DataRow

        Dim objLabour As Labour
        If objDataTable IsNot Nothing Then
            If objDataTable.Rows.Count > 0 Then
                For Each objDataRow In objDataTable.Rows
                    objLabour = New Labour
                    objLabour.LabourNo = Convert.ToInt32(objDataRow.Item("Labour_No"))
                    objLabour.LabourName = objDataRow.Item("Labour_name").ToString.Trim
                    objLabour.LabourChildNo = Convert.ToInt32(objDataRow.Item("Lib_Child_No"))
                    objLabour.TreeID = objDataRow.Item("Tree_ID").ToString.Trim
                    ObjListOfLabour.Add(objLabour)
                Next
            End If
        End If

        Return ObjListOfLabour
    End Function
End Class
