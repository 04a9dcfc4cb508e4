Option Strict Off
Option Explicit On

Partial Public Class DataSet1
    Inherits Global.System.Data.DataSet
    
    Partial Public Class WO_HeaderDataTable
        Inherits Global.System.Data.TypedTableBase(Of WO_HeaderRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Contractor_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnContractor_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Wo_DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWo_Date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ValidTill_DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnValidTill_Date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Project_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProject_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WO_StatusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_Status
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Remark_PrintColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRemark_Print
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RemarkColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRemark
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WO_SrNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_SrNo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Category_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCategory_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Is_ApprovedColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIs_Approved
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Material_AmountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaterial_Amount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Commencement__DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCommencement__Date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Completion_DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCompletion_Date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Last_RevisionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLast_Revision
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Max_Advance_PerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMax_Advance_Per
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WO_TitleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_Title
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TDS_AccountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTDS_Account
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WOType_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWOType_Id
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Max_RetColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMax_Ret
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ServiceTax_Scheme_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnServiceTax_Scheme_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WCT_AC_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWCT_AC_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property WCT_On_PerColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWCT_On_Per
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As WO_HeaderRow
            Get
                Return CType(Me.Rows(index),WO_HeaderRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event WO_HeaderRowChanging As WO_HeaderRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event WO_HeaderRowChanged As WO_HeaderRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event WO_HeaderRowDeleting As WO_HeaderRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event WO_HeaderRowDeleted As WO_HeaderRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddWO_HeaderRow(ByVal row As WO_HeaderRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddWO_HeaderRow( _
                    ByVal WO_No As Integer,  _
                    ByVal Contractor_Id As Integer,  _
                    ByVal Wo_Date As Date,  _
                    ByVal ValidTill_Date As Date,  _
                    ByVal Project_Id As Integer,  _
                    ByVal WO_Status As Short,  _
                    ByVal Remark_Print As String,  _
                    ByVal Remark As String,  _
                    ByVal WO_SrNo As Integer,  _
                    ByVal Category_Id As Short,  _
                    ByVal Is_Approved As Short,  _
                    ByVal Material_Amount As Decimal,  _
                    ByVal Commencement__Date As Date,  _
                    ByVal Completion_Date As Date,  _
                    ByVal Last_Revision As Integer,  _
                    ByVal Max_Advance_Per As Decimal,  _
                    ByVal WO_Title As String,  _
                    ByVal TDS_Account As Integer,  _
                    ByVal WOType_Id As Integer,  _
                    ByVal Max_Ret As Decimal,  _
                    ByVal ServiceTax_Scheme_ID As Integer,  _
                    ByVal WCT_AC_No As Integer,  _
                    ByVal WCT_On_Per As Decimal) As WO_HeaderRow
            Dim rowWO_HeaderRow As WO_HeaderRow = CType(Me.NewRow,WO_HeaderRow)
            Dim columnValuesArray() As Object = New Object() {WO_No, Contractor_Id, Wo_Date, ValidTill_Date, Project_Id, WO_Status, Remark_Print, Remark, WO_SrNo, Category_Id, Is_Approved, Material_Amount, Commencement__Date, Completion_Date, Last_Revision, Max_Advance_Per, WO_Title, TDS_Account, WOType_Id, Max_Ret, ServiceTax_Scheme_ID, WCT_AC_No, WCT_On_Per}
            rowWO_HeaderRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowWO_HeaderRow)
            Return rowWO_HeaderRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByWO_No(ByVal WO_No As Integer) As WO_HeaderRow
            Return CType(Me.Rows.Find(New Object() {WO_No}),WO_HeaderRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As WO_HeaderDataTable = CType(MyBase.Clone,WO_HeaderDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New WO_HeaderDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnWO_No = MyBase.Columns("WO_No")
            Me.columnContractor_Id = MyBase.Columns("Contractor_Id")
            Me.columnWo_Date = MyBase.Columns("Wo_Date")
            Me.columnValidTill_Date = MyBase.Columns("ValidTill_Date")
            Me.columnProject_Id = MyBase.Columns("Project_Id")
            Me.columnWO_Status = MyBase.Columns("WO_Status")
            Me.columnRemark_Print = MyBase.Columns("Remark_Print")
            Me.columnRemark = MyBase.Columns("Remark")
            Me.columnWO_SrNo = MyBase.Columns("WO_SrNo")
            Me.columnCategory_Id = MyBase.Columns("Category_Id")
            Me.columnIs_Approved = MyBase.Columns("Is_Approved")
            Me.columnMaterial_Amount = MyBase.Columns("Material_Amount")
            Me.columnCommencement__Date = MyBase.Columns("Commencement_ Date")
            Me.columnCompletion_Date = MyBase.Columns("Completion_Date")
            Me.columnLast_Revision = MyBase.Columns("Last_Revision")
            Me.columnMax_Advance_Per = MyBase.Columns("Max_Advance_Per")
            Me.columnWO_Title = MyBase.Columns("WO_Title")
            Me.columnTDS_Account = MyBase.Columns("TDS_Account")
            Me.columnWOType_Id = MyBase.Columns("WOType_Id")
            Me.columnMax_Ret = MyBase.Columns("Max_Ret")
            Me.columnServiceTax_Scheme_ID = MyBase.Columns("ServiceTax_Scheme_ID")
            Me.columnWCT_AC_No = MyBase.Columns("WCT_AC_No")
            Me.columnWCT_On_Per = MyBase.Columns("WCT_On_Per")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnWO_No = New Global.System.Data.DataColumn("WO_No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_No)
            Me.columnContractor_Id = New Global.System.Data.DataColumn("Contractor_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnContractor_Id)
            Me.columnWo_Date = New Global.System.Data.DataColumn("Wo_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWo_Date)
            Me.columnValidTill_Date = New Global.System.Data.DataColumn("ValidTill_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnValidTill_Date)
            Me.columnProject_Id = New Global.System.Data.DataColumn("Project_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProject_Id)
            Me.columnWO_Status = New Global.System.Data.DataColumn("WO_Status", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_Status)
            Me.columnRemark_Print = New Global.System.Data.DataColumn("Remark_Print", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRemark_Print)
            Me.columnRemark = New Global.System.Data.DataColumn("Remark", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRemark)
            Me.columnWO_SrNo = New Global.System.Data.DataColumn("WO_SrNo", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_SrNo)
            Me.columnCategory_Id = New Global.System.Data.DataColumn("Category_Id", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCategory_Id)
            Me.columnIs_Approved = New Global.System.Data.DataColumn("Is_Approved", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIs_Approved)
            Me.columnMaterial_Amount = New Global.System.Data.DataColumn("Material_Amount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMaterial_Amount)
            Me.columnCommencement__Date = New Global.System.Data.DataColumn("Commencement_ Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCommencement__Date)
            Me.columnCompletion_Date = New Global.System.Data.DataColumn("Completion_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompletion_Date)
            Me.columnLast_Revision = New Global.System.Data.DataColumn("Last_Revision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLast_Revision)
            Me.columnMax_Advance_Per = New Global.System.Data.DataColumn("Max_Advance_Per", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMax_Advance_Per)
            Me.columnWO_Title = New Global.System.Data.DataColumn("WO_Title", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_Title)
            Me.columnTDS_Account = New Global.System.Data.DataColumn("TDS_Account", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTDS_Account)
            Me.columnWOType_Id = New Global.System.Data.DataColumn("WOType_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWOType_Id)
            Me.columnMax_Ret = New Global.System.Data.DataColumn("Max_Ret", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMax_Ret)
            Me.columnServiceTax_Scheme_ID = New Global.System.Data.DataColumn("ServiceTax_Scheme_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnServiceTax_Scheme_ID)
            Me.columnWCT_AC_No = New Global.System.Data.DataColumn("WCT_AC_No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWCT_AC_No)
            Me.columnWCT_On_Per = New Global.System.Data.DataColumn("WCT_On_Per", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWCT_On_Per)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnWO_No}, true))
            Me.columnWO_No.AllowDBNull = false
            Me.columnWO_No.Unique = true
            Me.columnContractor_Id.AllowDBNull = false
            Me.columnRemark_Print.MaxLength = 4000
            Me.columnRemark.MaxLength = 2000
            Me.columnWO_Title.MaxLength = 200
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewWO_HeaderRow() As WO_HeaderRow
            Return CType(Me.NewRow,WO_HeaderRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New WO_HeaderRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(WO_HeaderRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.WO_HeaderRowChangedEvent) Is Nothing) Then
                RaiseEvent WO_HeaderRowChanged(Me, New WO_HeaderRowChangeEvent(CType(e.Row,WO_HeaderRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.WO_HeaderRowChangingEvent) Is Nothing) Then
                RaiseEvent WO_HeaderRowChanging(Me, New WO_HeaderRowChangeEvent(CType(e.Row,WO_HeaderRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.WO_HeaderRowDeletedEvent) Is Nothing) Then
                RaiseEvent WO_HeaderRowDeleted(Me, New WO_HeaderRowChangeEvent(CType(e.Row,WO_HeaderRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.WO_HeaderRowDeletingEvent) Is Nothing) Then
                RaiseEvent WO_HeaderRowDeleting(Me, New WO_HeaderRowChangeEvent(CType(e.Row,WO_HeaderRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveWO_HeaderRow(ByVal row As WO_HeaderRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DataSet1 = New DataSet1()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "WO_HeaderDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class WO_DetailDataTable
        Inherits Global.System.Data.TypedTableBase(Of WO_DetailRow)
        
        Private columnWO_No As Global.System.Data.DataColumn
        
        Private columnWODetail_Id As Global.System.Data.DataColumn
        
        Private columnLabour_No As Global.System.Data.DataColumn
        
        Private columnQty As Global.System.Data.DataColumn
        
        Private columnRate As Global.System.Data.DataColumn
        
        Private columnSpecifications As Global.System.Data.DataColumn
        
        Private columnBrand_Id As Global.System.Data.DataColumn
        
        Private columnDiscount As Global.System.Data.DataColumn
        
        Private columnRMDetail_Id As Global.System.Data.DataColumn
        
        Private columnWODetail_Status As Global.System.Data.DataColumn
        
        Private columnTask_No As Global.System.Data.DataColumn
        
        Private columnRetaintion As Global.System.Data.DataColumn
        
        Private columnWork_Tax As Global.System.Data.DataColumn
        
        Private columnWODetail_Date As Global.System.Data.DataColumn
        
        Private columnRevision As Global.System.Data.DataColumn
        
        Private columnStart_Date As Global.System.Data.DataColumn
        
        Private columnCompletion_Date As Global.System.Data.DataColumn
        
        Private columnOriginal_Qty As Global.System.Data.DataColumn
        
        Private columnCancel_Revision As Global.System.Data.DataColumn
        
        Private columnService_Tax As Global.System.Data.DataColumn
        
        Private columnVAT_ON_Per As Global.System.Data.DataColumn
        
        Private columnST_ON_Per As Global.System.Data.DataColumn
        
        Private columnVAT_On_RateVar As Global.System.Data.DataColumn
        
        Private columnVAT_On_QtyVar As Global.System.Data.DataColumn
        
        Private columnST_On_RateVar As Global.System.Data.DataColumn
        
        Private columnST_ON_QtyVar As Global.System.Data.DataColumn
        
        Private columnUser_Name As Global.System.Data.DataColumn
        
        Private columnComp_Name As Global.System.Data.DataColumn
        
        Private columnApproved_By As Global.System.Data.DataColumn
        
        Private columnApproved_Date As Global.System.Data.DataColumn
        
        Private columnToken_Id As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "WO_Detail"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
    End Class
    
End Class
