Partial Public Class DataSet1
    Inherits Global.System.Data.DataSet
    
    Partial Public Class contractorDataTable
        Inherits Global.System.Data.TypedTableBase(Of contractorRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Contact_Person2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnContact_Person2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Phone_No1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhone_No1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Phone_No2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnPhone_No2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ExciseCommisionarateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnExciseCommisionarate
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ServiceTaxNatureColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnServiceTaxNature
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ServiceTaxTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnServiceTaxType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ServiceTaxAssesseColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnServiceTaxAssesse
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ECCNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnECCNo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Organization_Type_IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOrganization_Type_ID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PF_Code_reg_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPF_Code_reg_No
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As contractorRow
            Get
                Return CType(Me.Rows(index),contractorRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event contractorRowChanging As contractorRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event contractorRowChanged As contractorRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event contractorRowDeleting As contractorRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event contractorRowDeleted As contractorRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddcontractorRow(ByVal row As contractorRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddcontractorRow( _
                    ByVal contno As Integer,  _
                    ByVal contnm As String,  _
                    ByVal phoneoff As String,  _
                    ByVal faxno As String,  _
                    ByVal addressoff As String,  _
                    ByVal addressresi As String,  _
                    ByVal phoneresi As String,  _
                    ByVal mobile As String,  _
                    ByVal Website As String,  _
                    ByVal cstno As String,  _
                    ByVal lstno As String,  _
                    ByVal category_1 As Integer,  _
                    ByVal category_2 As Integer,  _
                    ByVal creditcapacity As Decimal,  _
                    ByVal grading As String,  _
                    ByVal PANNo As String,  _
                    ByVal regidate As Date,  _
                    ByVal Contact_Person1 As String,  _
                    ByVal email As String,  _
                    ByVal Group_Id As Integer,  _
                    ByVal WCT_No As String,  _
                    ByVal Shopact_No As String,  _
                    ByVal ShopactExp_Date As Date,  _
                    ByVal Status As Byte,  _
                    ByVal Contact_Person2 As String,  _
                    ByVal Phone_No1 As String,  _
                    ByVal Phone_No2 As String,  _
                    ByVal ExciseCommisionarate As String,  _
                    ByVal ServiceTaxNature As String,  _
                    ByVal ServiceTaxType As String,  _
                    ByVal ServiceTaxAssesse As String,  _
                    ByVal ECCNo As String,  _
                    ByVal Organization_Type_ID As Integer,  _
                    ByVal PF_Code_reg_No As String) As contractorRow
            Dim rowcontractorRow As contractorRow = CType(Me.NewRow,contractorRow)
            Dim columnValuesArray() As Object = New Object() {contno, contnm, phoneoff, faxno, addressoff, addressresi, phoneresi, mobile, Website, cstno, lstno, category_1, category_2, creditcapacity, grading, PANNo, regidate, Contact_Person1, email, Group_Id, WCT_No, Shopact_No, ShopactExp_Date, Status, Contact_Person2, Phone_No1, Phone_No2, ExciseCommisionarate, ServiceTaxNature, ServiceTaxType, ServiceTaxAssesse, ECCNo, Organization_Type_ID, PF_Code_reg_No}
            rowcontractorRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowcontractorRow)
            Return rowcontractorRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindBycontno(ByVal contno As Integer) As contractorRow
            Return CType(Me.Rows.Find(New Object() {contno}),contractorRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As contractorDataTable = CType(MyBase.Clone,contractorDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New contractorDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columncontno = MyBase.Columns("contno")
            Me.columncontnm = MyBase.Columns("contnm")
            Me.columnphoneoff = MyBase.Columns("phoneoff")
            Me.columnfaxno = MyBase.Columns("faxno")
            Me.columnaddressoff = MyBase.Columns("addressoff")
            Me.columnaddressresi = MyBase.Columns("addressresi")
            Me.columnphoneresi = MyBase.Columns("phoneresi")
            Me.columnmobile = MyBase.Columns("mobile")
            Me.columnWebsite = MyBase.Columns("Website")
            Me.columncstno = MyBase.Columns("cstno")
            Me.columnlstno = MyBase.Columns("lstno")
            Me.columncategory_1 = MyBase.Columns("category_1")
            Me.columncategory_2 = MyBase.Columns("category_2")
            Me.columncreditcapacity = MyBase.Columns("creditcapacity")
            Me.columngrading = MyBase.Columns("grading")
            Me.columnPANNo = MyBase.Columns("PANNo")
            Me.columnregidate = MyBase.Columns("regidate")
            Me.columnContact_Person1 = MyBase.Columns("Contact_Person1")
            Me.columnemail = MyBase.Columns("email")
            Me.columnGroup_Id = MyBase.Columns("Group_Id")
            Me.columnWCT_No = MyBase.Columns("WCT_No")
            Me.columnShopact_No = MyBase.Columns("Shopact_No")
            Me.columnShopactExp_Date = MyBase.Columns("ShopactExp_Date")
            Me.columnStatus = MyBase.Columns("Status")
            Me.columnContact_Person2 = MyBase.Columns("Contact_Person2")
            Me.columnPhone_No1 = MyBase.Columns("Phone_No1")
            Me.columnPhone_No2 = MyBase.Columns("Phone_No2")
            Me.columnExciseCommisionarate = MyBase.Columns("ExciseCommisionarate")
            Me.columnServiceTaxNature = MyBase.Columns("ServiceTaxNature")
            Me.columnServiceTaxType = MyBase.Columns("ServiceTaxType")
            Me.columnServiceTaxAssesse = MyBase.Columns("ServiceTaxAssesse")
            Me.columnECCNo = MyBase.Columns("ECCNo")
            Me.columnOrganization_Type_ID = MyBase.Columns("Organization_Type_ID")
            Me.columnPF_Code_reg_No = MyBase.Columns("PF_Code_reg_No")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columncontno = New Global.System.Data.DataColumn("contno", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncontno)
            Me.columncontnm = New Global.System.Data.DataColumn("contnm", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncontnm)
            Me.columnphoneoff = New Global.System.Data.DataColumn("phoneoff", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnphoneoff)
            Me.columnfaxno = New Global.System.Data.DataColumn("faxno", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnfaxno)
            Me.columnaddressoff = New Global.System.Data.DataColumn("addressoff", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaddressoff)
            Me.columnaddressresi = New Global.System.Data.DataColumn("addressresi", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnaddressresi)
            Me.columnphoneresi = New Global.System.Data.DataColumn("phoneresi", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnphoneresi)
            Me.columnmobile = New Global.System.Data.DataColumn("mobile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnmobile)
            Me.columnWebsite = New Global.System.Data.DataColumn("Website", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWebsite)
            Me.columncstno = New Global.System.Data.DataColumn("cstno", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncstno)
            Me.columnlstno = New Global.System.Data.DataColumn("lstno", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnlstno)
            Me.columncategory_1 = New Global.System.Data.DataColumn("category_1", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncategory_1)
            Me.columncategory_2 = New Global.System.Data.DataColumn("category_2", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncategory_2)
            Me.columncreditcapacity = New Global.System.Data.DataColumn("creditcapacity", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncreditcapacity)
            Me.columngrading = New Global.System.Data.DataColumn("grading", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columngrading)
            Me.columnPANNo = New Global.System.Data.DataColumn("PANNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPANNo)
            Me.columnregidate = New Global.System.Data.DataColumn("regidate", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnregidate)
            Me.columnContact_Person1 = New Global.System.Data.DataColumn("Contact_Person1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnContact_Person1)
            Me.columnemail = New Global.System.Data.DataColumn("email", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnemail)
            Me.columnGroup_Id = New Global.System.Data.DataColumn("Group_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGroup_Id)
            Me.columnWCT_No = New Global.System.Data.DataColumn("WCT_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWCT_No)
            Me.columnShopact_No = New Global.System.Data.DataColumn("Shopact_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShopact_No)
            Me.columnShopactExp_Date = New Global.System.Data.DataColumn("ShopactExp_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShopactExp_Date)
            Me.columnStatus = New Global.System.Data.DataColumn("Status", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatus)
            Me.columnContact_Person2 = New Global.System.Data.DataColumn("Contact_Person2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnContact_Person2)
            Me.columnPhone_No1 = New Global.System.Data.DataColumn("Phone_No1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhone_No1)
            Me.columnPhone_No2 = New Global.System.Data.DataColumn("Phone_No2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhone_No2)
            Me.columnExciseCommisionarate = New Global.System.Data.DataColumn("ExciseCommisionarate", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExciseCommisionarate)
            Me.columnServiceTaxNature = New Global.System.Data.DataColumn("ServiceTaxNature", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnServiceTaxNature)
            Me.columnServiceTaxType = New Global.System.Data.DataColumn("ServiceTaxType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnServiceTaxType)
            Me.columnServiceTaxAssesse = New Global.System.Data.DataColumn("ServiceTaxAssesse", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnServiceTaxAssesse)
            Me.columnECCNo = New Global.System.Data.DataColumn("ECCNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnECCNo)
            Me.columnOrganization_Type_ID = New Global.System.Data.DataColumn("Organization_Type_ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOrganization_Type_ID)
            Me.columnPF_Code_reg_No = New Global.System.Data.DataColumn("PF_Code_reg_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPF_Code_reg_No)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columncontno}, true))
            Me.columncontno.AllowDBNull = false
            Me.columncontno.Unique = true
            Me.columncontnm.MaxLength = 100
            Me.columnphoneoff.MaxLength = 30
            Me.columnfaxno.MaxLength = 30
            Me.columnaddressoff.MaxLength = 255
            Me.columnaddressresi.MaxLength = 255
            Me.columnphoneresi.MaxLength = 30
            Me.columnmobile.MaxLength = 30
            Me.columnWebsite.MaxLength = 50
            Me.columncstno.MaxLength = 30
            Me.columnlstno.MaxLength = 30
            Me.columngrading.MaxLength = 15
            Me.columnPANNo.MaxLength = 20
            Me.columnContact_Person1.MaxLength = 100
            Me.columnemail.MaxLength = 50
            Me.columnWCT_No.MaxLength = 30
            Me.columnShopact_No.MaxLength = 30
            Me.columnContact_Person2.MaxLength = 100
            Me.columnPhone_No1.MaxLength = 100
            Me.columnPhone_No2.MaxLength = 30
            Me.columnExciseCommisionarate.MaxLength = 30
            Me.columnServiceTaxNature.MaxLength = 50
            Me.columnServiceTaxType.MaxLength = 50
            Me.columnServiceTaxAssesse.MaxLength = 30
            Me.columnECCNo.MaxLength = 30
            Me.columnPF_Code_reg_No.MaxLength = 25
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewcontractorRow() As contractorRow
            Return CType(Me.NewRow,contractorRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New contractorRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(contractorRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.contractorRowChangedEvent) Is Nothing) Then
                RaiseEvent contractorRowChanged(Me, New contractorRowChangeEvent(CType(e.Row,contractorRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.contractorRowChangingEvent) Is Nothing) Then
                RaiseEvent contractorRowChanging(Me, New contractorRowChangeEvent(CType(e.Row,contractorRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.contractorRowDeletedEvent) Is Nothing) Then
                RaiseEvent contractorRowDeleted(Me, New contractorRowChangeEvent(CType(e.Row,contractorRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.contractorRowDeletingEvent) Is Nothing) Then
                RaiseEvent contractorRowDeleting(Me, New contractorRowChangeEvent(CType(e.Row,contractorRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemovecontractorRow(ByVal row As contractorRow)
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
            attribute2.FixedValue = "contractorDataTable"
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
    Partial Public Class WO_HeaderDataTable
        Inherits Global.System.Data.TypedTableBase(Of WO_HeaderRow)
        
        Private columnWO_No As Global.System.Data.DataColumn
        
        Private columnContractor_Id As Global.System.Data.DataColumn
        
        Private columnWo_Date As Global.System.Data.DataColumn
        
        Private columnValidTill_Date As Global.System.Data.DataColumn
        
        Private columnProject_Id As Global.System.Data.DataColumn
        
        Private columnWO_Status As Global.System.Data.DataColumn
        
        Private columnRemark_Print As Global.System.Data.DataColumn
        
        Private columnRemark As Global.System.Data.DataColumn
        
        Private columnWO_SrNo As Global.System.Data.DataColumn
        
        Private columnCategory_Id As Global.System.Data.DataColumn
        
        Private columnIs_Approved As Global.System.Data.DataColumn
        
        Private columnMaterial_Amount As Global.System.Data.DataColumn
        
        Private columnCommencement__Date As Global.System.Data.DataColumn
        
        Private columnCompletion_Date As Global.System.Data.DataColumn
        
        Private columnLast_Revision As Global.System.Data.DataColumn
        
        Private columnMax_Advance_Per As Global.System.Data.DataColumn
        
        Private columnWO_Title As Global.System.Data.DataColumn
        
        Private columnTDS_Account As Global.System.Data.DataColumn
        
        Private columnWOType_Id As Global.System.Data.DataColumn
        
        Private columnMax_Ret As Global.System.Data.DataColumn
        
        Private columnServiceTax_Scheme_ID As Global.System.Data.DataColumn
        
        Private columnWCT_AC_No As Global.System.Data.DataColumn
        
        Private columnWCT_On_Per As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "WO_Header"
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
        Public ReadOnly Property WO_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnWO_No
            End Get
        End Property
        
    End Class
    
End Class
