Option Strict Off
Option Explicit On

Partial Public Class RABill
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class RA_billsRow
        Inherits Global.System.Data.DataRow
        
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property User_Name() As String
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.User_NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'User_Name' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.User_NameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Service_Tax_Receiver() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Service_Tax_ReceiverColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Service_Tax_Receiver' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Service_Tax_ReceiverColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Service_Tax_Receiver_Per() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Service_Tax_Receiver_PerColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Service_Tax_Receiver_Per' in table 'RA_bills' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Service_Tax_Receiver_PerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ServiceTax_Scheme_ID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.ServiceTax_Scheme_IDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ServiceTax_Scheme_ID' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.ServiceTax_Scheme_IDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Voucher_Id_STax() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Voucher_Id_STaxColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Voucher_Id_STax' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Voucher_Id_STaxColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WCT_Per() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.WCT_PerColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WCT_Per' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.WCT_PerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WCT_On_Per() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.WCT_On_PerColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WCT_On_Per' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.WCT_On_PerColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WCT_TDS_Amt() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.WCT_TDS_AmtColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WCT_TDS_Amt' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.WCT_TDS_AmtColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RabillType_Id() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.RabillType_IdColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RabillType_Id' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.RabillType_IdColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Token_id() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableRA_bills.Token_idColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Token_id' in table 'RA_bills' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableRA_bills.Token_idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function Is_DateNull() As Boolean
            Return Me.IsNull(Me.tableRA_bills.DateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub Set_DateNull()
            Me(Me.tableRA_bills.DateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTot_amtNull() As Boolean
            Return Me.IsNull(Me.tableRA_bills.Tot_amtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTot_amtNull()
            Me(Me.tableRA_bills.Tot_amtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRet_AmtNull() As Boolean
            Return Me.IsNull(Me.tableRA_bills.Ret_AmtColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRet_AmtNull()
            Me(Me.tableRA_bills.Ret_AmtColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsProj_NoNull() As Boolean
            Return Me.IsNull(Me.tableRA_bills.Proj_NoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetProj_NoNull()
            Me(Me.tableRA_bills.Proj_NoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCont_NoNull() As Boolean
            Return Me.IsNull(Me.tableRA_bills.Cont_NoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCont_NoNull()
            Me(Me.tableRA_bills.Cont_NoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsWO_NoNull() As Boolean
            Return Me.IsNull(Me.tableRA_bills.WO_NoColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetWO_NoNull()
            Me(Me.tableRA_bills.WO_NoColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIs_ApprovedNull() As Boolean
            Return Me.IsNull(Me.tableRA_bills.Is_ApprovedColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIs_ApprovedNull()
            Me(Me.tableRA_bills.Is_ApprovedColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsApproved_ByNull() As Boolean
            Return Me.IsNull(Me.tableRA_bills.Approved_ByColumn)
        End Function
        
    End Class
    
End Class
