Option Strict Off
Option Explicit On

Partial Public Class DataSet1
    Inherits Global.System.Data.DataSet
    
    Partial Public Class RABill_RPTRow
        Inherits Global.System.Data.DataRow
        
        Private tableRABill_RPT As RABill_RPTDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPrevious_QtyNull()
            Me(Me.tableRABill_RPT.Previous_QtyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPrevious_AmtNull() As Boolean
            Return Me.IsNull(Me.tableRABill_RPT.Previous_AmtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPrevious_AmtNull()
            Me(Me.tableRABill_RPT.Previous_AmtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPrevious_RetNull() As Boolean
            Return Me.IsNull(Me.tableRABill_RPT.Previous_RetColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPrevious_RetNull()
            Me(Me.tableRABill_RPT.Previous_RetColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsService_TaxNull() As Boolean
            Return Me.IsNull(Me.tableRABill_RPT.Service_TaxColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetService_TaxNull()
            Me(Me.tableRABill_RPT.Service_TaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsWCTNull() As Boolean
            Return Me.IsNull(Me.tableRABill_RPT.WCTColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetWCTNull()
            Me(Me.tableRABill_RPT.WCTColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsWC_idNull() As Boolean
            Return Me.IsNull(Me.tableRABill_RPT.WC_idColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetWC_idNull()
            Me(Me.tableRABill_RPT.WC_idColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsWc_remarkNull() As Boolean
            Return Me.IsNull(Me.tableRABill_RPT.Wc_remarkColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetWc_remarkNull()
            Me(Me.tableRABill_RPT.Wc_remarkColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class RA_billsRow
        Inherits Global.System.Data.DataRow
        
        Private tableRA_bills As RA_billsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRA_bills = CType(Me.Table,RA_billsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RA_BillNo() As Integer
            Get
                Return CType(Me(Me.tableRA_bills.RA_BillNoColumn),Integer)
            End Get
            Set
                Me(Me.tableRA_bills.RA_BillNoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property _Date() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.DateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Date' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.DateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Tot_amt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Tot_amtColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Tot_amt' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Tot_amtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Ret_Amt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Ret_AmtColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Ret_Amt' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Ret_AmtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Proj_No() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Proj_NoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Proj_No' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Proj_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Cont_No() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Cont_NoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Cont_No' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Cont_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WO_No() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.WO_NoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WO_No' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.WO_NoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Is_Approved() As Short
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Is_ApprovedColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Is_Approved' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Is_ApprovedColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Approved_By() As String
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Approved_ByColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Approved_By' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Approved_ByColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Others() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.OthersColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Others' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.OthersColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Remark() As String
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.RemarkColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Remark' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.RemarkColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RABill_SrNo() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.RABill_SrNoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RABill_SrNo' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.RABill_SrNoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Status() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.StatusColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Status' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.StatusColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WCT_Amt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.WCT_AmtColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WCT_Amt' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.WCT_AmtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Credits() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.CreditsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Credits' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.CreditsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Debits() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.DebitsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Debits' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.DebitsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Advance_Recovery() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Advance_RecoveryColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Advance_Recovery' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Advance_RecoveryColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Service_Tax() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Service_TaxColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Service_Tax' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Service_TaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TDS_Amt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.TDS_AmtColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TDS_Amt' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.TDS_AmtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Mat_Amt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Mat_AmtColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Mat_Amt' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Mat_AmtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Executed_By() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Executed_ByColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Executed_By' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Executed_ByColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property MBill_Amt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.MBill_AmtColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'MBill_Amt' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.MBill_AmtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Service_From() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Service_FromColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Service_From' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Service_FromColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Service_To() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Service_ToColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Service_To' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Service_ToColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Voucher_Id() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Voucher_IdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Voucher_Id' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Voucher_IdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Approve_Date() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Approve_DateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Approve_Date' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Approve_DateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Planed_Date() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Planed_DateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Planed_Date' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Planed_DateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Actual_Date() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Actual_DateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Actual_Date' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Actual_DateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Site_Inward_Date() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Site_Inward_DateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Site_Inward_Date' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Site_Inward_DateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Office_Inward_Date() As Date
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Office_Inward_DateColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Office_Inward_Date' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Office_Inward_DateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Bill_no() As String
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Bill_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Bill_no' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Bill_noColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Ref_no() As String
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Ref_noColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Ref_no' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Ref_noColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
