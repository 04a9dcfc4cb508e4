' Passes enquiry, quotation and comparison work straight to the data layer. Reads come back as the
' DataSet it returns, and saves return its Integer result. Every call is positional, so the
' argument order in each signature must match the data layer's. If two same-typed arguments, such
' as two DateTime or Decimal values, are swapped, they go through silently without any error. No
' object is kept between calls, and the class itself imposes no order of calls.
Imports DataAccessLayer

''' <summary>
''' Enquiries, quotations and quotation comparisons. Each method creates a new EnquiryGenerationDL
''' and passes its arguments through unchanged.
''' </summary>
Public Class EnquiryGenerationBL

    ''' <summary>
    ''' Takes two date ranges, a requirement pair and a requisition pair, and forwards all eight
    ''' values without checking that each from-date precedes its to-date.
    ''' </summary>
    Public Function GetLabourEnquiryDetails(ByVal PROJNO As Integer, ByVal LabCat_Id As Integer, ByVal Task_TreeId As String, ByVal FromDateRequirement As DateTime, ByVal ToDateRequirement As DateTime, ByVal FromDateRequisition As DateTime, ByVal ToDateRequisition As DateTime, ByVal GUID As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetLabourEnquiryDetails(PROJNO, LabCat_Id, Task_TreeId, FromDateRequirement, ToDateRequirement, FromDateRequisition, ToDateRequisition, GUID)
    End Function

    ''' <summary>
    ''' The three DateTime values go through unchecked, so Expiry_Date and Due_Date may arrive in
    ''' any order relative to Enquiry_Date.
    ''' </summary>
    Public Function SubmitEnquiryHeader(ByVal Enquiry_Id As Integer, ByVal Lib_Id As Integer, ByVal Project_Id As Integer, ByVal Enquiry_No As String, ByVal Enquiry_Date As DateTime, ByVal Expiry_Date As DateTime, ByVal Due_Date As DateTime, ByVal Status As Integer, ByVal Remark As String) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.SubmitEnquiryHeader(Enquiry_Id, Lib_Id, Project_Id, Enquiry_No, Enquiry_Date, Expiry_Date, Due_Date, Status, Remark)
    End Function

    ''' <summary>
    ''' Qty is a Decimal forwarded as given; zero or negative quantities are not rejected here.
    ''' </summary>
    Public Function SubmitEnquiryDetails(ByVal EnquiryDetail_Id As Integer, ByVal Enquiry_Id As Integer, ByVal Labour_No As Integer, ByVal Qty As Decimal, ByVal Specifications As String) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.SubmitEnquiryDetails(EnquiryDetail_Id, Enquiry_Id, Labour_No, Qty, Specifications)
    End Function

    ''' <summary>
    ''' Row_Type and Row_Id are forwarded together with Qty; this layer does not check that the pair
    ''' names an existing row.
    ''' </summary>
    Public Function SubmitEnquiryDetailLinks(ByVal EnquiryDetail_Id As Integer, ByVal Row_Type As Integer, ByVal Row_Id As Integer, ByVal Qty As Decimal) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.SubmitEnquiryDetailLinks(EnquiryDetail_Id, Row_Type, Row_Id, Qty)
    End Function

    ''' <summary>
    ''' The only filter is the library number.
    ''' </summary>
    Public Function GetEnquiryNos(ByVal Lib_No As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetEnquiryNos(Lib_No)
    End Function

    ''' <summary>
    ''' LabourIds and Tree_id are strings passed as is, so whatever list or path format they carry
    ''' is interpreted below this layer. Mode and DateFor are plain Integers with no range check.
    ''' </summary>
    Public Function GetEnquiryBrowse(ByVal Lib_No As Integer, ByVal Project_Id As Integer, ByVal Contractor_Id As Integer, ByVal LabourCat_Id As Integer, ByVal LabourIds As String, ByVal Enquiry_Id As Integer, ByVal Tree_id As String, ByVal Mode As Integer, ByVal DateFor As Integer, ByVal from_date As DateTime, ByVal To_Date As DateTime) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetEnquiryBrowse(Lib_No, Project_Id, Contractor_Id, LabourCat_Id, LabourIds, Enquiry_Id, Tree_id, Mode, DateFor, from_date, To_Date)
    End Function

    ''' <summary>
    ''' Takes both a single Contractor_Id and a Contractor_Ids string and forwards both. SMS_Sent
    ''' and Email_Sent are Integers, not Booleans.
    ''' </summary>
    Public Function SubmitEnquiryFloat(ByVal Enquiry_Id As Integer, ByVal Contractor_Id As Integer, ByVal Float_Date As DateTime, ByVal SMS_Sent As Integer, ByVal Email_Sent As Integer, ByVal Quote_Id As Integer, ByVal User_Id As String, ByVal Guid As Integer, ByVal Contractor_Ids As String) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.SubmitEnquiryFloat(Enquiry_Id, Contractor_Id, Float_Date, SMS_Sent, Email_Sent, Quote_Id, User_Id, Guid, Contractor_Ids)
    End Function

    ''' <summary>
    ''' Forwards the enquiry, labour category, contractor and contractor type together with GUID,
    ''' unchanged.
    ''' </summary>
    Public Function GetContractorBylabCont(ByVal Enquiry_id As Integer, ByVal LabCat1_id As Integer, ByVal Contractor_Id As Integer, ByVal Contractor_type As Integer, ByVal GUID As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetContractorBylabCont(Enquiry_id, LabCat1_id, Contractor_Id, Contractor_type, GUID)
    End Function

    ''' <summary>
    ''' FromDate and ToDate are DateTime values, so the caller must always supply a range; no empty
    ''' range can be expressed.
    ''' </summary>
    Public Function GetEnquiryAndQuotationDetails(ByVal Lib_ID As Integer, ByVal Contractor_Id As Integer, ByVal Enquiry_ID As Integer, ByVal FromDate As DateTime, ByVal ToDate As DateTime, ByVal GUID As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetEnquiryAndQuotationDetails(Lib_ID, Contractor_Id, Enquiry_ID, FromDate, ToDate, GUID)
    End Function

    ''' <summary>
    ''' Looks up by enquiry id and GUID only.
    ''' </summary>
    Public Function GetQuotationDetails(ByVal EnquiryID As Integer, ByVal GUID As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetQuotationDetails(EnquiryID, GUID)
    End Function

    ''' <summary>
    ''' Fifteen positional arguments, including three DateTime values in a row (Quote_Date,
    ''' Valid_Till, Completion_Date). Reordering any of them silently changes meaning. Advance_Per
    ''' is forwarded as given, with no range check.
    ''' </summary>
    Public Function SubmitQuotationHeader(ByVal Quote_Id As Integer, ByVal Contractor_Id As Integer, ByVal Quote_No As String, ByVal Quote_Date As DateTime, ByVal Valid_Till As DateTime, ByVal Completion_Date As DateTime, ByVal Enquiry_id As Integer, ByVal Header_Status As Integer, ByVal Advance_Per As Decimal, ByVal Wo_TypeId As Integer, ByVal Lib_No As Integer, ByVal Remark As String, ByVal UserName As String, ByVal CompName As String, ByVal Guid As Integer) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.SubmitQuotationHeader(Quote_Id, Contractor_Id, Quote_No, Quote_Date, Valid_Till, Completion_Date, Enquiry_id, Header_Status, Advance_Per, Wo_TypeId, Lib_No, Remark, UserName, CompName, Guid)
    End Function

    ''' <summary>
    ''' Nineteen positional arguments. Qty, Rate, Discount, Tax_Amount and Retaintion are all
    ''' Decimal, so a misordered call still compiles. Tax_Amount is supplied by the caller and is
    ''' not computed from Rate or Qty here.
    ''' </summary>
    Public Function SubmitQuotationDetail(ByVal Quote_Id As Integer, ByVal EnquiryDetail_Id As Integer, ByVal Labour_Id As Integer, ByVal Unit_Id As Integer, ByVal Qty As Decimal, ByVal Rate As Decimal, ByVal Discount As Decimal, ByVal TaxScheme_Id As Integer, ByVal QuotationDetail_ID As Integer, ByVal Tax_Amount As Decimal, ByVal Retaintion As Decimal, ByVal PST_Id As Integer, ByVal Detail_Status As Integer, ByVal Specification As String, ByVal Remark As String, ByVal Credit_Days As Integer, ByVal UserName As String, ByVal CompName As String, ByVal Ref_Id As Integer) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.SubmitQuotationDetail(Quote_Id, EnquiryDetail_Id, Labour_Id, Unit_Id, Qty, Rate, Discount, TaxScheme_Id, QuotationDetail_ID, Tax_Amount, Retaintion, PST_Id, Detail_Status, Specification, Remark, Credit_Days, UserName, CompName, Ref_Id)
    End Function

    ''' <summary>
    ''' Returns the DataSet the data layer gives for Quot_Id and GUID.
    ''' </summary>
    Public Function SetQuoteView(ByVal Quot_Id As Integer, ByVal GUID As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.SetQuoteView(Quot_Id, GUID)
    End Function

    ''' <summary>
    ''' pageindex and pagesize are forwarded without bounds checks, so zero or negative values reach
    ''' the data layer unchanged.
    ''' </summary>
    Public Function GetQuotationBrowseDetail(ByVal lib_no As Integer, ByVal Enquiry_id As Integer, ByVal Contractor_Id As Integer, ByVal LabourCat As Integer, ByVal LabourId As String, ByVal fromdate As DateTime, ByVal todate As DateTime, ByVal pageindex As Integer, ByVal pagesize As Integer, ByVal GUID As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetQuotationBrowseDetail(lib_no, Enquiry_id, Contractor_Id, LabourCat, LabourId, fromdate, todate, pageindex, pagesize, GUID)
    End Function

    ''' <summary>
    ''' Filters by project id alone.
    ''' </summary>
    Public Function GetQuotationNo(ByVal Project_Id As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetQuotationNo(Project_Id)
    End Function

    ''' <summary>
    ''' LabourCatids is a String, so several categories travel in one value; Quotation_Id is a
    ''' single Integer.
    ''' </summary>
    Public Function GetQuotDetailsForCompare(ByVal lib_no As Integer, ByVal proj_id As Integer, ByVal Enquiryid As Integer, ByVal LabourCatids As String, ByVal fromdate As DateTime, ByVal todate As DateTime, ByVal Quotation_Id As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetQuotDetailsForCompare(lib_no, proj_id, Enquiryid, LabourCatids, fromdate, todate, Quotation_Id)
    End Function

    ''' <summary>
    ''' QuoteDetail_Id is a String here, unlike the Integer detail ids elsewhere in this class.
    ''' </summary>
    Public Function GetQuotCompareDetails(ByVal QuoteDetail_Id As String, ByVal Guid As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetQuotCompareDetails(QuoteDetail_Id, Guid)
    End Function

    ''' <summary>
    ''' Returns the data layer's Integer for the comparison header.
    ''' </summary>
    Public Function InsertUpdatedQuotationComaprisonHeader(ByVal QuotComp_Id As Integer, ByVal Proj_Id As Integer, ByVal Compare_date As DateTime, ByVal Status As Integer, ByVal Remark As String, ByVal User_Name As String, ByVal Comp_Name As String) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.InsertUpdatedQuotationComaprisonHeader(QuotComp_Id, Proj_Id, Compare_date, Status, Remark, User_Name, Comp_Name)
    End Function

    ''' <summary>
    ''' Approval_Date and Revision_Date are DateTime, a value type. A caller must therefore pass
    ''' some date even for a detail that is not yet approved or revised.
    ''' </summary>
    Public Function InsertUpdatedQuotationComaprisonDetails(ByVal QuotComp_Id As Integer, ByVal Contractor_Id As Integer, ByVal Labour_Id As Integer, ByVal Comparison_Qty As Decimal, ByVal Est_Amt As Decimal, ByVal QuotDetail_Id As Integer, ByVal QuotCompDetail_ID As Integer, ByVal Status As Integer, ByVal Approved_By As String, ByVal Approval_Date As DateTime, ByVal Revision_No As Integer, ByVal Revision_Date As DateTime, ByVal Token_Id As Integer, ByVal Remark As String, ByVal UserName As String, ByVal CompName As String) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.InsertUpdatedQuotationComaprisonDetails(QuotComp_Id, Contractor_Id, Labour_Id, Comparison_Qty, Est_Amt, QuotDetail_Id, QuotCompDetail_ID, Status, Approved_By, Approval_Date, Revision_No, Revision_Date, Token_Id, Remark, UserName, CompName)
    End Function

    ''' <summary>
    ''' Returns an Integer rather than a DataSet, taking only the comparison id.
    ''' </summary>
    Public Function QuotationCompareDetails_QuotIDWisePrint(ByVal QuotComp_Id As Integer) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.QuotationCompareDetails_QuotIDWisePrint(QuotComp_Id)
    End Function

    ''' <summary>
    ''' Proj_Id is a String here, while the other ids stay Integer.
    ''' </summary>
    Public Function GetQuotCompareDetailsBrowse(ByVal Proj_Id As String, ByVal Contractor_Id As Integer, ByVal Labour_Id As Integer, ByVal QuotCompare_Id As Integer, ByVal From_Date As DateTime, ByVal To_Date As DateTime) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetQuotCompareDetailsBrowse(Proj_Id, Contractor_Id, Labour_Id, QuotCompare_Id, From_Date, To_Date)
    End Function

    ''' <summary>
    ''' Approves by comparison header id and detail id together, with the approval date and user
    ''' name supplied by the caller.
    ''' </summary>
    Public Function ApproveQuotationComparison(ByVal QuotComp_Id As Integer, ByVal QuotCompDetail_ID As Integer, ByVal Approval_Date As DateTime, ByVal User_Name As String) As Integer
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.ApproveQuotationComparison(QuotComp_Id, QuotCompDetail_ID, Approval_Date, User_Name)
    End Function

    ''' <summary>
    ''' Looks up by enquiry id and GUID.
    ''' </summary>
    Public Function GetContractorListEnqWISE(ByVal EnquiryId As Integer, ByVal GUID As Integer) As DataSet
        Dim objEnquiryGenerationDL As New EnquiryGenerationDL
        Return objEnquiryGenerationDL.GetContractorListEnqWISE(EnquiryId, GUID)
    End Function

End Class
