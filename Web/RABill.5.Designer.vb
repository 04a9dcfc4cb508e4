Partial Public Class RABill
    Inherits Global.System.Data.DataSet
    
    Partial Public Class WO_DetailDataTable
        Inherits Global.System.Data.TypedTableBase(Of WO_DetailRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event WO_DetailRowChanging As WO_DetailRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event WO_DetailRowChanged As WO_DetailRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event WO_DetailRowDeleting As WO_DetailRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event WO_DetailRowDeleted As WO_DetailRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddWO_DetailRow(ByVal row As WO_DetailRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddWO_DetailRow( _
                    ByVal WO_No As Integer,  _
                    ByVal WODetail_Id As Integer,  _
                    ByVal Labour_No As Integer,  _
                    ByVal Qty As Decimal,  _
                    ByVal Rate As Decimal,  _
                    ByVal Specifications As String,  _
                    ByVal Brand_Id As Integer,  _
                    ByVal Discount As Decimal,  _
                    ByVal RMDetail_Id As Integer,  _
                    ByVal WODetail_Status As Integer,  _
                    ByVal Task_No As Integer,  _
                    ByVal Retaintion As Decimal,  _
                    ByVal Work_Tax As Decimal,  _
                    ByVal WODetail_Date As Date,  _
                    ByVal Revision As Integer,  _
                    ByVal Start_Date As Date,  _
                    ByVal Completion_Date As Date,  _
                    ByVal Original_Qty As Decimal,  _
                    ByVal Cancel_Revision As Integer,  _
                    ByVal Service_Tax As Decimal,  _
                    ByVal VAT_ON_Per As Decimal,  _
                    ByVal ST_ON_Per As Decimal,  _
                    ByVal VAT_On_RateVar As Byte,  _
                    ByVal VAT_On_QtyVar As Byte,  _
                    ByVal ST_On_RateVar As Byte,  _
                    ByVal ST_ON_QtyVar As Byte,  _
                    ByVal User_Name As String,  _
                    ByVal Comp_Name As String,  _
                    ByVal Approved_By As String,  _
                    ByVal Approved_Date As Date,  _
                    ByVal Token_Id As Integer) As WO_DetailRow
            Dim rowWO_DetailRow As WO_DetailRow = CType(Me.NewRow,WO_DetailRow)
            Dim columnValuesArray() As Object = New Object() {WO_No, WODetail_Id, Labour_No, Qty, Rate, Specifications, Brand_Id, Discount, RMDetail_Id, WODetail_Status, Task_No, Retaintion, Work_Tax, WODetail_Date, Revision, Start_Date, Completion_Date, Original_Qty, Cancel_Revision, Service_Tax, VAT_ON_Per, ST_ON_Per, VAT_On_RateVar, VAT_On_QtyVar, ST_On_RateVar, ST_ON_QtyVar, User_Name, Comp_Name, Approved_By, Approved_Date, Token_Id}
            rowWO_DetailRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowWO_DetailRow)
            Return rowWO_DetailRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByWODetail_Id(ByVal WODetail_Id As Integer) As WO_DetailRow
            Return CType(Me.Rows.Find(New Object() {WODetail_Id}),WO_DetailRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As WO_DetailDataTable = CType(MyBase.Clone,WO_DetailDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New WO_DetailDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnWO_No = MyBase.Columns("WO_No")
            Me.columnWODetail_Id = MyBase.Columns("WODetail_Id")
            Me.columnLabour_No = MyBase.Columns("Labour_No")
            Me.columnQty = MyBase.Columns("Qty")
            Me.columnRate = MyBase.Columns("Rate")
            Me.columnSpecifications = MyBase.Columns("Specifications")
            Me.columnBrand_Id = MyBase.Columns("Brand_Id")
            Me.columnDiscount = MyBase.Columns("Discount")
            Me.columnRMDetail_Id = MyBase.Columns("RMDetail_Id")
            Me.columnWODetail_Status = MyBase.Columns("WODetail_Status")
            Me.columnTask_No = MyBase.Columns("Task_No")
            Me.columnRetaintion = MyBase.Columns("Retaintion")
            Me.columnWork_Tax = MyBase.Columns("Work_Tax")
            Me.columnWODetail_Date = MyBase.Columns("WODetail_Date")
            Me.columnRevision = MyBase.Columns("Revision")
            Me.columnStart_Date = MyBase.Columns("Start_Date")
            Me.columnCompletion_Date = MyBase.Columns("Completion_Date")
            Me.columnOriginal_Qty = MyBase.Columns("Original_Qty")
            Me.columnCancel_Revision = MyBase.Columns("Cancel_Revision")
            Me.columnService_Tax = MyBase.Columns("Service_Tax")
            Me.columnVAT_ON_Per = MyBase.Columns("VAT_ON_Per")
            Me.columnST_ON_Per = MyBase.Columns("ST_ON_Per")
            Me.columnVAT_On_RateVar = MyBase.Columns("VAT_On_RateVar")
            Me.columnVAT_On_QtyVar = MyBase.Columns("VAT_On_QtyVar")
            Me.columnST_On_RateVar = MyBase.Columns("ST_On_RateVar")
            Me.columnST_ON_QtyVar = MyBase.Columns("ST_ON_QtyVar")
            Me.columnUser_Name = MyBase.Columns("User_Name")
            Me.columnComp_Name = MyBase.Columns("Comp_Name")
            Me.columnApproved_By = MyBase.Columns("Approved_By")
            Me.columnApproved_Date = MyBase.Columns("Approved_Date")
            Me.columnToken_Id = MyBase.Columns("Token_Id")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnWO_No = New Global.System.Data.DataColumn("WO_No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWO_No)
            Me.columnWODetail_Id = New Global.System.Data.DataColumn("WODetail_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWODetail_Id)
            Me.columnLabour_No = New Global.System.Data.DataColumn("Labour_No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLabour_No)
            Me.columnQty = New Global.System.Data.DataColumn("Qty", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnQty)
            Me.columnRate = New Global.System.Data.DataColumn("Rate", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRate)
            Me.columnSpecifications = New Global.System.Data.DataColumn("Specifications", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSpecifications)
            Me.columnBrand_Id = New Global.System.Data.DataColumn("Brand_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBrand_Id)
            Me.columnDiscount = New Global.System.Data.DataColumn("Discount", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDiscount)
            Me.columnRMDetail_Id = New Global.System.Data.DataColumn("RMDetail_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRMDetail_Id)
            Me.columnWODetail_Status = New Global.System.Data.DataColumn("WODetail_Status", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWODetail_Status)
            Me.columnTask_No = New Global.System.Data.DataColumn("Task_No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTask_No)
            Me.columnRetaintion = New Global.System.Data.DataColumn("Retaintion", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRetaintion)
            Me.columnWork_Tax = New Global.System.Data.DataColumn("Work_Tax", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWork_Tax)
            Me.columnWODetail_Date = New Global.System.Data.DataColumn("WODetail_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWODetail_Date)
            Me.columnRevision = New Global.System.Data.DataColumn("Revision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRevision)
            Me.columnStart_Date = New Global.System.Data.DataColumn("Start_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStart_Date)
            Me.columnCompletion_Date = New Global.System.Data.DataColumn("Completion_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompletion_Date)
            Me.columnOriginal_Qty = New Global.System.Data.DataColumn("Original_Qty", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOriginal_Qty)
            Me.columnCancel_Revision = New Global.System.Data.DataColumn("Cancel_Revision", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCancel_Revision)
            Me.columnService_Tax = New Global.System.Data.DataColumn("Service_Tax", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnService_Tax)
            Me.columnVAT_ON_Per = New Global.System.Data.DataColumn("VAT_ON_Per", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_ON_Per)
            Me.columnST_ON_Per = New Global.System.Data.DataColumn("ST_ON_Per", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnST_ON_Per)
            Me.columnVAT_On_RateVar = New Global.System.Data.DataColumn("VAT_On_RateVar", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_On_RateVar)
            Me.columnVAT_On_QtyVar = New Global.System.Data.DataColumn("VAT_On_QtyVar", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_On_QtyVar)
            Me.columnST_On_RateVar = New Global.System.Data.DataColumn("ST_On_RateVar", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnST_On_RateVar)
            Me.columnST_ON_QtyVar = New Global.System.Data.DataColumn("ST_ON_QtyVar", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnST_ON_QtyVar)
            Me.columnUser_Name = New Global.System.Data.DataColumn("User_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUser_Name)
            Me.columnComp_Name = New Global.System.Data.DataColumn("Comp_Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnComp_Name)
            Me.columnApproved_By = New Global.System.Data.DataColumn("Approved_By", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnApproved_By)
            Me.columnApproved_Date = New Global.System.Data.DataColumn("Approved_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnApproved_Date)
            Me.columnToken_Id = New Global.System.Data.DataColumn("Token_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnToken_Id)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnWODetail_Id}, true))
            Me.columnWO_No.AllowDBNull = false
            Me.columnWODetail_Id.AllowDBNull = false
            Me.columnWODetail_Id.Unique = true
            Me.columnLabour_No.AllowDBNull = false
            Me.columnSpecifications.MaxLength = 4000
            Me.columnUser_Name.MaxLength = 30
            Me.columnComp_Name.MaxLength = 30
            Me.columnApproved_By.MaxLength = 30
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewWO_DetailRow() As WO_DetailRow
            Return CType(Me.NewRow,WO_DetailRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New WO_DetailRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(WO_DetailRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.WO_DetailRowChangedEvent) Is Nothing) Then
                RaiseEvent WO_DetailRowChanged(Me, New WO_DetailRowChangeEvent(CType(e.Row,WO_DetailRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.WO_DetailRowChangingEvent) Is Nothing) Then
                RaiseEvent WO_DetailRowChanging(Me, New WO_DetailRowChangeEvent(CType(e.Row,WO_DetailRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.WO_DetailRowDeletedEvent) Is Nothing) Then
                RaiseEvent WO_DetailRowDeleted(Me, New WO_DetailRowChangeEvent(CType(e.Row,WO_DetailRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.WO_DetailRowDeletingEvent) Is Nothing) Then
                RaiseEvent WO_DetailRowDeleting(Me, New WO_DetailRowChangeEvent(CType(e.Row,WO_DetailRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveWO_DetailRow(ByVal row As WO_DetailRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As RABill = New RABill()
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
            attribute2.FixedValue = "WO_DetailDataTable"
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
    Partial Public Class ProjectDataTable
        Inherits Global.System.Data.TypedTableBase(Of ProjectRow)
        
        Private columnCompany_No As Global.System.Data.DataColumn
        
        Private columnLib_No As Global.System.Data.DataColumn
        
        Private columnProjno As Global.System.Data.DataColumn
        
        Private columnProjnm As Global.System.Data.DataColumn
        
        Private columnAddress As Global.System.Data.DataColumn
        
        Private columnStartdt As Global.System.Data.DataColumn
        
        Private columnEngineer_In_Charge As Global.System.Data.DataColumn
        
        Private columnSchedule_Type As Global.System.Data.DataColumn
        
        Private columnSchedule_Status As Global.System.Data.DataColumn
        
        Private columnSalesacntno As Global.System.Data.DataColumn
        
        Private columnPurchaseacntno As Global.System.Data.DataColumn
        
        Private columnExtrasalesacntno As Global.System.Data.DataColumn
        
        Private columnPriority_No As Global.System.Data.DataColumn
        
        Private _columnComplete__ As Global.System.Data.DataColumn
        
        Private columnDayslag As Global.System.Data.DataColumn
        
        Private columnLevelCount As Global.System.Data.DataColumn
        
        Private columnArchitect1 As Global.System.Data.DataColumn
        
        Private columnArchitect2 As Global.System.Data.DataColumn
        
        Private columnStructural1 As Global.System.Data.DataColumn
        
        Private columnStructural2 As Global.System.Data.DataColumn
        
        Private columnLegal_Adv As Global.System.Data.DataColumn
        
        Private columnProj_Status As Global.System.Data.DataColumn
        
        Private columnCost_Centre_No As Global.System.Data.DataColumn
        
        Private columnBuiltup As Global.System.Data.DataColumn
        
        Private columnMPD_Path As Global.System.Data.DataColumn
        
        Private columnLegal_Address As Global.System.Data.DataColumn
        
        Private columnSite_ContactNo As Global.System.Data.DataColumn
        
        Private columnPlot_Specification As Global.System.Data.DataColumn
        
        Private columnJob_No As Global.System.Data.DataColumn
        
        Private columnCST_No As Global.System.Data.DataColumn
        
        Private columnVAT_No As Global.System.Data.DataColumn
        
        Private columnECC_No As Global.System.Data.DataColumn
        
        Private columnBuiltup_Area As Global.System.Data.DataColumn
        
        Private columnSaleable_Area As Global.System.Data.DataColumn
        
        Private columnCarpet_Area As Global.System.Data.DataColumn
        
        Private columnTDR_Area As Global.System.Data.DataColumn
        
        Private columnProjCat_Id1 As Global.System.Data.DataColumn
        
        Private columnProjCat_Id2 As Global.System.Data.DataColumn
        
        Private columnPlot_Area As Global.System.Data.DataColumn
        
        Private columnFSI As Global.System.Data.DataColumn
        
        Private columnProjSanction_Date As Global.System.Data.DataColumn
        
        Private columnProjSanction_No As Global.System.Data.DataColumn
        
        Private columnFinish_Date As Global.System.Data.DataColumn
        
        Private columnLocation_Id As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Project"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Company_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCompany_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Lib_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLib_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ProjnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProjno
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ProjnmColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProjnm
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAddress
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property StartdtColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStartdt
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Engineer_In_ChargeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEngineer_In_Charge
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Schedule_TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedule_Type
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Schedule_StatusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSchedule_Status
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SalesacntnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSalesacntno
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PurchaseacntnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPurchaseacntno
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ExtrasalesacntnoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExtrasalesacntno
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Priority_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPriority_No
            End Get
        End Property
        
    End Class
    
End Class
