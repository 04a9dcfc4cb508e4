''' <summary>
''' Data access for the labour library tree and the labour master. Every method creates its own
''' SQLHelper and parameter dictionary. Procedure names carry the SyroTec database prefix, so they
''' run there whatever the connection's default database is. Dictionary keys must match each
''' procedure's parameter names exactly.
''' </summary>
Public Class LabourLibraryDL

#Region " Class member Declarations"
    Private objClassSqlHelper As SQLHelper
#End Region


    ''' <summary>
    ''' Function to get the list of Labour Nodes in the Labour Library for the passed library and parent node.
    ''' </summary>
    Public Function GetLabourNodeListFromLabourLib(ByVal intLibraryNo As Integer, Optional ByVal intParentNodeNo As Integer = 0) As DataTable

        ' The parent node is sent as @Lib_Type_No, and the default of 0 is sent like any other
        ' value. Only the first result set is returned; any further tables the procedure produces
        ' are dropped.
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Lib_No", intLibraryNo)
        objDictionary.Add("@Lib_Type_No", intParentNodeNo)
        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourLib", objDictionary, Nothing)
        Return dsResult.Tables(0)

    End Function

    ''' <summary>
    ''' Same shape as the library lookup but against the labour master. Both parameters default to 0
    ''' and are passed through unchanged.
    ''' </summary>
    Public Function GetLabourNodeListFromLabourMaster(Optional ByVal intParentNodeNo As Integer = 0, Optional ByVal GUID As Integer = 0) As DataTable

        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Lib_Type_No", intParentNodeNo)
        objDictionary.Add("@GUID", GUID)
        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourMaster", objDictionary, Nothing)
        Return dsResult.Tables(0)

    End Function

#Region " Function to get the various lookup data"
    ''' <summary>
    ''' Function to get the lookups data
    ''' </summary>
    Public Function GetLabourMasterLookupsData() As DataSet
        ' Returns every result set the procedure produces. Callers pick tables by position, so the
        ' procedure's result order is part of this method's contract.
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourMasterLookupsData", objDictionary, Nothing)
        Return dsResult
    End Function

    ''' <summary>
    ''' Function to get the lookups data
    ''' </summary>
    Public Function GetLabourLibraryLookupsData(ByVal intLibraryNo As Integer) As DataSet
        ' Also returns all result sets, scoped to one library, so table order here is likewise
        ' fixed by the procedure.
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Lib_No", intLibraryNo)
        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourLibLookupsData", objDictionary, Nothing)
        Return dsResult
    End Function


#End Region

#Region " Function to get Labour  Details"
    ''' <summary>
    ''' Function to get the labour details from Labour Master for the passed Labour No
    ''' </summary>
    ''' <returns>DataTable with the labour details</returns>
    Public Function GetLabourMasterDetails(ByVal intLabourNo As Integer) As DataTable
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Labour_No", intLabourNo)
        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourMasterDetails", objDictionary, Nothing)
        Return dsResult.Tables(0)
    End Function

#End Region

#Region " Function to get Labour Library Details"

    ''' <summary>
    ''' Function to get the labour details from Labour Library for the passed Labour No and Library No
    ''' </summary>
    ''' <returns>DataTable with the labour details</returns>
    Public Function GetLabourLibraryDetails(ByVal intLabourNo As Integer, ByVal intLibraryNo As Integer) As DataTable
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Labour_No", intLabourNo)
        objDictionary.Add("@Lib_No", intLibraryNo)
        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourLibDetails", objDictionary, Nothing)
        Return dsResult.Tables(0)
    End Function

#End Region

#Region " Function to get Labour No for the passed Labour name"

    ''' <summary>
    ''' Function to get the labour No for the passed labour Name
    ''' </summary>
    ''' <returns>The Labour No</returns>
    Public Function GetLabourNoForLabourName(ByVal strLabourName As String) As DataTable
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@LabourName", strLabourName)
        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourNoForLabourName", objDictionary, Nothing)
        Return dsResult.Tables(0)
    End Function

    ''' <summary>
    ''' Function to get the labour No for the passed labour Name and Library No
    ''' </summary>
    ''' <returns>The Labour No</returns>
    Public Function GetLabourNoForLabourNameAndLibNo(ByVal strLabourName As String, ByVal intLibNo As Integer) As DataTable
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)

        objDictionary.Add("@LabourName", strLabourName)
        objDictionary.Add("@LibNo", intLibNo)

        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetLabourNoForLabourNameAndLibNo", objDictionary, Nothing)
        Return dsResult.Tables(0)
    End Function

#End Region

#Region " Function to update the Labour Details"
    ''' <summary>
    ''' Function to update the labour details in labour master
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Function UpdateLabourMasterDetails(ByVal objLabour As HEntityFramework.Labour) As Integer
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Labour_No", objLabour.LabourNo)
        objDictionary.Add("@Labour_Name", objLabour.LabourName)
        objDictionary.Add("@Minimum_Work_Qty", objLabour.MinimumWorkQuantity)
        objDictionary.Add("@Labour_Rate", objLabour.LabourRate)
        objDictionary.Add("@Unit_No", objLabour.UnitNo)
        ' @Mode is always 0 when called from here.
        objDictionary.Add("@Mode", 0)
        ' The master procedure takes the employment type as @EmpType, while the library procedure
        ' uses @Emp_Type. Each key must follow its own procedure's name.
        objDictionary.Add("@EmpType", objLabour.TypeOfEmp)
        Dim intRowsAffected As Integer = objSQLHelper.ExecuteStoredProcedure("SyroTec..sp_labourmaster_update", objDictionary, Nothing)
        Return intRowsAffected
    End Function

#End Region

#Region " Function to update the Labour Library Details"

    ''' <summary>
    ''' Function to update the labour details in labour library
    ''' </summary>
    ''' <returns>Integer</returns>
    Public Function UpdateLabourLibraryDetails(ByVal objLabour As HEntityFramework.Labour) As Integer

        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Labour_No", objLabour.LabourNo)
        objDictionary.Add("@Labour_Name", objLabour.LabourName)
        objDictionary.Add("@Minimum_Work_Qty", objLabour.MinimumWorkQuantity)
        objDictionary.Add("@Labour_Rate", objLabour.LabourRate)
        objDictionary.Add("@Unit_No", objLabour.UnitNo)
        objDictionary.Add("@Emp_Type", objLabour.TypeOfEmp)
        Dim intRowsAffected As Integer = objSQLHelper.ExecuteStoredProcedure("SyroTec..sp_labourlib_update", objDictionary, Nothing)
        Return intRowsAffected

    End Function

#End Region

    ''' <summary>
    ''' Function to update the Labour Category Details
    ''' </summary>
    Public Function UpdateLabourCategoryDetails(ByVal objLabour As HEntityFramework.Labour)
        ' The function has no As clause, so its return type is Object and callers receive the row
        ' count boxed.
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Lib_no", objLabour.LibraryNo)
        objDictionary.Add("@LabNo", objLabour.LabourNo)
        objDictionary.Add("@Cat1", objLabour.LabourCategory1)
        objDictionary.Add("@Cat2", objLabour.LabourCategory2)

        Dim intRowsAffected As Integer = objSQLHelper.ExecuteStoredProcedure("SyroTec..SP_LABOURCAT_UPDATE", objDictionary, Nothing)
        Return intRowsAffected
    End Function

    Public Function GetLabourStatus(ByVal intLabourNo As Integer) As Integer

        Dim objSQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Labour_no", intLabourNo)
        ' @Status needs a seed value in the dictionary to be registered as an output. Because the
        ' key was added here, the ContainsKey check is always true. The result is the value the
        ' call leaves in objDictionary, or -1 if nothing was written back.
        objDictionary.Add("@Status", -1)
        Dim OutputParams As List(Of String)
        OutputParams = New List(Of String)
        OutputParams.Add("@Status")
        Dim intRowsAffected As Integer = objSQLHelper.ExecuteStoredProcedure("SyroTec..SP_ALLOWLABDELETE", objDictionary, OutputParams)
        Dim intStatus As Integer = 0
        If objDictionary.ContainsKey("@Status") Then
            intStatus = Convert.ToInt32(objDictionary("@Status"))
        End If
        Return intStatus

    End Function

#Region " Function to Get Like Tree Ids in the same Parent"
    ''' <summary>
    ''' Function to get the like tree ids in the same parent node
    ''' </summary>
    ''' <returns>Datatable - The total count of like nodes</returns>
    Public Function GetSimilarTreeIDs(ByVal strGroupNodeTreeID As String) As DataTable

        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        ' Trim needs a non-Nothing tree id; passing Nothing raises NullReferenceException before
        ' the procedure is called.
        objDictionary.Add("@Tree_ID", strGroupNodeTreeID.Trim)

        Dim dsResult As DataSet = objSQLHelper.GetMultipleResultSets("SyroTec..SP_Web_GetNumOfLikeLabourTreeIDs", objDictionary, Nothing)
        Return dsResult.Tables(0)

    End Function
#End Region

#Region " Function to Delete Labour Details"

    ''' <summary>
    ''' Function to delete the labour entity for the passed Labour No
    ''' </summary>
    Public Function DeleteLabour(ByVal intLabourNo As Integer) As Integer
        Dim objSQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@Labour_no", intLabourNo)
        ' Removes the entity by labour number alone; no library number is sent.
        Dim intRowsAffected As Integer = objSQLHelper.ExecuteStoredProcedure("SyroTec..SP_LABOURLIB_REMOVEENTITY", objDictionary, Nothing)
        Return intRowsAffected
    End Function

#End Region

#Region " Function to add Labour "

    ''' <summary>
    ''' Function to add labour details and return the Output Labour No
    ''' </summary>
    Public Function AddNewLabourAndDetails(ByVal objLabour As HEntityFramework.Labour) As Dictionary(Of String, Object)

        Dim objSQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        Dim objOutputDetails As New Dictionary(Of String, Object)
        objDictionary.Add("@Labour_Name", objLabour.LabourName)
        objDictionary.Add("@Labour_Type_No", objLabour.LabourTypeNo)
        objDictionary.Add("@Lib_Child_No", objLabour.LabourChildNo)
        objDictionary.Add("@Minimum_Work_Qty", objLabour.MinimumWorkQuantity)
        objDictionary.Add("@Type_of_Emp", objLabour.TypeOfEmp)
        objDictionary.Add("@Lib_No", objLabour.LibraryNo)
        objDictionary.Add("@Labour_Rate", objLabour.LabourRate)
        objDictionary.Add("@Unit_No", objLabour.UnitNo)
        objDictionary.Add("@Master_no", objLabour.MasterNo)
        ' @Labour_No and @Tree_ID are sent as inputs from the entity and are also registered as
        ' outputs below. The procedure's values replace them in objDictionary.
        objDictionary.Add("@Labour_No", objLabour.LabourNo)
        objDictionary.Add("@Tree_ID", objLabour.TreeID)

        Dim intRowsAffected As Integer = -1
        Dim strErrString As String = ""

        Dim objOutputParamList As List(Of String)
        objOutputParamList = New List(Of String)
        objOutputParamList.Add("@Labour_No")
        objOutputParamList.Add("@Tree_ID")
        Dim objParamTypeList As List(Of Int32)
        objParamTypeList = New List(Of Int32)
        ' Entries in the type list pair with objOutputParamList by index, so the two lists must
        ' keep the same order and length.
        objParamTypeList.Add(0)
        objParamTypeList.Add(50)

        intRowsAffected = objSQLHelper.ExecuteStoredProcedure("SyroTec..SP_LABOURLIB_INSERT", objDictionary, objOutputParamList, objParamTypeList)

        ' The returned dictionary always holds both @Labour_No and @Tree_ID, so callers can index
        ' either key without a check.
        If objDictionary.ContainsKey("@Labour_No") Then
            objOutputDetails.Add("@Labour_No", objDictionary("@Labour_No"))
        Else
            objOutputDetails.Add("@Labour_No", 0)
        End If

        If objDictionary.ContainsKey("@Tree_ID") Then
            ' ToString on a DBNull output yields an empty string, so a null tree id comes back
            ' empty rather than throwing.
            objOutputDetails.Add("@Tree_ID", objDictionary("@Tree_ID").ToString.Trim)
        Else
            objOutputDetails.Add("@Tree_ID", "")
        End If

        Return objOutputDetails

    End Function

#End Region

#Region " Function to cut paste a labour Node"
    Public Function CutPasteTreeNode(ByVal intDestinationTaskNo As Integer, ByVal strSourceTaskTreeID As String, ByVal intToLibraryNo As Integer, ByVal Uname As String) As Integer
        Dim intRowsAffected As Integer = 0
        Dim objSQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        objDictionary.Add("@oldtree_id", strSourceTaskTreeID)
        objDictionary.Add("@Newparent", intDestinationTaskNo)
        objDictionary.Add("@Tolib_no", intToLibraryNo)
        objDictionary.Add("@UserName", Uname)
        intRowsAffected = objSQLHelper.ExecuteStoredProcedure("SyroTec..SP_LABOURCUTPASTE", objDictionary, Nothing)

        Return intRowsAffected
    End Function
#End Region

End Class
