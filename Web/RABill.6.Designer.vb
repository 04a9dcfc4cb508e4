Partial Public Class RABill
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProjectDataTable
        Inherits Global.System.Data.TypedTableBase(Of ProjectRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property _Complete__Column() As Global.System.Data.DataColumn
            Get
                Return Me._columnComplete__
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property DayslagColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDayslag
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LevelCountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLevelCount
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Architect1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnArchitect1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Architect2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnArchitect2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Structural1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnStructural1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Structural2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnStructural2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Legal_AdvColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLegal_Adv
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Proj_StatusColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProj_Status
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Cost_Centre_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCost_Centre_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BuiltupColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBuiltup
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property MPD_PathColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMPD_Path
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Legal_AddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLegal_Address
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Site_ContactNoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSite_ContactNo
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Plot_SpecificationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPlot_Specification
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Job_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnJob_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CST_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCST_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property VAT_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnVAT_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ECC_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnECC_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Builtup_AreaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBuiltup_Area
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Saleable_AreaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSaleable_Area
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Carpet_AreaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCarpet_Area
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TDR_AreaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTDR_Area
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ProjCat_Id1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnProjCat_Id1
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ProjCat_Id2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnProjCat_Id2
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Plot_AreaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPlot_Area
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property FSIColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFSI
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ProjSanction_DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProjSanction_Date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ProjSanction_NoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProjSanction_No
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Finish_DateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFinish_Date
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Location_IdColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLocation_Id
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProjectRow
            Get
                Return CType(Me.Rows(index),ProjectRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ProjectRowChanging As ProjectRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ProjectRowChanged As ProjectRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ProjectRowDeleting As ProjectRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ProjectRowDeleted As ProjectRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddProjectRow(ByVal row As ProjectRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddProjectRow( _
                    ByVal Company_No As Integer,  _
                    ByVal Lib_No As Integer,  _
                    ByVal Projno As Integer,  _
                    ByVal Projnm As String,  _
                    ByVal Address As String,  _
                    ByVal Startdt As Date,  _
                    ByVal Engineer_In_Charge As String,  _
                    ByVal Schedule_Type As String,  _
                    ByVal Schedule_Status As Short,  _
                    ByVal Salesacntno As Short,  _
                    ByVal Purchaseacntno As Short,  _
                    ByVal Extrasalesacntno As Short,  _
                    ByVal Priority_No As Integer,  _
                    ByVal _Complete__ As Integer,  _
                    ByVal Dayslag As Integer,  _
                    ByVal LevelCount As Short,  _
                    ByVal Architect1 As String,  _
                    ByVal Architect2 As String,  _
                    ByVal Structural1 As String,  _
                    ByVal Structural2 As String,  _
                    ByVal Legal_Adv As String,  _
                    ByVal Proj_Status As Short,  _
                    ByVal Cost_Centre_No As Byte,  _
                    ByVal Builtup As Integer,  _
                    ByVal MPD_Path As String,  _
                    ByVal Legal_Address As String,  _
                    ByVal Site_ContactNo As String,  _
                    ByVal Plot_Specification As String,  _
                    ByVal Job_No As String,  _
                    ByVal CST_No As String,  _
                    ByVal VAT_No As String,  _
                    ByVal ECC_No As String,  _
                    ByVal Builtup_Area As Decimal,  _
                    ByVal Saleable_Area As Decimal,  _
                    ByVal Carpet_Area As Decimal,  _
                    ByVal TDR_Area As Decimal,  _
                    ByVal ProjCat_Id1 As Short,  _
                    ByVal ProjCat_Id2 As Short,  _
                    ByVal Plot_Area As Decimal,  _
                    ByVal FSI As Decimal,  _
                    ByVal ProjSanction_Date As Date,  _
                    ByVal ProjSanction_No As String,  _
                    ByVal Finish_Date As Date,  _
                    ByVal Location_Id As Integer) As ProjectRow
            Dim rowProjectRow As ProjectRow = CType(Me.NewRow,ProjectRow)
            Dim columnValuesArray() As Object = New Object() {Company_No, Lib_No, Projno, Projnm, Address, Startdt, Engineer_In_Charge, Schedule_Type, Schedule_Status, Salesacntno, Purchaseacntno, Extrasalesacntno, Priority_No, _Complete__, Dayslag, LevelCount, Architect1, Architect2, Structural1, Structural2, Legal_Adv, Proj_Status, Cost_Centre_No, Builtup, MPD_Path, Legal_Address, Site_ContactNo, Plot_Specification, Job_No, CST_No, VAT_No, ECC_No, Builtup_Area, Saleable_Area, Carpet_Area, TDR_Area, ProjCat_Id1, ProjCat_Id2, Plot_Area, FSI, ProjSanction_Date, ProjSanction_No, Finish_Date, Location_Id}
            rowProjectRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowProjectRow)
            Return rowProjectRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByProjno(ByVal Projno As Integer) As ProjectRow
            Return CType(Me.Rows.Find(New Object() {Projno}),ProjectRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ProjectDataTable = CType(MyBase.Clone,ProjectDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ProjectDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnCompany_No = Me.Columns("Company_No")
            Me.columnLib_No = Me.Columns("Lib_No")
            Me.columnProjno = Me.Columns("Projno")
            Me.columnProjnm = Me.Columns("Projnm")
            Me.columnAddress = Me.Columns("Address")
            Me.columnStartdt = Me.Columns("Startdt")
            Me.columnEngineer_In_Charge = Me.Columns("Engineer_In_Charge")
            Me.columnSchedule_Type = Me.Columns("Schedule_Type")
            Me.columnSchedule_Status = Me.Columns("Schedule_Status")
            Me.columnSalesacntno = Me.Columns("Salesacntno")
            Me.columnPurchaseacntno = Me.Columns("Purchaseacntno")
            Me.columnExtrasalesacntno = Me.Columns("Extrasalesacntno")
            Me.columnPriority_No = Me.Columns("Priority_No")
            Me._columnComplete__ = Me.Columns("Complete %")
            Me.columnDayslag = Me.Columns("Dayslag")
            Me.columnLevelCount = Me.Columns("LevelCount")
            Me.columnArchitect1 = Me.Columns("Architect1")
            Me.columnArchitect2 = Me.Columns("Architect2")
            Me.columnStructural1 = Me.Columns("Structural1")
            Me.columnStructural2 = Me.Columns("Structural2")
            Me.columnLegal_Adv = Me.Columns("Legal_Adv")
            Me.columnProj_Status = Me.Columns("Proj_Status")
            Me.columnCost_Centre_No = Me.Columns("Cost_Centre_No")
            Me.columnBuiltup = Me.Columns("Builtup")
            Me.columnMPD_Path = Me.Columns("MPD_Path")
            Me.columnLegal_Address = Me.Columns("Legal_Address")
            Me.columnSite_ContactNo = Me.Columns("Site_ContactNo")
            Me.columnPlot_Specification = Me.Columns("Plot_Specification")
            Me.columnJob_No = Me.Columns("Job_No")
            Me.columnCST_No = Me.Columns("CST_No")
            Me.columnVAT_No = Me.Columns("VAT_No")
            Me.columnECC_No = Me.Columns("ECC_No")
            Me.columnBuiltup_Area = Me.Columns("Builtup_Area")
            Me.columnSaleable_Area = Me.Columns("Saleable_Area")
            Me.columnCarpet_Area = Me.Columns("Carpet_Area")
            Me.columnTDR_Area = Me.Columns("TDR_Area")
            Me.columnProjCat_Id1 = Me.Columns("ProjCat_Id1")
            Me.columnProjCat_Id2 = Me.Columns("ProjCat_Id2")
            Me.columnPlot_Area = Me.Columns("Plot_Area")
            Me.columnFSI = Me.Columns("FSI")
            Me.columnProjSanction_Date = Me.Columns("ProjSanction_Date")
            Me.columnProjSanction_No = Me.Columns("ProjSanction_No")
            Me.columnFinish_Date = Me.Columns("Finish_Date")
            Me.columnLocation_Id = Me.Columns("Location_Id")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnCompany_No = New Global.System.Data.DataColumn("Company_No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCompany_No)
            Me.columnLib_No = New Global.System.Data.DataColumn("Lib_No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLib_No)
            Me.columnProjno = New Global.System.Data.DataColumn("Projno", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProjno)
            Me.columnProjnm = New Global.System.Data.DataColumn("Projnm", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProjnm)
            Me.columnAddress = New Global.System.Data.DataColumn("Address", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAddress)
            Me.columnStartdt = New Global.System.Data.DataColumn("Startdt", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStartdt)
            Me.columnEngineer_In_Charge = New Global.System.Data.DataColumn("Engineer_In_Charge", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEngineer_In_Charge)
            Me.columnSchedule_Type = New Global.System.Data.DataColumn("Schedule_Type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedule_Type)
            Me.columnSchedule_Status = New Global.System.Data.DataColumn("Schedule_Status", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSchedule_Status)
            Me.columnSalesacntno = New Global.System.Data.DataColumn("Salesacntno", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSalesacntno)
            Me.columnPurchaseacntno = New Global.System.Data.DataColumn("Purchaseacntno", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPurchaseacntno)
            Me.columnExtrasalesacntno = New Global.System.Data.DataColumn("Extrasalesacntno", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnExtrasalesacntno)
            Me.columnPriority_No = New Global.System.Data.DataColumn("Priority_No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPriority_No)
            Me._columnComplete__ = New Global.System.Data.DataColumn("Complete %", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me._columnComplete__.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "_columnComplete__")
            Me._columnComplete__.ExtendedProperties.Add("Generator_UserColumnName", "Complete %")
            MyBase.Columns.Add(Me._columnComplete__)
            Me.columnDayslag = New Global.System.Data.DataColumn("Dayslag", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDayslag)
            Me.columnLevelCount = New Global.System.Data.DataColumn("LevelCount", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLevelCount)
            Me.columnArchitect1 = New Global.System.Data.DataColumn("Architect1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnArchitect1)
            Me.columnArchitect2 = New Global.System.Data.DataColumn("Architect2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnArchitect2)
            Me.columnStructural1 = New Global.System.Data.DataColumn("Structural1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStructural1)
            Me.columnStructural2 = New Global.System.Data.DataColumn("Structural2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStructural2)
            Me.columnLegal_Adv = New Global.System.Data.DataColumn("Legal_Adv", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLegal_Adv)
            Me.columnProj_Status = New Global.System.Data.DataColumn("Proj_Status", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProj_Status)
            Me.columnCost_Centre_No = New Global.System.Data.DataColumn("Cost_Centre_No", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCost_Centre_No)
            Me.columnBuiltup = New Global.System.Data.DataColumn("Builtup", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBuiltup)
            Me.columnMPD_Path = New Global.System.Data.DataColumn("MPD_Path", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMPD_Path)
            Me.columnLegal_Address = New Global.System.Data.DataColumn("Legal_Address", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLegal_Address)
            Me.columnSite_ContactNo = New Global.System.Data.DataColumn("Site_ContactNo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSite_ContactNo)
            Me.columnPlot_Specification = New Global.System.Data.DataColumn("Plot_Specification", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPlot_Specification)
            Me.columnJob_No = New Global.System.Data.DataColumn("Job_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnJob_No)
            Me.columnCST_No = New Global.System.Data.DataColumn("CST_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCST_No)
            Me.columnVAT_No = New Global.System.Data.DataColumn("VAT_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnVAT_No)
            Me.columnECC_No = New Global.System.Data.DataColumn("ECC_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnECC_No)
            Me.columnBuiltup_Area = New Global.System.Data.DataColumn("Builtup_Area", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBuiltup_Area)
            Me.columnSaleable_Area = New Global.System.Data.DataColumn("Saleable_Area", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSaleable_Area)
            Me.columnCarpet_Area = New Global.System.Data.DataColumn("Carpet_Area", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCarpet_Area)
            Me.columnTDR_Area = New Global.System.Data.DataColumn("TDR_Area", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTDR_Area)
            Me.columnProjCat_Id1 = New Global.System.Data.DataColumn("ProjCat_Id1", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProjCat_Id1)
            Me.columnProjCat_Id2 = New Global.System.Data.DataColumn("ProjCat_Id2", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProjCat_Id2)
            Me.columnPlot_Area = New Global.System.Data.DataColumn("Plot_Area", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPlot_Area)
            Me.columnFSI = New Global.System.Data.DataColumn("FSI", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFSI)
            Me.columnProjSanction_Date = New Global.System.Data.DataColumn("ProjSanction_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProjSanction_Date)
            Me.columnProjSanction_No = New Global.System.Data.DataColumn("ProjSanction_No", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnProjSanction_No)
            Me.columnFinish_Date = New Global.System.Data.DataColumn("Finish_Date", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFinish_Date)
            Me.columnLocation_Id = New Global.System.Data.DataColumn("Location_Id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLocation_Id)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnProjno}, true))
            Me.columnCompany_No.AllowDBNull = false
            Me.columnLib_No.AllowDBNull = false
            Me.columnProjno.AllowDBNull = false
            Me.columnProjno.Unique = true
            Me.columnProjnm.MaxLength = 40
            Me.columnAddress.MaxLength = 500
            Me.columnEngineer_In_Charge.MaxLength = 30
            Me.columnSchedule_Type.MaxLength = 1
            Me.columnArchitect1.MaxLength = 50
            Me.columnArchitect2.MaxLength = 50
            Me.columnStructural1.MaxLength = 50
            Me.columnStructural2.MaxLength = 50
            Me.columnLegal_Adv.MaxLength = 50
            Me.columnMPD_Path.MaxLength = 200
            Me.columnLegal_Address.MaxLength = 500
            Me.columnSite_ContactNo.MaxLength = 50
            Me.columnPlot_Specification.MaxLength = 1000
            Me.columnJob_No.MaxLength = 30
            Me.columnCST_No.MaxLength = 20
            Me.columnVAT_No.MaxLength = 20
            Me.columnECC_No.MaxLength = 20
            Me.columnProjSanction_No.MaxLength = 30
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewProjectRow() As ProjectRow
            Return CType(Me.NewRow,ProjectRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ProjectRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProjectRow)
        End Function
        
    End Class
    
End Class
