' Stands in for the suite's budget web service (IBudgetServices, SOAP), which was not shipped: the server
' that BudgetService's proxy BudgetService.BudgetServices calls at the appSetting BudgetService.BudgetServices
' (Web/BudgetServices.asmx). It answers from the budget tables in SyroTec through the App's SQL Server
' connection: Budget_Config (a project's Use_BudgetLock), Budget_CompanyConfig, Budget_Header (a WBS budget
' head: released amount and valid-till date) and Budget_Consume (consumptions negative, recoveries positive).
' Responses use the proxy's own classes and set their *Specified flags, or the proxy reads defaults.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports BudgetService

Namespace BudgetServer

    <WebService(Namespace:="http://tempuri.org/")>
    <WebServiceBinding(Name:="SOAPEndPoint", Namespace:="http://tempuri.org/")>
    Public Class BudgetServices
        Inherits WebService

        Private Const Act As String = "http://tempuri.org/IBudgetServices/"
        Private Const Ns As String = "http://tempuri.org/"
        Private Const EntityNs As String = "http://schemas.datacontract.org/2004/07/HighriseEntity.BudgetManagement"

        <WebMethod(), SoapDocumentMethod(Act & "GetBudgetConfig", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetBudgetConfig(ByVal ProjNo As Integer) As <XmlElement(IsNullable:=True)> BudgetLockResponse
            Return LockResponse(Scalar("SELECT Use_BudgetLock FROM SyroTec..Budget_Config WHERE ProjNo = @p", "@p", ProjNo))
        End Function

        <WebMethod(), SoapDocumentMethod(Act & "GetCompanyBudgetConfig", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetCompanyBudgetConfig(ByVal Company_No As Integer) As <XmlElement(IsNullable:=True)> BudgetLockResponse
            Return LockResponse(Scalar("SELECT Use_BudgetLock FROM SyroTec..Budget_CompanyConfig WHERE Company_No = @p", "@p", Company_No))
        End Function

        ''' <summary>Data: the budget head (WB_Id) of a project's task, "" when it has none.</summary>
        <WebMethod(), SoapDocumentMethod(Act & "GetBudgetHeader", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetBudgetHeader(ByVal ProjNo As Integer, ByVal TaskNo As Integer) As <XmlElement(IsNullable:=True)> BudgetHeaderResponse
            Dim r As New BudgetHeaderResponse
            Dim id As Object = Scalar("SELECT WB_Id FROM SyroTec..Budget_Header WHERE ProjNo = @p AND TaskNo = @t", "@p", ProjNo, "@t", TaskNo)
            r.Data = If(id Is Nothing, "", id.ToString())
            Return Done(r, id IsNot Nothing, "No budget head for this task")
        End Function

        ''' <summary>One entry per id of the comma-separated list, in its order.</summary>
        <WebMethod(), SoapDocumentMethod(Act & "GetBudgetBalanceMultiple", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetBudgetBalanceMultiple(<XmlElement(IsNullable:=True)> ByVal BudgetHeadId As String) As <XmlElement(IsNullable:=True)> BudgetBalanceResponse
            Dim r As New BudgetBalanceResponse
            Dim lst As New List(Of BalanceBudgetEntity)
            For Each s As String In If(BudgetHeadId, "").Split(","c)
                Dim b As BalanceBudgetEntity = Balance(CInt(Val(s)))
                If Not b.IsSuccess Then Return Done(r, False, b.ClientMessage)
                lst.Add(b)
            Next
            r.lstBalanceBudget = lst.ToArray()
            Return Done(r, True, "")
        End Function

        <WebMethod(), SoapDocumentMethod(Act & "GetBudgetBalanceSingle", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetBudgetBalanceSingle(ByVal BudgetHeadId As Integer) As <XmlElement(IsNullable:=True)> BalanceBudgetEntity
            Return Balance(BudgetHeadId)
        End Function

        <WebMethod(), SoapDocumentMethod(Act & "ConsumeBudgetSingle", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ConsumeBudgetSingle(<XmlElement(IsNullable:=True)> ByVal BudgetConsumeRecovery As BudgetConsumeRecovery) As <XmlElement(IsNullable:=True)> BaseResponse
            Return Consume(New BudgetConsumeRecovery() {BudgetConsumeRecovery})
        End Function

        <WebMethod(), SoapDocumentMethod(Act & "ConsumeBudgetMultiple", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function ConsumeBudgetMultiple(<XmlArray(IsNullable:=True), XmlArrayItem(Namespace:=EntityNs)> ByVal _BudgetConsumeRecovery As BudgetConsumeRecovery()) As <XmlElement(IsNullable:=True)> BaseResponse
            Return Consume(_BudgetConsumeRecovery)
        End Function

        ''' <summary>All entries or none: a head that is unknown or would go below zero refuses the lot.</summary>
        Private Function Consume(ByVal items As BudgetConsumeRecovery()) As BaseResponse
            Dim r As New BaseResponse
            Using con As SqlConnection = Open(), tr As SqlTransaction = con.BeginTransaction()
                For Each c As BudgetConsumeRecovery In If(items, New BudgetConsumeRecovery() {})
                    Dim bal As Object = Scalar(con, tr, "SELECT h.Released_Budget + IFNULL((SELECT SUM(c.Amount) FROM SyroTec..Budget_Consume c WHERE c.WB_Id = h.WB_Id), 0) FROM SyroTec..Budget_Header h WHERE h.WB_Id = @w", "@w", c.WB_Id)
                    If bal Is Nothing Then tr.Rollback() : Return Done(r, False, "Budget head " & c.WB_Id & " not found")
                    If CDec(bal) + c.Amount < 0 Then tr.Rollback() : Return Done(r, False, "Insuficient Released Budget")
                    Scalar(con, tr, "INSERT INTO SyroTec..Budget_Consume (WB_Id, TaskNo, Ref_Type, Ref_Id, Amount, Remark, UserName, CompName) VALUES (@w, @t, @rt, @ri, @a, @rm, @u, @c)",
                           "@w", c.WB_Id, "@t", c.TaskNo, "@rt", c.Ref_Type, "@ri", c.Ref_Id, "@a", c.Amount, "@rm", c.Remark, "@u", c.UserName, "@c", c.CompName)
                Next
                tr.Commit()
            End Using
            Return Done(r, True, "")
        End Function

        Private Function Balance(ByVal id As Integer) As BalanceBudgetEntity
            Dim b As New BalanceBudgetEntity
            Dim dt As New DataTable
            Using con As SqlConnection = Open(), cmd As SqlCommand = Command(con, Nothing, "SELECT h.Released_Budget + IFNULL((SELECT SUM(c.Amount) FROM SyroTec..Budget_Consume c WHERE c.WB_Id = h.WB_Id), 0) AS Bal, h.ValidTill_Date FROM SyroTec..Budget_Header h WHERE h.WB_Id = @w", "@w", id), da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            b.IsSuccessSpecified = True
            b.IsSuccess = dt.Rows.Count > 0
            If Not b.IsSuccess Then b.ClientMessage = "Budget head " & id & " not found" : Return b
            b.Release_Balance_Budget = CDec(dt.Rows(0)("Bal"))
            b.Release_Balance_BudgetSpecified = True
            b.ValidTill_Date = CDate(dt.Rows(0)("ValidTill_Date"))
            b.ValidTill_DateSpecified = True
            Return b
        End Function

        ''' <summary>No configuration row means no budget lock (0).</summary>
        Private Function LockResponse(ByVal lockValue As Object) As BudgetLockResponse
            Dim r As New BudgetLockResponse
            r.Use_BudgetLock = If(lockValue Is Nothing, 0, CInt(lockValue))
            r.Use_BudgetLockSpecified = True
            Return Done(r, True, "")
        End Function

        Private Function Done(Of T As BaseResponse)(ByVal r As T, ByVal ok As Boolean, ByVal msg As String) As T
            r.IsSuccess = ok
            r.IsSuccessSpecified = True
            r.ClientMessage = msg
            Return r
        End Function

        Private Function Open() As SqlConnection
            Dim con As New SqlConnection(ConfigurationManager.ConnectionStrings("SyroTecConnectionString").ConnectionString)
            con.Open()
            Return con
        End Function

        Private Function Command(ByVal con As SqlConnection, ByVal tr As SqlTransaction, ByVal sql As String, ByVal ParamArray args() As Object) As SqlCommand
            Dim cmd As New SqlCommand(sql, con, tr)
            For i As Integer = 0 To args.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        Private Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
            Using con As SqlConnection = Open()
                Return Scalar(con, Nothing, sql, args)
            End Using
        End Function

        Private Function Scalar(ByVal con As SqlConnection, ByVal tr As SqlTransaction, ByVal sql As String, ByVal ParamArray args() As Object) As Object
            Using cmd As SqlCommand = Command(con, tr, sql, args)
                Dim v As Object = cmd.ExecuteScalar()
                Return If(v Is DBNull.Value, Nothing, v)
            End Using
        End Function

    End Class

End Namespace
