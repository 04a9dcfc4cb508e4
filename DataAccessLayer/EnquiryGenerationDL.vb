''' <summary>
''' Wraps the stored procedures for labour enquiries, floating enquiries to contractors, quotations
''' and quotation comparisons, so callers can read DataSets and save records without writing SQL.
''' Each method builds a fresh SQLHelper and a name-to-value parameter dictionary. It then either
''' fetches every result set through GetMultipleResultSets or runs a write through
''' ExecuteStoredProcedure. The class has no fields, so no state carries over between calls. Saves
''' form parent-then-child chains: a header save returns an id that the matching detail save takes,
''' and an enquiry detail id feeds the link save.
''' </summary>
Public Class EnquiryGenerationDL

    ''' <summary>
    ''' Returns all result sets of the enquiry generation procedure for one project, labour category
    ''' and task tree, filtered by two separate date windows: requirement and requisition. The
    ''' procedure name is prefixed with Catalog.Contracting and two dots, so SQL Server resolves it
    ''' in that database under the default schema, whatever database the connection starts in.
    ''' </summary>
    Public Function GetLabourEnquiryDetails(ByVal PROJNO As Integer, ByVal LabCat_Id As Integer, ByVal Task_TreeId As String,
                                            ByVal FromDateRequirement As DateTime, ByVal ToDateRequirement As DateTime, ByVal FromDateRequisition As DateTime, ByVal ToDateRequisition As DateTime, ByVal GUID As Integer) As DataSet

        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)

        inParams.Add("@PROJNO ", PROJNO)
        inParams.Add("@Tree_id ", Task_TreeId)
        ' The labour number is always sent as 0, so callers of this method cannot narrow the query
        ' to a single labour item.
        inParams.Add("@Labour_No ", 0)
        inParams.Add("@LCatId ", LabCat_Id)
        inParams.Add("@RequirementFromDate ", FromDateRequirement)
        inParams.Add("@RequirementToDate", ToDateRequirement)
        inParams.Add("@RequisitionFromDate", FromDateRequisition)
        inParams.Add("@RequisitionToDate", ToDateRequisition)
        inParams.Add("@GUID ", GUID)

        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetLabourEnquiryGeneration", inParams, Nothing)
        Return ds
    End Function

    ''' <summary>
    ''' Saves an enquiry header and returns its id. Enquiry_Id is added as an input and also named
    ''' as an output, so the same dictionary key carries the caller's id in and whatever the
    ''' procedure reports back out.
    ''' </summary>
    Public Function SubmitEnquiryHeader(ByVal Enquiry_Id As Integer, ByVal Lib_Id As Integer, ByVal Project_Id As Integer, ByVal Enquiry_No As String,
                                        ByVal Enquiry_Date As DateTime, ByVal Expiry_Date As DateTime, ByVal Due_Date As DateTime, ByVal Status As Integer, ByVal Remark As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim OutPutParam As List(Of String)
        Dim inParams As New Dictionary(Of String, Object)
        OutPutParam = New List(Of String)

        inParams.Add("@Enquiry_Id", Enquiry_Id)
        inParams.Add("@Lib_Id", Lib_Id)
        inParams.Add("@Project_Id", Project_Id)
        inParams.Add("@Enquiry_Date", Enquiry_Date)
        inParams.Add("@Enquiry_No", Enquiry_No)
        inParams.Add("@Expiry_Date", Expiry_Date)
        inParams.Add("@Due_Date", Due_Date)
        inParams.Add("@Status", Status)
        inParams.Add("@Remark", Remark)

        ' Output names must match the dictionary keys exactly, because the result is looked up by
        ' key after the call.
        OutPutParam.Add("@Enquiry_Id")
        OutPutParam.Add("@Enquiry_No")

        ' This write has no Catalog prefix, so the procedure resolves in the connection's current
        ' database rather than in Catalog.Contracting like the reads in this class.
        objSqlHelper.ExecuteStoredProcedure("SP_Web_EnquiryHeaderWeb_InsertUpdate", inParams, OutPutParam)
        ' The return is whatever the dictionary holds under @Enquiry_Id after execution. Val turns
        ' a number or numeric text into a Double and CInt rounds it, so "57" becomes 57. Only the
        ' id is returned; any @Enquiry_No value written back stays in this local dictionary.
        Return CInt(Val(inParams("@Enquiry_Id")))
    End Function

    Public Function SubmitEnquiryDetails(ByVal EnquiryDetail_Id As Integer, ByVal Enquiry_Id As Integer, ByVal Labour_No As Integer,
                                         ByVal Qty As Decimal, ByVal Specifications As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim OutPutParam As New List(Of String)
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Enquiry_Id", Enquiry_Id)
        inParams.Add("@EnquiryDetail_Id", EnquiryDetail_Id)
        inParams.Add("@Labour_No", Labour_No)
        inParams.Add("@Qty", Qty)
        inParams.Add("@Specifications", Specifications)
        OutPutParam.Add("@EnquiryDetail_Id")
        objSqlHelper.ExecuteStoredProcedure("SP_Web_EnquiryDetailWeb_InsertUpdate", inParams, OutPutParam)
        Return CInt(Val(inParams("@EnquiryDetail_Id")))
    End Function

    ''' <summary>
    ''' Attaches a row, identified by a Row_Type and Row_Id pair, with a quantity, to an enquiry
    ''' line. Nothing is read back, so the function returns 0 on every call that does not throw.
    ''' </summary>
    Public Function SubmitEnquiryDetailLinks(ByVal EnquiryDetail_Id As Integer, ByVal Row_Type As Integer, ByVal Row_Id As Integer, ByVal Qty As Decimal) As Integer
        Dim objSQLHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@EnquiryDetail_Id", EnquiryDetail_Id)
        inParams.Add("@Row_Type", Row_Type)
        inParams.Add("@Row_Id", Row_Id)
        inParams.Add("@Qty", Qty)
        objSQLHelper.ExecuteStoredProcedure("SP_Web_EnquiryDetailLink_InsertUpdate", inParams, Nothing)
        Return 0
    End Function

    ''' <summary>
    ''' Lists enquiry numbers for one Lib_No. The DataSet holds however many tables the procedure
    ''' returns.
    ''' </summary>
    Public Function GetEnquiryNos(ByVal Lib_No As Integer) As DataSet
        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)

        inParams.Add("@Lib_No ", Lib_No)
        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetEnquiryNos", inParams, Nothing)
        Return ds
    End Function

    ''' <summary>
    ''' Feeds the enquiry browse. LabourIds travels as one string, so any list of ids must already
    ''' be joined in the form the procedure parses. Mode and DateFor are passed through unchanged,
    ''' and their effect is decided inside the procedure.
    ''' </summary>
    Public Function GetEnquiryBrowse(ByVal Lib_No As Integer, ByVal Project_Id As Integer, ByVal Contractor_Id As Integer,
                                     ByVal LabourCat_Id As Integer, ByVal LabourIds As String, ByVal Enquiry_Id As Integer, ByVal Tree_id As String, ByVal Mode As Integer, ByVal DateFor As Integer, ByVal from_date As DateTime, ByVal To_Date As DateTime) As DataSet
        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@LibNo", Lib_No)
        inParams.Add("@Project_Id", Project_Id)
        inParams.Add("@Contractor_Id", Contractor_Id)
        inParams.Add("@LabourCat_Id", LabourCat_Id)
        inParams.Add("@LabourIds", LabourIds)
        inParams.Add("@Enquiry_Id", Enquiry_Id)
        inParams.Add("@Tree_id", Tree_id)
        inParams.Add("@Mode", Mode)
        inParams.Add("@DateFor", DateFor)
        inParams.Add("@From_Date ", from_date)
        inParams.Add("@To_Date ", To_Date)

        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetEnquiryBrowse", inParams, Nothing)
        Return ds
    End Function

    ''' <summary>
    ''' Fetches contractors for floating an enquiry. Page and Pagesize go straight to the procedure,
    ''' so any paging happens there and this method counts no rows.
    ''' </summary>
    Public Function GetEnquiryFloat(ByVal Enquiry_id As Integer, ByVal GUID As Integer, ByVal Page As Integer, ByVal Pagesize As Integer) As DataSet
        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)

        inParams.Add("@Enquiry_id", Enquiry_id)
        inParams.Add("@GUID ", GUID)
        inParams.Add("@Page", Page)
        inParams.Add("@Pagesize", Pagesize)
        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetContractorForEnqFloat", inParams, Nothing)
        Return ds
    End Function

    ''' <summary>
    ''' Records that an enquiry was floated. Both a single Contractor_Id and a Contractor_Ids string
    ''' are sent, and the procedure decides how to use them. SMS_Sent and Email_Sent are Integers,
    ''' not Booleans. The function returns 0 after any call that does not throw.
    ''' </summary>
    Public Function SubmitEnquiryFloat(ByVal Enquiry_Id As Integer, ByVal Contractor_Id As Integer, ByVal Float_Date As DateTime,
                                       ByVal SMS_Sent As Integer, ByVal Email_Sent As Integer, ByVal Quote_Id As Integer, ByVal User_Id As String, ByVal Guid As Integer, ByVal Contractor_Ids As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Enquiry_Id", Enquiry_Id)
        inParams.Add("@Contractor_Id", Contractor_Id)
        inParams.Add("@Float_Date", Float_Date)
        inParams.Add("@SMS_Sent", SMS_Sent)
        inParams.Add("@Email_Sent", Email_Sent)
        inParams.Add("@Quote_Id", Quote_Id)
        inParams.Add("@User_Id", User_Id)
        inParams.Add("@GUID", Guid)
        inParams.Add("@Contractor_Ids", Contractor_Ids)
        objSqlHelper.ExecuteStoredProcedure("SP_Web_EnquiryFloat_Insert", inParams, Nothing)
        Return 0
    End Function

    ''' <summary>
    ''' Reads contractors for an enquiry, filtered by labour category, contractor id and contractor
    ''' type, with all result sets kept in the DataSet.
    ''' </summary>
    Public Function GetContractorBylabCont(ByVal Enquiry_id As Integer, ByVal LabCat1_id As Integer, ByVal Contractor_Id As Integer, ByVal Contractor_type As Integer, ByVal GUID As Integer) As DataSet

        Dim ds As New DataSet
        Dim objsqlhelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Enquiry_id", Enquiry_id)
        inParams.Add("@LabCat1_id", LabCat1_id)
        inParams.Add("@Contractor_Id", Contractor_Id)
        inParams.Add("@Contractor_type", Contractor_type)
        inParams.Add("@GUID", GUID)

        ds = objsqlhelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetContractorByLabCont", inParams, Nothing)
        Return ds
    End Function

    Public Function GetEnquiryAndQuotationDetails(ByVal Lib_ID As Integer, ByVal Contractor_Id As Integer, ByVal Enquiry_ID As Integer, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal GUID As Integer) As DataSet
        Dim ds As New DataSet
        Dim objsqlhelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Lib_ID", Lib_ID)
        inParams.Add("@Contractor_Id", Contractor_Id)
        inParams.Add("@Enquiry_ID", Enquiry_ID)
        inParams.Add("@from", FromDate)
        inParams.Add("@to", ToDate)
        inParams.Add("@GUID", GUID)
        ds = objsqlhelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetEnquiryAndQuotationDetails", inParams, Nothing)
        Return ds
    End Function

    ''' <summary>
    ''' Reads the quotation data for one enquiry from the Catalog.Contracting database, together
    ''' with the caller's GUID value.
    ''' </summary>
    Public Function GetQuotationDetails(ByVal EnquiryID As Integer, ByVal GUID As Integer) As DataSet
        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@EnquiryID", EnquiryID)
        inParams.Add("@GUID", GUID)
        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..sp_Web_GetQuotationDetails", inParams, Nothing)
        Return ds
    End Function

    Public Function SubmitQuotationHeader(ByVal Quote_Id As Integer, ByVal Contractor_Id As Integer, ByVal Quote_No As String, ByVal Quote_Date As DateTime,
                                          ByVal Valid_Till As DateTime, ByVal Completion_Date As DateTime, ByVal Enquiry_id As Integer, ByVal Header_Status As Integer,
                                          ByVal Advance_Per As Decimal, ByVal Wo_TypeId As Integer, ByVal Lib_No As Integer, ByVal Remark As String,
                                          ByVal UserName As String, ByVal CompName As String, ByVal Guid As Integer) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim OutPutParam As List(Of String)
        Dim inParams As New Dictionary(Of String, Object)
        OutPutParam = New List(Of String)
        inParams.Add("@Quote_Id", Quote_Id)
        inParams.Add("@Contractor_Id", Contractor_Id)
        inParams.Add("@Quote_No", Quote_No)
        inParams.Add("@Quote_Date", Quote_Date)
        inParams.Add("@Valid_Till", Valid_Till)
        inParams.Add("@Completion_Date", Completion_Date)
        inParams.Add("@Enquiry_id", Enquiry_id)
        inParams.Add("@Header_Status", Header_Status)
        inParams.Add("@Advance_Per", Advance_Per)
        inParams.Add("@Wo_TypeId", Wo_TypeId)
        inParams.Add("@Lib_No", Lib_No)
        inParams.Add("@Remark", Remark)
        inParams.Add("@UserName", UserName)
        inParams.Add("@CompName", CompName)
        inParams.Add("@GUID", Guid)

        OutPutParam.Add("@Quote_Id")
        objSqlHelper.ExecuteStoredProcedure("SP_Web_ContQuotationHeaderInsert", inParams, OutPutParam)
        Return CInt(Val(inParams("@Quote_Id")))
    End Function


    Public Function SubmitQuotationDetail(ByVal Quote_Id As Integer, ByVal EnquiryDetail_Id As Integer, ByVal Labour_Id As Integer, ByVal Unit_Id As Integer,
                                          ByVal Qty As Decimal, ByVal Rate As Decimal, ByVal Discount As Decimal, ByVal TaxScheme_Id As Integer, ByVal QuotationDetail_ID As Integer,
                                          ByVal Tax_Amount As Decimal, ByVal Retaintion As Decimal, ByVal PST_Id As Integer, ByVal Detail_Status As Integer, ByVal Specification As String,
                                          ByVal Remark As String, ByVal Credit_Days As Integer, ByVal UserName As String, ByVal CompName As String, ByVal Ref_Id As Integer) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim OutPutParam As List(Of String)
        Dim inParams As New Dictionary(Of String, Object)
        OutPutParam = New List(Of String)
        inParams.Add("@Quote_Id", Quote_Id)
        inParams.Add("@EnquiryDetail_Id", EnquiryDetail_Id)
        inParams.Add("@Labour_Id", Labour_Id)
        inParams.Add("@Unit_Id", Unit_Id)
        inParams.Add("@Qty", Qty)
        inParams.Add("@Rate", Rate)
        inParams.Add("@Discount", Discount)
        inParams.Add("@TaxScheme_Id", TaxScheme_Id)
        inParams.Add("@QuotationDetail_ID", QuotationDetail_ID)
        inParams.Add("@Tax_Amount", Tax_Amount)
        inParams.Add("@Retaintion", Retaintion)
        inParams.Add("@PST_Id", PST_Id)
        inParams.Add("@Detail_Status", Detail_Status)
        inParams.Add("@Specification", Specification)
        inParams.Add("@Remark", Remark)
        inParams.Add("@Credit_Days", Credit_Days)
        inParams.Add("@UserName", UserName)
        inParams.Add("@CompName", CompName)
        inParams.Add("@Ref_Id", Ref_Id)
        ' Rev_Date is set here, not by the caller, to today's date at midnight taken from the
        ' application server's clock. For example, a call at 17:40 sends today's date with time
        ' 00:00.
        inParams.Add("@Rev_Date", Now.Date)

        OutPutParam.Add("@QuotationDetail_ID")
        objSqlHelper.ExecuteStoredProcedure("SP_Web_ContQuotationDetailInsert", inParams, OutPutParam)
        Return CInt(Val(inParams("@QuotationDetail_ID")))
    End Function

    ''' <summary>
    ''' Only reads: it returns the quotation view result sets for one quotation id and GUID.
    ''' </summary>
    Public Function SetQuoteView(ByVal Quot_Id As Integer, ByVal GUID As Integer) As DataSet
        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Quot_Id", Quot_Id)
        inParams.Add("@GUID", GUID)

        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..sp_Web_GetQuotationDetailsView", inParams, Nothing)
        Return ds
    End Function

    ''' <summary>
    ''' Returns the quotation header browse for one page. LabourId is typed as String while
    ''' LabourCat is an Integer. pageindex and pagesize go to the procedure, which runs without a
    ''' Catalog prefix in the connection's current database.
    ''' </summary>
    Public Function GetQuotationBrowseDetail(ByVal lib_no As Integer, ByVal Enquiry_id As Integer, ByVal Contractor_Id As Integer, ByVal LabourCat As Integer, ByVal LabourId As String, ByVal fromdate As DateTime, ByVal todate As DateTime, ByVal pageindex As Integer, ByVal pagesize As Integer, ByVal GUID As Integer) As DataSet
        Dim ds As DataSet
        Dim dt As DataTable
        Dim objSqlHelper As New SQLHelper
        ds = New DataSet
        dt = New DataTable
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Lib_No", lib_no)
        inParams.Add("@Enquiry_id", Enquiry_id)
        inParams.Add("@Contractor_Id", Contractor_Id)
        inParams.Add("@LabourCategory_Id", LabourCat)
        inParams.Add("@Labour_Id", LabourId)
        inParams.Add("@From_Date ", fromdate)
        inParams.Add("@To_Date", todate)
        inParams.Add("@GUID", GUID)
        inParams.Add("@PageIndex", pageindex)
        inParams.Add("@PageSize", pagesize)
        ds = objSqlHelper.GetMultipleResultSets("SP_Web_GetQuotationHeaderBrowse", inParams, Nothing)
        Return ds
    End Function

    ''' <summary>
    ''' Lists quotation numbers for one project from the Catalog.Contracting database.
    ''' </summary>
    Public Function GetQuotationNo(ByVal Project_Id As Integer) As DataSet
        Dim ds As New DataSet
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Project_id", Project_Id)

        ds = objSqlHelper.GetMultipleResultSets(Catalog.Contracting & "..Sp_Web_GetQuotationNoFromProject", inParams, Nothing)
        Return ds
    End Function

    Public Function GetQuotDetailsForCompare(ByVal lib_no As Integer, ByVal proj_id As Integer, ByVal Enquiryid As Integer, ByVal LabourCatids As String, ByVal fromdate As DateTime, ByVal todate As DateTime, ByVal Quotation_Id As Integer) As DataSet
        Dim ds As DataSet
        Dim dt As DataTable
        Dim objSqlHelper As New SQLHelper
        ds = New DataSet
        dt = New DataTable
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Lib_No", lib_no)
        inParams.Add("@Enquiry_Id", Enquiryid)
        inParams.Add("@LabourCategory_Ids", LabourCatids)
        inParams.Add("@From_Date ", fromdate)
        inParams.Add("@To_Date", todate)
        inParams.Add("@QuotCompare_Id", Quotation_Id)
        ds = objSqlHelper.GetMultipleResultSets("SP_Web_GetQuotDetailsForComaprison", inParams, Nothing)
        Return ds
    End Function

    ''' <summary>
    ''' QuoteDetail_Id is a String, so the quotation detail id or ids go in as one text value in
    ''' whatever form the procedure parses.
    ''' </summary>
    Public Function GetQuotCompareDetails(ByVal QuoteDetail_Id As String, ByVal Guid As Integer) As DataSet
        Dim ds As DataSet
        Dim dt As DataTable
        Dim objSqlHelper As New SQLHelper
        ds = New DataSet
        dt = New DataTable
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Quotedetail_Id", QuoteDetail_Id)
        inParams.Add("@GUID", Guid)
        ds = objSqlHelper.GetMultipleResultSets("SP_GetQuotationCompareDetails_QuotIDWise", inParams, Nothing)

        Return ds
    End Function


    Public Function InsertUpdatedQuotationComaprisonHeader(ByVal QuotComp_Id As Integer, ByVal Proj_Id As Integer, ByVal Compare_date As DateTime, ByVal Status As Integer, ByVal Remark As String, ByVal User_Name As String, ByVal Comp_Name As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim OutPutParam As List(Of String)
        Dim inParams As New Dictionary(Of String, Object)
        OutPutParam = New List(Of String)
        inParams.Add("@QuotComp_Id", QuotComp_Id)
        inParams.Add("@Proj_Id", Proj_Id)
        inParams.Add("@Compare_date ", Compare_date)
        inParams.Add("@Status", Status)
        inParams.Add("@Remark", Remark)
        inParams.Add("@User_Name", User_Name)
        inParams.Add("@Comp_Name", Comp_Name)

        OutPutParam.Add("@QuotComp_Id")
        objSqlHelper.ExecuteStoredProcedure("SP_Web_QuotCompHeaderInsertUpdate", inParams, OutPutParam)
        Return CInt(Val(inParams("@QuotComp_Id")))
    End Function


    Public Function InsertUpdatedQuotationComaprisonDetails(ByVal QuotComp_Id As Integer, ByVal Contractor_Id As Integer, ByVal Labour_Id As Integer, ByVal Comparison_Qty As Decimal, ByVal Est_Amt As Decimal, ByVal QuotDetail_Id As Integer, ByVal QuotCompDetail_ID As Integer, ByVal Status As Integer, ByVal Approved_By As String, ByVal Approval_Date As DateTime, ByVal Revision_No As Integer, ByVal Revision_Date As DateTime, ByVal Token_Id As Integer, ByVal Remark As String, ByVal UserName As String, ByVal CompName As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim OutPutParam As List(Of String)
        Dim inParams As New Dictionary(Of String, Object)
        OutPutParam = New List(Of String)
        inParams.Add("@QuotComp_Id", QuotComp_Id)
        inParams.Add("@Contractor_Id", Contractor_Id)
        inParams.Add("@Labour_Id", Labour_Id)
        inParams.Add("@Comparison_Qty", Comparison_Qty)
        inParams.Add("@Est_Amt", Est_Amt)
        inParams.Add("@QuotDetail_Id", QuotDetail_Id)
        inParams.Add("@QuotCompDetail_ID", QuotCompDetail_ID)
        inParams.Add("@Status", Status)
        inParams.Add("@Approved_By", Approved_By)
        inParams.Add("@Approval_Date", Approval_Date)
        inParams.Add("@Revision_No", Revision_No)
        inParams.Add("@Revision_Date", Revision_Date)
        inParams.Add("@Token_Id ", Token_Id)
        inParams.Add("@Remark", Remark)
        inParams.Add("@User_Name", UserName)
        inParams.Add("@Comp_Name", CompName)

        OutPutParam.Add("@QuotCompDetail_ID")

        objSqlHelper.ExecuteStoredProcedure("SP_Web_QuotCompdetailsInsertUpdate", inParams, OutPutParam)
        Return CInt(Val(inParams("@QuotCompDetail_ID")))
    End Function


    ''' <summary>
    ''' Runs the comparison print procedure and returns ExecuteStoredProcedure's own Integer result
    ''' directly. The other writes here instead read an output parameter or return 0. No output
    ''' names are registered, so nothing is read back into the dictionary.
    ''' </summary>
    Public Function QuotationCompareDetails_QuotIDWisePrint(ByVal QuotComp_Id As Integer) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@QuotComp_Id", QuotComp_Id)

        Return objSqlHelper.ExecuteStoredProcedure("SP_GetQuotationCompareDetails_QuotIDWisePrint", inParams, Nothing)
    End Function

    ''' <summary>
    ''' Browses saved comparisons by project, contractor, labour item, comparison id and date range.
    ''' Proj_Id is taken as a String here, while other methods take project ids as Integer.
    ''' </summary>
    Public Function GetQuotCompareDetailsBrowse(ByVal Proj_Id As String, ByVal Contractor_Id As Integer, ByVal Labour_Id As Integer,
                                                ByVal QuotCompare_Id As Integer, ByVal From_Date As DateTime, ByVal To_Date As DateTime) As DataSet
        Dim ds As DataSet
        Dim dt As DataTable
        Dim objSqlHelper As New SQLHelper
        ds = New DataSet
        dt = New DataTable
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@Proj_Id", Proj_Id)
        inParams.Add("@Contractor_Id", Contractor_Id)
        inParams.Add("@Labour_Id", Labour_Id)
        inParams.Add("@QuotCompare_Id", QuotCompare_Id)
        inParams.Add("@From_Date", From_Date)
        inParams.Add("@To_Date ", To_Date)
        ds = objSqlHelper.GetMultipleResultSets("SP_Web_GetQuotCompareDetailsBrowse", inParams, Nothing)
        Return ds
    End Function

    Public Function ApproveQuotationComparison(ByVal QuotComp_Id As Integer, ByVal QuotCompDetail_ID As Integer, ByVal Approval_Date As DateTime, ByVal User_Name As String) As Integer
        Dim objSqlHelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@QuotComp_Id", QuotComp_Id)
        inParams.Add("@QuotCompDetail_ID", QuotCompDetail_ID)
        inParams.Add("@Status ", 1)
        inParams.Add("@Approved_By", User_Name)
        inParams.Add("@Approval_Date", Approval_Date)

        objSqlHelper.ExecuteStoredProcedure("SP_Web_ApproveQuotationCompare", inParams, Nothing)
        Return 0
    End Function

    ''' <summary>
    ''' Lists the contractors linked to one enquiry and returns the helper's DataSet directly,
    ''' without a local variable.
    ''' </summary>
    Public Function GetContractorListEnqWISE(ByVal EnquiryId As Integer, ByVal GUID As Integer) As DataSet
        Dim objSqlhelper As New SQLHelper
        Dim inParams As New Dictionary(Of String, Object)
        inParams.Add("@EnquiryId", EnquiryId)
        inParams.Add("@GUID", GUID)

        Return objSqlhelper.GetMultipleResultSets(Catalog.Contracting & "..SP_Web_GetContractorListEnqWISE", inParams, Nothing)
    End Function
End Class
