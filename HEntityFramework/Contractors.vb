''' <summary>
''' One contractor as ContractorDL reads and saves it (SP_Web_GetContractorDetails,
''' SP_Contractor_InsertUpdate). Dates left unset read as Date.MinValue.
''' </summary>
Public Class Contractors
    ''' <summary>
    ''' Integer, Double and Date members are value types, so any of them left unset holds 0 or
    ''' Date.MinValue, while String members stay Nothing.
    ''' </summary>
    Public Property ContractorNo As Integer
    Public Property ContractorName As String
    Public Property OfficePhNo As String
    Public Property FaxNo As String
    Public Property OfficeAddress As String
    Public Property ResiAddress As String
    Public Property ResiPhNo As String
    Public Property MobileNo As String
    Public Property Email As String
    Public Property Website As String
    Public Property CSTNo As String
    Public Property LSTNo As String
    Public Property Category1 As Integer
    Public Property Category2 As Integer
    Public Property CreditCapacity As Double
    Public Property Grading As String
    Public Property PANNo As String
    Public Property RegDate As Date
    Public Property ContactPerson1 As String
    Public Property ContactPerson2 As String
    Public Property PhoneNo1 As String
    Public Property PhoneNo2 As String
    Public Property GroupID As Integer
    Public Property WCTNo As String
    Public Property ShopActNo As String
    Public Property ShopActExpDate As Date
    Public Property Status As Integer
    Public Property Status_Remarks As String
    Public Property ExciseCommisionRate As String
    Public Property ServiceTaxNature As String
    Public Property ServiceTaxType As String
    Public Property ServiceTaxAssesse As String
    Public Property ECCNo As String
    Public Property OrganizationType As Integer
    Public Property LBTNO As String
    Public Property TANNO As String
    Public Property STExempAvail As Integer
    Public Property STNotification As String
    Public Property PFCode As String
    Public Property ESIC As String
    Public Property LWN As String
    Public Property PTRC As String
    Public Property PTEC As String
    Public Property firmtype As Integer
    Public Property CLlicence As String
    Public Property BOCW As String
    Public Property Web As Integer
End Class

''' <summary>
''' State-wise GST registrations of one contractor, posted by the page as JSON. Each detail row is
''' saved under Ref_Id and User_Name.
''' </summary>
Public Class ContractorGST
    ''' <summary>
    ''' Ref_Id and User_Name apply to the whole posted set, because the detail rows carry no
    ''' contractor number or user of their own.
    ''' </summary>
    Public Property Ref_Id As Integer
    Public Property User_Name As String
    ''' <summary>
    ''' The initializer gives a new ContractorGST an empty list rather than Nothing, so rows can be
    ''' added or looped over without a null check.
    ''' </summary>
    Public Property lstGstDtl As New List(Of ContractorMasterGstDtl)
End Class

''' <summary>
''' One state's row inside ContractorGST.lstGstDtl. Flags such as Registered, Composit and Status
''' are Integers, not Booleans, so callers compare them with numbers.
''' </summary>
Public Class ContractorMasterGstDtl
    Public Property Ref_Type As Integer
    Public Property State_Id As Integer
    Public Property Registered As Integer
    Public Property Composit As Integer
    Public Property Reg_No As String
    ''' <summary>
    ''' Reg_date is a Date value, so a row posted without a registration date holds Date.MinValue
    ''' rather than Nothing.
    ''' </summary>
    Public Property Reg_date As Date
    Public Property Remark As String
    Public Property Status As Integer
    Public Property Address As String
End Class

''' <summary>
''' One offline merge: intContractorTobeMerge is merged into intContractorMergeInto.
''' </summary>
Public Class ContractorMergeOffline
    ''' <summary>
    ''' Both sides are contractor numbers, and the user and host names travel with the request.
    ''' </summary>
    Public Property intContractorTobeMerge As Integer
    Public Property intContractorMergeInto As Integer
    Public Property strUserName As String
    Public Property strHostName As String
End Class

''' <summary>
''' Account links of a contractor, posted by the page as JSON and saved by AccLinkDL.
''' </summary>
Public Class AccountLinkages
    ''' <summary>
    ''' Every member is an Integer, so on a new instance any link that is not set reads as 0 rather
    ''' than as missing.
    ''' </summary>
    Public Property type As Integer
    Public Property Ref As Integer
    Public Property Acnt_no As Integer
    Public Property CrAcnt_no As Integer
    Public Property Proj As Integer
    Public Property STACNO As Integer
    Public Property ECACNO As Integer
    Public Property WCT_Account_No As Integer
    Public Property Project_Id As Integer
    Public Property Retaintion_Acnt As Integer
    Public Property Contno As Integer
End Class
