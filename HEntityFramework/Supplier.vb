''' <summary>
''' Carries one supplier record as plain get/set pairs over private fields, with no validation,
''' conversion or cross-field rules. Each setter stores the value exactly as given, and each getter
''' returns it unchanged. No member reads another, so there is no call order to respect. Pairs such
''' as Org_Type and OrgType are stored separately and never kept in step. Unset Integer and Decimal
''' members read as 0, Boolean as False, Date as Date.MinValue and String as Nothing.
''' </summary>
Public Class Supplier
    ''' <summary>
    ''' Each private field below backs exactly one property whose name matches the field's suffix,
    ''' except intNoOfEmp and intPrSupplier, whose properties are NoOfEmployee and PrimarySupplier.
    ''' </summary>
    Private intSuppno As Integer
    Private strSuppnm As String
    Private strPhoneoff As String
    Private strFaxno As String
    Private strAddressoff As String
    Private strAddressresi As String
    Private strPhoneresi As String
    Private strMobile As String
    Private strPager As String
    Private strCstno As String
    Private strLstno As String
    Private strAddressgodown As String
    Private strWeeklyoff As String
    ''' <summary>
    ''' Holds a Decimal despite its prefix and backs Creditcapacity, so any arithmetic on this value
    ''' works in Decimal rather than Double.
    ''' </summary>
    Private strCreditcapacity As Decimal
    Private strGrading As String
    Private strItno As String
    ''' <summary>
    ''' Stays Date.MinValue until Regidate is set, and that value is the only way to tell an unset
    ''' date from an assigned one.
    ''' </summary>
    Private dtRegidate As Date
    Private strOwnernm As String
    Private strEmail As String
    ''' <summary>
    ''' String form kept apart from intOrgType, the independent Integer behind OrgType; neither
    ''' setter updates the other.
    ''' </summary>
    Private strOrg_Type As String
    Private intVendorGroup_Id As Integer
    Private intVendor_Status As Integer
    Private intVendor_Type As Integer
    Private intVendor_Loc As Integer
    Private intGroup_Id As Integer
    Private strTIN_NO As String
    Private strPF_NO As String
    Private strShopact_No As String
    ''' <summary>
    ''' Read through ShopactExp_Date; like dtRegidate it reads as Date.MinValue when never assigned.
    ''' </summary>
    Private dtShopactExp_Date As Date
    Private strContact_Person2 As String
    Private strPhone_No1 As String
    Private strPhone_No2 As String
    Private strClient_List As String
    Private strFirm_Type As String
    Private strIn_Business As String
    Private strUser_Name As String
    ''' <summary>
    ''' Backs Status, so a new Supplier starts with False.
    ''' </summary>
    Private boolStatus As Boolean
    Private intMCat_Id As Integer
    Private strMCat_Name As String
    ''' <summary>
    ''' Backs NoOfEmployee rather than a property of the same name, so a search for NoOfEmp finds
    ''' only this field.
    ''' </summary>
    Private intNoOfEmp As Integer
    Private strMachineryUsed As String
    Private strRemark As String
    ''' <summary>
    ''' Kept as free text, so callers that total or compare this value must parse it themselves.
    ''' </summary>
    Private strAnnualTurnOver As String
    ''' <summary>
    ''' Backs PrimarySupplier; the field and property names differ.
    ''' </summary>
    Private intPrSupplier As Integer
    Private intOrgType As Integer

    ''' <summary>
    ''' Reads 0 until assigned; nothing here checks that the number is positive or unique.
    ''' </summary>
    Property Suppno() As Integer
        Get
            Return intSuppno
        End Get
        Set(ByVal Value As Integer)
            intSuppno = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the string as given, including Nothing or an empty string, with no
    ''' trimming or length limit.
    ''' </summary>
    Property Suppnm() As String
        Get
            Return strSuppnm
        End Get
        Set(ByVal Value As String)
            strSuppnm = Value
        End Set
    End Property

    Property Phoneoff() As String
        Get
            Return strPhoneoff
        End Get
        Set(ByVal Value As String)
            strPhoneoff = Value
        End Set
    End Property

    Property Faxno() As String
        Get
            Return strFaxno
        End Get
        Set(ByVal Value As String)
            strFaxno = Value
        End Set
    End Property

    Property Addressoff() As String
        Get
            Return strAddressoff
        End Get
        Set(ByVal Value As String)
            strAddressoff = Value
        End Set
    End Property

    Property Addressresi() As String
        Get
            Return strAddressresi
        End Get
        Set(ByVal Value As String)
            strAddressresi = Value
        End Set
    End Property

    Property Phoneresi() As String
        Get
            Return strPhoneresi
        End Get
        Set(ByVal Value As String)
            strPhoneresi = Value
        End Set
    End Property

    Property Mobile() As String
        Get
            Return strMobile
        End Get
        Set(ByVal Value As String)
            strMobile = Value
        End Set
    End Property

    Property Pager() As String
        Get
            Return strPager
        End Get
        Set(ByVal Value As String)
            strPager = Value
        End Set
    End Property

    Property Cstno() As String
        Get
            Return strCstno
        End Get
        Set(ByVal Value As String)
            strCstno = Value
        End Set
    End Property

    Property Lstno() As String
        Get
            Return strLstno
        End Get
        Set(ByVal Value As String)
            strLstno = Value
        End Set
    End Property

    Property Addressgodown() As String
        Get
            Return strAddressgodown
        End Get
        Set(ByVal Value As String)
            strAddressgodown = Value
        End Set
    End Property

    Property Weeklyoff() As String
        Get
            Return strWeeklyoff
        End Get
        Set(ByVal Value As String)
            strWeeklyoff = Value
        End Set
    End Property

    ''' <summary>
    ''' Takes and returns Decimal, so assigning a Double needs an explicit conversion under Option
    ''' Strict On.
    ''' </summary>
    Property Creditcapacity() As Decimal
        Get
            Return strCreditcapacity
        End Get
        Set(ByVal Value As Decimal)
            strCreditcapacity = Value
        End Set
    End Property

    Property Grading() As String
        Get
            Return strGrading
        End Get
        Set(ByVal Value As String)
            strGrading = Value
        End Set
    End Property

    Property Itno() As String
        Get
            Return strItno
        End Get
        Set(ByVal Value As String)
            strItno = Value
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so this can never hold Nothing; assigning Nothing stores
    ''' Date.MinValue.
    ''' </summary>
    Property Regidate() As Date
        Get
            Return dtRegidate
        End Get
        Set(ByVal Value As Date)
            dtRegidate = Value
        End Set
    End Property

    Property Ownernm() As String
        Get
            Return strOwnernm
        End Get
        Set(ByVal Value As String)
            strOwnernm = Value
        End Set
    End Property

    Property Email() As String
        Get
            Return strEmail
        End Get
        Set(ByVal Value As String)
            strEmail = Value
        End Set
    End Property

    ''' <summary>
    ''' Can disagree with OrgType, because the class never compares the two or derives one from the
    ''' other.
    ''' </summary>
    Property Org_Type() As String
        Get
            Return strOrg_Type
        End Get
        Set(ByVal Value As String)
            strOrg_Type = Value
        End Set
    End Property

    ''' <summary>
    ''' VendorGroup_Id and Group_Id live in separate fields, so setting one leaves the other
    ''' unchanged.
    ''' </summary>
    Property VendorGroup_Id() As Integer
        Get
            Return intVendorGroup_Id
        End Get
        Set(ByVal Value As Integer)
            intVendorGroup_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Vendor_Status, Vendor_Type and Vendor_Loc are raw Integers with no enum, so any number is
    ''' accepted and valid codes are not enforced here.
    ''' </summary>
    Property Vendor_Status() As Integer
        Get
            Return intVendor_Status
        End Get
        Set(ByVal Value As Integer)
            intVendor_Status = Value
        End Set
    End Property

    Property Vendor_Type() As Integer
        Get
            Return intVendor_Type
        End Get
        Set(ByVal Value As Integer)
            intVendor_Type = Value
        End Set
    End Property

    Property Vendor_Loc() As Integer
        Get
            Return intVendor_Loc
        End Get
        Set(ByVal Value As Integer)
            intVendor_Loc = Value
        End Set
    End Property

    Property Group_Id() As Integer
        Get
            Return intGroup_Id
        End Get
        Set(ByVal Value As Integer)
            intGroup_Id = Value
        End Set
    End Property

    Property TIN_NO() As String
        Get
            Return strTIN_NO
        End Get
        Set(ByVal Value As String)
            strTIN_NO = Value
        End Set
    End Property

    Property PF_NO() As String
        Get
            Return strPF_NO
        End Get
        Set(ByVal Value As String)
            strPF_NO = Value
        End Set
    End Property

    Property Shopact_No() As String
        Get
            Return strShopact_No
        End Get
        Set(ByVal Value As String)
            strShopact_No = Value
        End Set
    End Property

    Property ShopactExp_Date() As Date
        Get
            Return dtShopactExp_Date
        End Get
        Set(ByVal Value As Date)
            dtShopactExp_Date = Value
        End Set
    End Property

    Property Contact_Person2() As String
        Get
            Return strContact_Person2
        End Get
        Set(ByVal Value As String)
            strContact_Person2 = Value
        End Set
    End Property

    Property Phone_No1() As String
        Get
            Return strPhone_No1
        End Get
        Set(ByVal Value As String)
            strPhone_No1 = Value
        End Set
    End Property

    Property Phone_No2() As String
        Get
            Return strPhone_No2
        End Get
        Set(ByVal Value As String)
            strPhone_No2 = Value
        End Set
    End Property

    Property Client_List() As String
        Get
            Return strClient_List
        End Get
        Set(ByVal Value As String)
            strClient_List = Value
        End Set
    End Property

    Property Firm_Type() As String
        Get
            Return strFirm_Type
        End Get
        Set(ByVal Value As String)
            strFirm_Type = Value
        End Set
    End Property

    Property In_Business() As String
        Get
            Return strIn_Business
        End Get
        Set(ByVal Value As String)
            strIn_Business = Value
        End Set
    End Property

    ''' <summary>
    ''' Left as Nothing unless a caller sets it; the class does not fill it from any context.
    ''' </summary>
    Property User_Name() As String
        Get
            Return strUser_Name
        End Get
        Set(ByVal Value As String)
            strUser_Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Being Boolean, it carries only two states, and assigning Nothing stores False.
    ''' </summary>
    Property Status() As Boolean
        Get
            Return boolStatus
        End Get
        Set(ByVal Value As Boolean)
            boolStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' MCat_Id and MCat_Name are stored independently; the name is not looked up from the id, so
    ''' the two can disagree.
    ''' </summary>
    Property MCat_Id() As Integer
        Get
            Return intMCat_Id
        End Get
        Set(ByVal Value As Integer)
            intMCat_Id = Value
        End Set
    End Property

    Property MCat_Name() As String
        Get
            Return strMCat_Name
        End Get
        Set(ByVal Value As String)
            strMCat_Name = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes intNoOfEmp under a different name, and a negative count is stored as given.
    ''' </summary>
    Property NoOfEmployee() As Integer
        Get
            Return intNoOfEmp
        End Get
        Set(ByVal Value As Integer)
            intNoOfEmp = Value
        End Set
    End Property

    Property MachineryUsed() As String
        Get
            Return strMachineryUsed
        End Get
        Set(ByVal Value As String)
            strMachineryUsed = Value
        End Set
    End Property

    Property Remark() As String
        Get
            Return strRemark
        End Get
        Set(ByVal Value As String)
            strRemark = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any text, including Nothing or an empty string, because it is a String rather than a
    ''' number.
    ''' </summary>
    Property AnnualTurnOver() As String
        Get
            Return strAnnualTurnOver
        End Get
        Set(ByVal Value As String)
            strAnnualTurnOver = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer rather than Boolean, so any value is stored, and nothing here gives meaning to
    ''' particular numbers.
    ''' </summary>
    Property PrimarySupplier() As Integer
        Get
            Return intPrSupplier
        End Get
        Set(ByVal Value As Integer)
            intPrSupplier = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer counterpart of Org_Type, stored in intOrgType and set independently of it.
    ''' </summary>
    Property OrgType() As Integer
        Get
            Return intOrgType
        End Get
        Set(ByVal Value As Integer)
            intOrgType = Value
        End Set
    End Property

End Class
