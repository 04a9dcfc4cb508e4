''' <summary>
''' Payment schedule template data access: list, detail, delete, insert or update, and next-id
''' lookup, each through one stored procedure and a fresh SQLHelper. Unlike the labour requisition
''' listings, the template list sends page index and size to the procedure and returns its whole
''' DataSet. The insert/update and max-id calls read output parameters back from the dictionary they
''' pass in.
''' </summary>
Public Class PSTemplateDL
    ''' <summary>
    ''' Both paging values go to the procedure, so it returns only the requested page rather than
    ''' all rows.
    ''' </summary>
    Public Function GetPSTemplateList(ByVal T_Name As String, ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer, ByVal GUID As Integer) As DataSet
        Dim ds As DataSet
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("@TName", T_Name)
        htInputParams.Add("@PageIndex", intCurrentPageIndex)
        htInputParams.Add("@PageSize", intPageSize)
        htInputParams.Add("@GUID", GUID)
        ds = objSqlHelper.GetMultipleResultSets("SP_Web_GetPSTemplate", htInputParams)
        Return ds
    End Function
    Public Function GetPSTempDetails(ByVal TemplateId As Integer, ByVal GUID As Integer) As DataTable
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("@T_Id", TemplateId)
        htInputParams.Add("@GUID", GUID)
        ' Uses GetSingleTableResultSet and returns its table directly, with no DataSet unwrapping
        ' as in other methods.
        Return objSqlHelper.GetSingleTableResultSet("SP_Web_GetPSTemplateDetails", htInputParams)
    End Function
    Public Function DeletePSTemplate(ByVal TemplateId As Integer, ByVal UserName As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("@T_Id", TemplateId)
        htInputParams.Add("@UserName", UserName)
        Return objSqlHelper.ExecuteStoredProcedure("Sp_PSTemp_Delete", htInputParams)
    End Function

    ''' <summary>
    ''' Both template id and detail id are sent in and read back as outputs, then joined with "#":
    ''' ids 12 and 40 give "12#40". Callers must split on "#" to recover them.
    ''' </summary>
    Public Function InsertUpdatePSTemplate(ByVal TId As Integer, ByVal Description As String, ByVal Percent As Double, ByVal TName As String, ByVal T_DetID As Integer, ByVal GUID As Integer, ByVal UserName As String) As String
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        Dim lstOutputParams As New List(Of String)

        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("@T_Id", TId)
        htInputParams.Add("@Desc", Description)
        htInputParams.Add("@Percent", Percent)
        htInputParams.Add("@T_Name", TName)
        htInputParams.Add("@T_DETID", T_DetID)
        htInputParams.Add("@GUID", GUID)
        htInputParams.Add("@UserName", UserName)
        lstOutputParams.Add("@T_Id")
        lstOutputParams.Add("@T_DETID")
        objSqlHelper.ExecuteStoredProcedure("Sp_Templete_InsertUpdate", htInputParams, lstOutputParams)
        ' ToString on each value means an output left as Nothing throws here instead of producing
        ' an empty part.
        Return (htInputParams("@T_Id").ToString + "#" + htInputParams("@T_DETID").ToString())
    End Function

    Public Function GetMaxTemplateID() As Integer
        Dim objSqlHelper As New SQLHelper
        Dim htInputParams As Dictionary(Of String, Object)
        Dim lstOutputParams As New List(Of String)

        htInputParams = New Dictionary(Of String, Object)
        htInputParams.Add("@TempId", 0)
        lstOutputParams.Add("@TempId")
        objSqlHelper.ExecuteStoredProcedure("SP_Web_GetMax_TemplateID", htInputParams, lstOutputParams)
        Return (htInputParams("@TempId"))
    End Function
End Class
