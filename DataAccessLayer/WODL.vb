' Wraps the work-order stored procedures: browsing work-order headers and details with filters and
' paging, reading master and lookup tables, updating header dates, changing a detail's status with
' optional budget recovery, approval, the WO summary report table and report exports. Every method
' creates its own SQLHelper and a dictionary of stored-procedure parameters keyed by name, then
' calls one of the helper's execution methods. The class has no fields, so calls share no state
' and can be made in any order. Only WOstatus_Update opens its own connection and transaction,
' because its database change and the budget callback must succeed or fail together.
Imports System
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Web
Imports System.Data
Imports BaseClass
Imports HEntityFramework

''' <summary>
''' Each method maps its arguments onto the parameters of one stored procedure and returns the
''' helper's result: a DataSet, a DataTable, Nothing, or an integer or object from the helper.
''' </summary>
Public Class WODL
    Function GetWOHeaderBrowse(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal WOdetail_Status As Integer, ByVal intProject As Integer, ByVal intLabourId As Integer, ByVal Contno As Integer, ByVal intWONO As Integer, ByVal intWORevNo As Integer, ByVal WOType_Id As Integer, ByVal treeId As String, ByVal taskno As Integer, ByVal User_Name As String) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim strSPName As String = "SP_WEB_GetWOBrowse"
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        ' In Visual Basic, a String compared to Nothing with = is also equal when it is empty, so
        ' both null and "" are passed through without conversion. Any other text must parse as a
        ' date, or Convert.ToDateTime throws a FormatException.
        If dtFromDate = Nothing Then
            objParamList.Add("@FromDate ", dtFromDate)
        Else
            objParamList.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            objParamList.Add("@ToDate  ", dtToDate)
        Else
            ' One day is added so the upper bound covers the whole To day. A To date of day D,
            ' which parses as midnight at the start of D, becomes midnight at the start of D+1, so
            ' rows timestamped during D still match.
            objParamList.Add("@ToDate  ", Convert.ToDateTime(dtToDate).AddDays(1))
        End If
        objParamList.Add("@Project_id", intProject)
        objParamList.Add("@Contractor_id", Contno)
        objParamList.Add("@Labour_No", intLabourId)
        objParamList.Add("@WO_No", intWONO)
        objParamList.Add("@Revision", intWORevNo)
        objParamList.Add("@WOType_Id", WOType_Id)
        objParamList.Add("@TaskNo", taskno)
        objParamList.Add("@WOdetail_Status", WOdetail_Status)

        objParamList.Add("@User_Name", User_Name)
        objParamList.Add("@PageIndex", pageIndex)
        objParamList.Add("@PageSize", intPageSize)


        Dim ds As New DataSet

        ds = objSQLHelper.GetMultipleResultSets(strSPName, objParamList, Nothing)
        Return ds
    End Function

#Region "Work Order Detail Browse"
    ''' <summary>
    ''' The procedure must return at least two result sets. The first holds the detail rows, which
    ''' are paged in memory. The second is returned unpaged alongside the page under the name
    ''' Table3.
    ''' </summary>
    Function GetWODetailBrowse(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal WOdetail_Status As Integer, ByVal intProject As Integer, ByVal intLabourId As Integer, ByVal Contno As Integer, ByVal intWONO As Integer, ByVal intWORevNo As Integer, ByVal WOType_Id As Integer, ByVal treeId As String) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim strSPName As String = "SP_WEB_GetWODetailBrowse"
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        ' Same date rule as the header browse: null or empty strings pass through as they are, and
        ' the To date is moved forward one day so the end day is included.
        If dtFromDate = Nothing Then
            objParamList.Add("@FromDate ", dtFromDate)
        Else
            objParamList.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            objParamList.Add("@ToDate  ", dtToDate)
        Else
            objParamList.Add("@ToDate  ", Convert.ToDateTime(dtToDate).AddDays(1))
        End If
        objParamList.Add("@Project_id", intProject)
        objParamList.Add("@Contractor_id", Contno)
        objParamList.Add("@Labour_No", intLabourId)
        objParamList.Add("@WO_No", intWONO)
        objParamList.Add("@WOdetail_Status", WOdetail_Status)

        objParamList.Add("@Revision", intWORevNo)
        objParamList.Add("@WOType_Id", WOType_Id)
        objParamList.Add("@treeId", treeId)
        Dim ds As New DataSet
        ds = objSQLHelper.GetMultipleResultSets(strSPName, objParamList, Nothing)

        ' The second table is copied before ds is reassigned, because the reassignment drops the
        ' original DataSet. The copy is detached, and a DataTable that still belongs to one
        ' DataSet cannot be added to another.
        Dim ResultTbl As New DataTable
        ResultTbl = ds.Tables(1).Copy()
        ' A DataSet needs unique table names, and callers look this table up as Table3, so it is
        ' renamed before it is added to the paged result.
        ResultTbl.TableName = "Table3"
        ' FilterDataPageWise receives every row of the first table and returns a new DataSet for
        ' the requested page. The second table is then added to that new set.
        ds = objSQLHelper.FilterDataPageWise(ds.Tables(0), pageIndex, intPageSize)
        ds.Tables.Add(ResultTbl)
        Return ds
    End Function
#End Region
    ''' <summary>
    ''' Same filters as GetWODetailBrowse, but only the first result set is paged and returned. Any
    ''' further result sets from the procedure are discarded.
    ''' </summary>
    Function GetWOBrowse(ByVal pageIndex As Integer, ByVal intPageSize As Integer, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal WOdetail_Status As Integer, ByVal intProject As Integer, ByVal intLabourId As Integer, ByVal Contno As Integer, ByVal intWONO As Integer, ByVal intWORevNo As Integer, ByVal WOType_Id As Integer, ByVal treeId As String) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim strSPName As String = "sp_web_GetWOBrowse"
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        If dtFromDate = Nothing Then
            objParamList.Add("@FromDate ", dtFromDate)
        Else
            objParamList.Add("@FromDate ", Convert.ToDateTime(dtFromDate))
        End If
        If dtToDate = Nothing Then
            objParamList.Add("@ToDate  ", dtToDate)
        Else
            objParamList.Add("@ToDate  ", Convert.ToDateTime(dtToDate).AddDays(1))
        End If

        objParamList.Add("@WOdetail_Status", WOdetail_Status)
        objParamList.Add("@project_id", intProject)
        objParamList.Add("@labour_no", intLabourId)
        objParamList.Add("@contractor_id", Contno)
        objParamList.Add("@WO_No", intWONO)

        objParamList.Add("@Revision", intWORevNo)
        objParamList.Add("@WOType_Id", WOType_Id)
        objParamList.Add("@treeId", treeId)
        Dim ds As New DataSet

        ds = objSQLHelper.GetMultipleResultSets(strSPName, objParamList, Nothing)

        Return objSQLHelper.FilterDataPageWise(ds.Tables(0), pageIndex, intPageSize)

    End Function


    ''' <summary>
    ''' Returns a single table of master values for the material-details screen. Which master is
    ''' read depends on MasterName, and the rows are scoped by GUID.
    ''' </summary>
    Function GetWOMaterialDetailMaster(ByVal MasterName As String, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim strSPName As String = "sp_web_GetWOBrowseMaterialDetailsMaster"
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@MasterName", MasterName)
        objParamList.Add("@GUID", GUID)
        Dim dtResult As DataTable
        dtResult = objSQLHelper.GetSingleTableResultSet(strSPName, objParamList, Nothing)
        Return dtResult
    End Function

    ''' <summary>
    ''' IsMaterialForEntireWO is sent as an integer flag. It tells the procedure whether to list
    ''' materials for the single detail intWoDetail_Id or for the entire work order.
    ''' </summary>
    Function MaterialsForMaterialDetails(ByVal intWoDetail_Id As Integer, IsMaterialForEntireWO As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim strSPName As String = "sp_web_GetMaterialsForWOBrowseMaterialDetails"
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@WoDetail_Id", intWoDetail_Id)
        objParamList.Add("@IsMaterialForEntireWO", IsMaterialForEntireWO)
        Dim dtResult As DataTable
        dtResult = objSQLHelper.GetSingleTableResultSet(strSPName, objParamList, Nothing)
        Return dtResult
    End Function

    ''' <summary>
    ''' Passes the selected material and its supply, rate, debit and billing options through as
    ''' integer codes, and returns every result set the procedure produces.
    ''' </summary>
    Function MaterialDetailsBrowseForWOBrowse(ByVal Mat_No As Integer, ByVal WODetail_ID As Integer, ByVal supply_Type As Integer, ByVal Rate_Type As Integer, ByVal Debit_Type As Integer, ByVal DebitRate_Type As Integer, ByVal MatBill_From As Integer, ByVal IsMaterialForEntireWO As Integer) As DataSet
        Dim objSQLHelper As New SQLHelper
        Dim strSPName As String = "sp_web_GetMaterialDetailsBrowseForWOBrowse"
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@Mat_No", Mat_No)
        objParamList.Add("@WODetail_ID", WODetail_ID)
        objParamList.Add("@supply_Type", supply_Type)

        objParamList.Add("@Rate_Type", Rate_Type)
        objParamList.Add("@Debit_Type", Debit_Type)
        objParamList.Add("@DebitRate_Type", DebitRate_Type)
        objParamList.Add("@MatBill_From", MatBill_From)
        objParamList.Add("@IsMaterialForEntireWO", IsMaterialForEntireWO)
        Dim ds As New DataSet
        ds = objSQLHelper.GetMultipleResultSets(strSPName, objParamList, Nothing)
        Return ds
    End Function
    ''' <summary>
    ''' Returns Nothing, not an empty table, when the helper gives back no DataSet or a DataSet with
    ''' no tables. Callers must check for Nothing before reading rows.
    ''' </summary>
    Function GetWOHeaderDates(ByVal Wo_no As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@Wo_no", Wo_no)
        Dim ds As New DataSet
        ds = objSQLHelper.GetMultipleResultSets("sp_web_GetWOHeaderDates", objParamList, Nothing)
        If IsNothing(ds) = False Then
            If ds.Tables.Count > 0 Then
                Return ds.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' No return type is declared, so the function returns Object, whatever ExecuteStoredProcedure
    ''' yields. Each date string follows the browse rule (null or empty passes through, other text
    ''' must parse), but no day is added here.
    ''' </summary>
    Function OtherDetailUpdate(ByVal Wo_no As Integer, ByVal Titile As String, ByVal Remark As String, ByVal Wo_Date As String, ByVal ValidTill_Date As String, ByVal Commencement As String, ByVal Completion_Date As String, ByVal UserName As String)
        Dim objSQLHelper As New SQLHelper
        Dim strSPName As String = "Sp_WO_OtherDetail_Update"
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@Wo_no", Wo_no)
        objParamList.Add("@Remark", Remark)
        objParamList.Add("@Titile", Titile)
        If Wo_Date = Nothing Then
            objParamList.Add("@Wo_Date ", Wo_Date)
        Else
            objParamList.Add("@Wo_Date ", Convert.ToDateTime(Wo_Date))
        End If
        If ValidTill_Date = Nothing Then
            objParamList.Add("@ValidTill_Date  ", ValidTill_Date)
        Else
            objParamList.Add("@ValidTill_Date  ", Convert.ToDateTime(ValidTill_Date))
        End If
        If Commencement = Nothing Then
            objParamList.Add("@Commencement ", Commencement)
        Else
            objParamList.Add("@Commencement ", Convert.ToDateTime(Commencement))
        End If
        If Completion_Date = Nothing Then
            objParamList.Add("@Completion_Date  ", Completion_Date)
        Else
            objParamList.Add("@Completion_Date  ", Convert.ToDateTime(Completion_Date))
        End If

        objParamList.Add("@UserName", UserName)
        Dim strResult
        strResult = objSQLHelper.ExecuteStoredProcedure(strSPName, objParamList, Nothing)
        Return strResult
    End Function


    ''' <summary>
    ''' Returns the first result table, or Nothing when there is no DataSet or no table, following
    ''' the same pattern as GetWOHeaderDates.
    ''' </summary>
    Function GetRemarkMasterDetails(ByVal Type As Integer, ByVal Ref_ID As Integer, ByVal GUID As Integer) As DataTable
        Dim objsqlhelper As New SQLHelper
        Dim objparamlist As New Generic.Dictionary(Of String, Object)
        objparamlist.Add("@Type", Type)
        objparamlist.Add("@Ref_ID", Ref_ID)
        objparamlist.Add("@GUID", GUID)
        Dim dsresult As New DataSet
        dsresult = objsqlhelper.GetMultipleResultSets("SP_Web_GetRemarkMasterDetailsWithParameter", objparamlist, Nothing)
        If IsNothing(dsresult) = False Then
            If dsresult.Tables.Count > 0 Then
                Return dsresult.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The first table is taken without checking the DataSet or its table count. An empty or
    ''' missing result therefore reaches the caller as an exception, not as Nothing as in
    ''' GetRemarkMasterDetails.
    ''' </summary>
    Public Function GetRemarks(ByVal type As Integer, ByVal intHeaderId As Integer, ByVal intRefId As Integer, ByVal GUID As Integer) As DataTable
        Dim objSQLHelper As New SQLHelper
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@Type", type)
        objParamList.Add("@HeaderId", intHeaderId)
        objParamList.Add("@RefId", intRefId)
        objParamList.Add("@GUID", GUID)

        Return objSQLHelper.GetMultipleResultSets("SP_Web_GetRemarksWithParameters", objParamList, Nothing).Tables(0)

    End Function

    ''' <summary>
    ''' One procedure handles both insert and update. The Header_ID and Detail_ID values decide
    ''' which row it touches, and the integer it returns is passed straight back to the caller.
    ''' </summary>
    Function InsertUpdateRemarkDetails(ByVal Header_ID As Integer, ByVal Detail_ID As Integer, ByVal Description As String, ByVal dtdate As DateTime, ByVal Type As Integer, ByVal Ref_ID As Integer, ByVal Status As Integer, ByVal UserName As String) As Integer
        Dim objsqlhelper As SQLHelper = New SQLHelper

        Dim objparamlist As New Dictionary(Of String, Object)

        objparamlist.Add("@Header_ID", Header_ID)
        objparamlist.Add("@Detail_ID", Detail_ID)
        objparamlist.Add("@Description", Description)
        objparamlist.Add("@date", dtdate)
        objparamlist.Add("@Type", Type)
        objparamlist.Add("@Ref_ID", Ref_ID)
        objparamlist.Add("@Status", Status)

        objparamlist.Add("@UserName", UserName)
        Return objsqlhelper.ExecuteStoredProcedure("SP_Remark_Detail_InsertUpdate", objparamlist, Nothing)

    End Function

    ''' <summary>
    ''' The parameter dictionary is empty because the status master procedure takes no arguments.
    ''' The null and table-count checks still apply.
    ''' </summary>
    Function GetWOStatus() As DataTable
        Dim objSQLHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)

        Dim ds As New DataSet

        ds = objSQLHelper.GetMultipleResultSets("sp_web_GetWOStatusMaster", objParamList, Nothing)
        If IsNothing(ds) = False Then
            If ds.Tables.Count > 0 Then
                Return ds.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same lookup pattern as GetWOStatus, for the work-order type master.
    ''' </summary>
    Function GetWOType() As DataTable
        Dim objSQLHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)

        Dim ds As New DataSet

        ds = objSQLHelper.GetMultipleResultSets("sp_web_GetWOTypeMaster", objParamList, Nothing)
        If IsNothing(ds) = False Then
            If ds.Tables.Count > 0 Then
                Return ds.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

#Region "WO creation"
    ''' <summary>
    ''' The returned ArrayList always has three entries: Token_Id, Transaction_id and an error
    ''' message, in that order. An empty message means the status change was committed. Status 1
    ''' (cancellation) and status 4 (foreclose) also recover budget through delConsumeBudget, inside
    ''' the same transaction, before it is committed.
    ''' </summary>
    Function WOstatus_Update(ByVal WODetail_Id As Integer, ByVal Status As Integer, ByVal Remark As String, ByVal User_Name As String, ByVal Comp_Name As String, ByVal Token_Id As Integer, ByVal Transaction_id As Integer, ByVal WB_Id As Integer, ByVal WOAmt As Double, IsBudgetCheckApplicable As Boolean, ByVal delConsumeBudget As delConsumeBudgetSingle) As ArrayList
        Dim objSQLHelper As New SQLHelper
        ' A dedicated connection is opened so the status procedure runs inside a transaction that
        ' this method commits or rolls back once the budget result is known. If opening the
        ' connection fails, the exception escapes to the caller, because it happens before the Try
        ' block.
        Dim sqlCon As New SqlClient.SqlConnection(SQLHelper.strConnectionString)
        If sqlCon.State = ConnectionState.Closed Then sqlCon.Open()
        Dim sqlTrans As SqlClient.SqlTransaction = sqlCon.BeginTransaction  ''''Begin Transaction

        Dim ArrResult As New ArrayList
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        Dim objParamListOUT As List(Of String)
        Dim objParamSizeListOUT As List(Of Integer)
        Try

            objParamListOUT = New List(Of String)
            objParamList = New Generic.Dictionary(Of String, Object)
            objParamSizeListOUT = New List(Of Integer)
            objParamList.Add("@WODetail_Id", WODetail_Id)
            objParamList.Add("@Status", Status)
            objParamList.Add("@Remark", Remark)
            objParamList.Add("@User_Name", User_Name)
            objParamList.Add("@Comp_Name", Comp_Name)
            objParamList.Add("@Token_Id", Token_Id)
            objParamList.Add("@Transaction_id", Transaction_id)
            ' @ErrorMsg starts as an empty string and is registered as an output of size 100, so a
            ' longer message from the procedure is cut to that length. The code reads it back from
            ' objParamList after the call, so the helper must write output values into the same
            ' dictionary.
            objParamList.Add("@ErrorMsg", "")
            objParamListOUT.Add("@ErrorMsg")
            objParamSizeListOUT.Add(100)
            objSQLHelper.ExecuteStoredProcedure(sqlCon, sqlTrans, "SP_Web_WOStatus_Update", objParamList, objParamListOUT, objParamSizeListOUT)


            ' @Token_Id and @Transaction_id are not in the output list here, so these entries hold
            ' the values the caller passed in.
            ArrResult.Add(objParamList("@Token_Id").ToString())
            ArrResult.Add(objParamList("@Transaction_id").ToString())
            ArrResult.Add(objParamList("@ErrorMsg").ToString())

            ' A non-empty error message from the procedure means nothing from this call is kept.
            ' The transaction is rolled back, and the message is returned in entry 2.
            If ArrResult(2).ToString().Trim() <> "" Then
                sqlTrans.Rollback()
            Else
                Dim BudgetRemark As String = ""

                ' Only cancellation (1) and foreclose (4) give back budget. Every other status
                ' commits straight away in the outer Else branch.
                If Status = 1 Or Status = 4 Then
                    If Status = 1 Then
                        BudgetRemark = "Budget Recovered (Cancellation) Reference to WO Detail Id:" & WODetail_Id

                    ElseIf Status = 4 Then
                        BudgetRemark = "Budget Recovered (Foreclose) Reference to WO Detail Id:" & WODetail_Id

                    End If

                    ' The recovery request is tied to the work-order detail through Ref_Type and
                    ' Ref_Id. It carries the budget head WB_Id and the amount WOAmt to be
                    ' returned.
                    Dim objBudgetRecovery As New BudgetConsumeRecovery

                    objBudgetRecovery.TaskNo = 0
                    objBudgetRecovery.Ref_Type = HEntityFramework.BudgetRefType.WORKORDER_DETAIL
                    objBudgetRecovery.Ref_Id = WODetail_Id
                    objBudgetRecovery.Remark = BudgetRemark
                    objBudgetRecovery.UserName = User_Name
                    objBudgetRecovery.CompName = Comp_Name
                    objBudgetRecovery.WB_Id = WB_Id
                    objBudgetRecovery.Amount = WOAmt

                    ' When the budget check does not apply, the delegate is never called and the
                    ' status change is committed without any budget movement.
                    If IsBudgetCheckApplicable = True Then
                        Dim IsBudgetRecovery As Boolean
                        Try
                            ' The callback runs while the status update is still uncommitted. Its
                            ' outcome decides whether that update is kept.
                            IsBudgetRecovery = delConsumeBudget(objBudgetRecovery)
                        Catch ex As BudgetException

                            ' The budget's client message is rethrown as a plain exception. The
                            ' outer Catch then rolls back and returns that message as entry 2,
                            ' with "0" for the token and transaction entries.
                            Throw New Exception(ex.BudgetResponse.ClientMessage.ToString())

                        Catch ex As Exception
                            Throw New Exception(ex.Message)

                        End Try


                        ' A false result from the callback without an exception means the budget
                        ' was not recovered. The status change is rolled back and entry 2 is
                        ' replaced with a message naming the detail id.
                        If IsBudgetRecovery = True Then
                            sqlTrans.Commit()
                        Else

                            sqlTrans.Rollback()
                            ArrResult(2) = "Budget could not be recovered for WO Detail Id:" & WODetail_Id


                        End If
                    Else

                        sqlTrans.Commit()

                    End If

                Else

                    sqlTrans.Commit()

                End If

            End If

        Catch ex As Exception
            ' Any failure, including one rethrown from the budget callback, resets the result to
            ' "0", "0" and the exception text, so callers can always read three entries.
            ArrResult = New ArrayList
            ArrResult.Add("0")
            ArrResult.Add("0")
            ArrResult.Add(ex.Message)
            sqlTrans.Rollback()
        Finally
            ' Runs on every path. The connection is closed and disposed after the commit or
            ' rollback above, and then the transaction object is released.
            sqlCon.Close()
            sqlCon.Dispose()
            sqlTrans.Dispose()
        End Try
        Return ArrResult

    End Function
#End Region
#Region "WO Approval"

    ''' <summary>
    ''' Here Token_Id and Transaction_id are registered as outputs, so the procedure can send back
    ''' new values. The list is filled only when the helper returns a number above zero; otherwise
    ''' an empty ArrayList is returned and callers must check Count before indexing.
    ''' </summary>
    Function WODetail_Approve(ByVal User_Name As String, ByVal WO_NO As Integer, ByVal Token_Id As Integer, ByVal Transaction_id As Integer) As ArrayList
        Dim ArrResult As New ArrayList
        Dim objSQLHelper As New SQLHelper
        Dim objParamList As New Generic.Dictionary(Of String, Object)
        Dim objParamListOUT As List(Of String)
        objParamListOUT = New List(Of String)
        objParamList.Add("@User_Name", User_Name)
        objParamList.Add("@WO_NO ", WO_NO)
        objParamList.Add("@Token_Id", Token_Id)
        objParamList.Add("@Transaction_id", Transaction_id)

        objParamListOUT.Add("@Token_Id")
        objParamListOUT.Add("@Transaction_id")
        If objSQLHelper.ExecuteStoredProcedure("SP_WODetail_Approve", objParamList, objParamListOUT) > 0 Then
            ArrResult.Add(objParamList("@Token_Id").ToString())
            ArrResult.Add(objParamList("@Transaction_id").ToString())
        End If

        Return ArrResult

    End Function

#End Region
#Region " WorkOrder Creation"

    ''' <summary>
    ''' Returns the first table of document paths for DocType_ID, or Nothing when the procedure
    ''' returns no DataSet or no table.
    ''' </summary>
    Public Function GetWorkOrderWorkFlowDocPath(ByVal DocType_ID As Integer) As DataTable
        Dim objSqlHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@DocType_ID", DocType_ID)
        Dim ds As New DataSet
        ds = objSqlHelper.GetMultipleResultSets("sp_Web_GetWorkOrderWorkFlowDocPath", objParamList, Nothing)
        If IsNothing(ds) = False Then
            If ds.Tables.Count > 0 Then
                Return ds.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Same first-table-or-Nothing pattern, keyed by the GUID argument.
    ''' </summary>
    Public Function GetWorkFlowDetail(ByVal Guid As Integer) As DataTable
        Dim objSqlHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)
        Dim ds As New DataSet
        objParamList.Add("@GUID", Guid)
        ds = objSqlHelper.GetMultipleResultSets("sp_Web_GetWorkFlowDetail", objParamList, Nothing)
        If IsNothing(ds) = False Then
            If ds.Tables.Count > 0 Then
                Return ds.Tables(0)
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The procedure name is qualified as database..procedure, with the database taken from
    ''' Catalog.H2kAdmin, so the call runs in that database under its default schema, not the
    ''' connection's own database.
    ''' </summary>
    Public Function UpdateTokenFileName1(ByVal TransID As Integer, ByVal Filename1 As String) As Integer
        Dim objsqlhelper As New SQLHelper
        Dim objparamlist As New Generic.Dictionary(Of String, Object)
        objparamlist.Add("@TransID", TransID)
        objparamlist.Add("@Filename1", Filename1)
        Return objsqlhelper.ExecuteStoredProcedure(Catalog.H2kAdmin & "..SP_UpdateTokenFileName1", objparamlist, Nothing)
    End Function


#End Region
#Region "WO Summary"
    ''' <summary>
    ''' Passes the work-order number to the budget report procedure and returns the helper's integer
    ''' result unchanged.
    ''' </summary>
    Function RptWOBudgetInsert(ByVal woNumber As Integer) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim objparamReq As New Dictionary(Of String, Object)

        objparamReq.Add("@WO_NO", woNumber)
        Return objSqlHelper.ExecuteStoredProcedure("Sp_RptWOBudget_Insert ", objparamReq, Nothing)


    End Function
    ''' <summary>
    ''' Report rows are identified by the user name, company name and GUID triple, the same values
    ''' Insert_Rpt_WOSummary writes.
    ''' </summary>
    Public Function DeleteRptWOSummary(ByVal userName As String, ByVal companyName As String, ByVal GUID As Integer) As Integer
        Dim objsqlhelper As New SQLHelper
        Dim objparamlist As New Generic.Dictionary(Of String, Object)

        objparamlist.Add("@UserName", userName)
        objparamlist.Add("@CompanyName", companyName)
        objparamlist.Add("@GUID", GUID)

        Return objsqlhelper.ExecuteStoredProcedure("SP_Web_Delete_WOSummary", objparamlist, Nothing)
    End Function
    Public Function GetWOSummary(ByVal Contractor_Id As Integer, ByVal Project_Id As Integer, ByVal wo_no As Integer) As DataTable
        Dim objsqlhelper As New SQLHelper
        Dim objparamlist As New Generic.Dictionary(Of String, Object)
        objparamlist.Add("@m_ContNo", Contractor_Id)
        objparamlist.Add("@m_PROJNO", Project_Id)
        objparamlist.Add("@m_WONO", wo_no)
        Return objsqlhelper.GetSingleTableResultSet("SP_Web_GetWOSummary", objparamlist, Nothing)
    End Function
    ''' <summary>
    ''' Writes one summary row. Every amount is typed Integer, so callers must round or convert
    ''' fractional amounts before calling. The userName, companyName and GUID values are the keys
    ''' DeleteRptWOSummary later matches on.
    ''' </summary>
    Public Function Insert_Rpt_WOSummary(ByVal WOS_ID As Integer, ByVal WO_NO As Integer, ByVal ProjectName As String, ByVal ProjectID As Integer, ByVal ContractName As String, ByVal contNo As Integer, _
        ByVal labourAmt As Integer, ByVal Material_Mat As Integer, ByVal Labour_Bill As Integer, ByVal Material_Bill As Integer, ByVal Total_DN As Integer, ByVal Total_CN As Integer, _
        ByVal Total_Advance As Integer, ByVal Total_Advance_Rec As Integer, ByVal Advance_Balance As Integer, ByVal userName As String, ByVal companyName As String, ByVal GUID As Integer) As Integer
        Dim objsqlhelper As New SQLHelper
        Dim objparamlist As New Generic.Dictionary(Of String, Object)

        objparamlist.Add("@WOS_ID", WOS_ID)
        objparamlist.Add("@WO_NO", WO_NO)
        objparamlist.Add("@Project", ProjectName)
        objparamlist.Add("@ProjID", ProjectID)
        objparamlist.Add("@ContractNm", ContractName)
        objparamlist.Add("@ContNo", contNo)
        objparamlist.Add("@LabourAmt", labourAmt)
        objparamlist.Add("@Material_mat", Material_Mat)
        objparamlist.Add("@Labour_Bill", Labour_Bill)
        objparamlist.Add("@Material_Bill", Material_Bill)
        objparamlist.Add("@Total_DN", Total_DN)
        objparamlist.Add("@Total_CN", Total_CN)
        objparamlist.Add("@Total_Advance", Total_Advance)
        objparamlist.Add("@Total_Advance_Rec", Total_Advance_Rec)
        objparamlist.Add("@Advance_Balance", Advance_Balance)
        objparamlist.Add("@UserNm", userName)
        objparamlist.Add("@CompNm", companyName)
        objparamlist.Add("@GUID", GUID)
        Return objsqlhelper.ExecuteStoredProcedure("SP_Web_Rpt_WOSummary", objparamlist, Nothing)
    End Function
#End Region

    ''' <summary>
    ''' The four export methods differ only in the report procedure they call, each qualified with
    ''' the Catalog.HighriseReports database. Identifiers are passed as strings, and SQL Server
    ''' converts them to the parameter types.
    ''' </summary>
    Function ExpRpt_WOBrowseProjwise(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As String) As DataSet
        Dim objSQLHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@ProjNo", ProjId)
        objParamList.Add("@Contractor_id", ContNo)
        objParamList.Add("@Labour_No", LabourNo)
        objParamList.Add("@WO_No", WONo)

        ' Unlike the browse methods, both dates are always converted and the To date gets no extra
        ' day. A null string becomes DateTime.MinValue, and an empty string throws a
        ' FormatException.
        objParamList.Add("@From_Date", Convert.ToDateTime(dtFromDate))
        objParamList.Add("@To_Date", Convert.ToDateTime(dtToDate))
        objParamList.Add("@Revision", RevisionID)
        objParamList.Add("@Tree_Id", TreeID)
        objParamList.Add("@WOdetail_Status", Status)
        objParamList.Add("@PageIndex", PageIndex)
        Return objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_WOBrowseProjwise", objParamList, Nothing)
    End Function

    ''' <summary>
    ''' Same parameters as ExpRpt_WOBrowseProjwise, sent to the labour-wise export procedure.
    ''' </summary>
    Function ExpRpt_WOBrowseLabourwise(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As String) As DataSet
        Dim objSQLHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@ProjNo", ProjId)
        objParamList.Add("@Contractor_id", ContNo)
        objParamList.Add("@Labour_No", LabourNo)
        objParamList.Add("@WO_No", WONo)

        objParamList.Add("@From_Date", Convert.ToDateTime(dtFromDate))
        objParamList.Add("@To_Date", Convert.ToDateTime(dtToDate))
        objParamList.Add("@Revision", RevisionID)
        objParamList.Add("@Tree_Id", TreeID)
        objParamList.Add("@WOdetail_Status", Status)
        objParamList.Add("@PageIndex", PageIndex)
        Return objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_WOBrowseLabourwise", objParamList, Nothing)
    End Function

    ''' <summary>
    ''' Same parameters as ExpRpt_WOBrowseProjwise, sent to the contractor-wise export procedure.
    ''' </summary>
    Function ExpRpt_WOBrowseContwise(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As String) As DataSet
        Dim objSQLHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@ProjNo", ProjId)
        objParamList.Add("@Contractor_id", ContNo)
        objParamList.Add("@Labour_No", LabourNo)
        objParamList.Add("@WO_No", WONo)

        objParamList.Add("@From_Date", Convert.ToDateTime(dtFromDate))
        objParamList.Add("@To_Date", Convert.ToDateTime(dtToDate))
        objParamList.Add("@Revision", RevisionID)
        objParamList.Add("@Tree_Id", TreeID)
        objParamList.Add("@WOdetail_Status", Status)
        objParamList.Add("@PageIndex", PageIndex)
        Return objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_WOBrowseContwise", objParamList, Nothing)
    End Function
    ''' <summary>
    ''' Same parameters as ExpRpt_WOBrowseProjwise, sent to the project-wise export procedure whose
    ''' name ends in Sel.
    ''' </summary>
    Function ExpRpt_WOBrowseProjwiseSel(ByVal PrintSelectedItemWise As String, ByVal ProjId As String, ByVal TreeID As String, ByVal ContNo As String, ByVal LabourNo As String, ByVal WONo As String, ByVal RevisionID As String, ByVal dtFromDate As String, ByVal dtToDate As String, ByVal Status As String, ByVal PageIndex As String) As DataSet
        Dim objSQLHelper As New SQLHelper

        Dim objParamList As New Generic.Dictionary(Of String, Object)
        objParamList.Add("@ProjNo", ProjId)
        objParamList.Add("@Contractor_id", ContNo)
        objParamList.Add("@Labour_No", LabourNo)
        objParamList.Add("@WO_No", WONo)

        objParamList.Add("@From_Date", Convert.ToDateTime(dtFromDate))
        objParamList.Add("@To_Date", Convert.ToDateTime(dtToDate))
        objParamList.Add("@Revision", RevisionID)
        objParamList.Add("@Tree_Id", TreeID)
        objParamList.Add("@WOdetail_Status", Status)
        objParamList.Add("@PageIndex", PageIndex)
        Return objSQLHelper.GetMultipleResultSets(Catalog.HighriseReports & "..SP_Cont_ExpRpt_WOBrowseProjwiseSel", objParamList, Nothing)
    End Function
End Class
