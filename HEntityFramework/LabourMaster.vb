''' <summary>
''' Holds one person's employment and personal details as read/write properties, each reading and
''' writing its own private field through Me with no validation or side effect. Many summaries give
''' a column type and nullability, but the class enforces none of them: a String marked not null can
''' still hold Nothing, and a Date marked null cannot hold Nothing at all. Callers fill the
''' properties in any order. Unset Integers read 0, Strings read Nothing and Dates read 1 January
''' 0001.
''' </summary>
Public Class LabourMaster

    ''' <summary>
    ''' GUID is an Integer, not a System.Guid, so it holds a 32-bit number such as 42 and starts at
    ''' 0; it has no summary and is a field separate from EID.
    ''' </summary>
    Private _GUID As Integer
    Public Property GUID() As Integer
        Get
            ' Every getter and setter here qualifies its field with Me, which refers to the same
            ' instance field as an unqualified name would.
            Return Me._GUID
        End Get
        Set(ByVal value As Integer)
            Me._GUID = value
        End Set
    End Property
    ''' <summary>
    ''' EID is described as the primary key, but nothing here assigns or guards it; a new instance
    ''' has an EID of 0 until a caller sets it, so two unsaved instances share that value.
    ''' </summary>
    Private _EID As Integer
    ''' <summary>
    ''' EID int Primary Key,
    ''' </summary>
    Public Property EID() As Integer
        Get
            Return Me._EID
        End Get
        Set(ByVal value As Integer)
            Me._EID = value
        End Set
    End Property
    ''' <summary>
    ''' EmployeeCode is an Integer, so codes with leading zeros lose them: 00457 is stored as 457.
    ''' </summary>
    Private _EmployeeCode As Integer
    ''' <summary>
    ''' EmployeeCode int not null 
    ''' </summary>
    Public Property EmployeeCode() As Integer
        Get
            Return Me._EmployeeCode
        End Get
        Set(ByVal value As Integer)
            Me._EmployeeCode = value
        End Set
    End Property
    ''' <summary>
    ''' TitalId takes any Integer; only 1 to 4 appear in its summary, and an unset instance reads 0,
    ''' which is outside that list.
    ''' </summary>
    Private _TitalId As Integer
    ''' <summary>
    '''  TitalId 1 "ms"	2 "mr"	3 "dr"	4 "miss"
    ''' </summary>
    Public Property TitalId() As Integer
        Get
            Return Me._TitalId
        End Get
        Set(ByVal value As Integer)
            Me._TitalId = value
        End Set
    End Property
    Private _FristName As String
    ''' <summary>
    ''' FristName nvarchar(50),
    ''' </summary>
    Public Property FristName() As String
        Get
            Return Me._FristName
        End Get
        Set(ByVal value As String)
            Me._FristName = value
        End Set
    End Property
    Private _MiddleName As String
    ''' <summary>
    ''' MiddleName nvarchar(50),
    ''' </summary>
    Public Property MiddleName() As String
        Get
            Return Me._MiddleName
        End Get
        Set(ByVal value As String)
            Me._MiddleName = value
        End Set
    End Property
    Private _LastName As String
    ''' <summary>
    ''' LastName nvarchar(50),
    ''' </summary>
    Public Property LastName() As String
        Get
            Return Me._LastName
        End Get
        Set(ByVal value As String)
            Me._LastName = value
        End Set
    End Property
    ''' <summary>
    ''' Status is not linked to LeavingDate or LeavingReasonID; setting Status to 2 leaves the other
    ''' two unchanged, so keeping them consistent is up to the caller.
    ''' </summary>
    Private _Status As Integer
    ''' <summary>
    ''' Status int not  null  1. 'Employee' 2 'Left
    ''' </summary>
    Public Property Status() As Integer
        Get
            Return Me._Status
        End Get
        Set(ByVal value As Integer)
            Me._Status = value
        End Set
    End Property
    ''' <summary>
    ''' LeavingDate is a value-type Date despite the null in its summary; assigning Nothing stores
    ''' Date.MinValue, so an employee with no leaving date reads as 1 January 0001, and a check for
    ''' no date must compare against that value.
    ''' </summary>
    Private _LeavingDate As Date
    ''' <summary>
    ''' LeavingDate DateTime null
    ''' </summary>
    Public Property LeavingDate() As Date
        Get
            Return Me._LeavingDate
        End Get
        Set(ByVal value As Date)
            Me._LeavingDate = value
        End Set
    End Property
    Private _JoiningDate As Date
    ''' <summary>
    ''' JoiningDate DateTime Not Null 
    ''' </summary>
    Public Property JoiningDate() As Date
        Get
            Return Me._JoiningDate
        End Get
        Set(ByVal value As Date)
            Me._JoiningDate = value
        End Set
    End Property
    ''' <summary>
    ''' LeavingReasonID accepts any Integer and reads 0 when unset, a value that is not among the
    ''' codes in its summary.
    ''' </summary>
    Private _LeavingReasonID As Integer
    ''' <summary>
    '''  LeavingReasonID 1 'Retirement 2'Resignation 3 'Termination' 4 'Others'
    ''' </summary>
    Public Property LeavingReasonID() As Integer
        Get
            Return Me._LeavingReasonID
        End Get
        Set(ByVal value As Integer)
            Me._LeavingReasonID = value
        End Set
    End Property
    ''' <summary>
    ''' EmploymentTypeId is a String although its summary lists numeric codes, so code 1 must be
    ''' stored and compared as the text 1; comparing it with the Integer 1 relies on implicit
    ''' conversion, which Option Strict On rejects.
    ''' </summary>
    Private _EmploymentTypeId As String
    ''' <summary>
    '''  EmploymentTypeId 1 'Govt Payroll' 2 'Outsourcing' 3 'Contractwise'
    ''' </summary>
    Public Property EmploymentTypeId() As String
        Get
            Return Me._EmploymentTypeId
        End Get
        Set(ByVal value As String)
            Me._EmploymentTypeId = value
        End Set
    End Property
    Private _BiometricRefNo As String
    ''' <summary>
    ''' BiometricRefNo nvarchar(50) null
    ''' </summary>
    Public Property BiometricRefNo() As String
        Get
            Return Me._BiometricRefNo
        End Get
        Set(ByVal value As String)
            Me._BiometricRefNo = value
        End Set
    End Property
    ''' <summary>
    ''' FatherName and MotherName have no length note in their summaries, and none of the String
    ''' properties here limits length, so a 50-character column size is not checked by this class.
    ''' </summary>
    Private _FatherName As String
    ''' <summary>
    ''' FatherName
    ''' </summary>
    Public Property FatherName() As String
        Get
            Return Me._FatherName
        End Get
        Set(ByVal value As String)
            Me._FatherName = value
        End Set
    End Property
    Private _MotherName As String
    ''' <summary>
    ''' MotherName
    ''' </summary>
    Public Property MotherName() As String
        Get
            Return Me._MotherName
        End Get
        Set(ByVal value As String)
            Me._MotherName = value
        End Set
    End Property
    ''' <summary>
    ''' Gender is summarised as not null, but its String field starts as Nothing and the setter
    ''' accepts Nothing.
    ''' </summary>
    Private _Gender As String
    ''' <summary>
    ''' Gender nvarchar(50) not null
    ''' </summary>
    Public Property Gender() As String
        Get
            Return Me._Gender
        End Get
        Set(ByVal value As String)
            Me._Gender = value
        End Set
    End Property
    ''' <summary>
    ''' DOB, JoiningDate and PFStartDate never read Nothing; unless set, they read 1 January 0001,
    ''' which is a real date value, so a null test cannot tell an unset field from an assigned one.
    ''' </summary>
    Private _DOB As Date
    ''' <summary>
    ''' DOB DateTime not null
    ''' </summary>
    Public Property DOB() As Date
        Get
            Return Me._DOB
        End Get
        Set(ByVal value As Date)
            Me._DOB = value
        End Set
    End Property
    Private _BloodGroup As String
    ''' <summary>
    ''' BloodGroup nvarchar(50),
    ''' </summary>
    Public Property BloodGroup() As String
        Get
            Return Me._BloodGroup
        End Get
        Set(ByVal value As String)
            Me._BloodGroup = value
        End Set
    End Property
    ''' <summary>
    ''' MaritialStatus and SpouceName are independent: nothing clears SpouceName when MaritialStatus
    ''' changes.
    ''' </summary>
    Private _MaritialStatus As String
    ''' <summary>
    ''' MaritialStatus nvarchar(50),
    ''' </summary>
    Public Property MaritialStatus() As String
        Get
            Return Me._MaritialStatus
        End Get
        Set(ByVal value As String)
            Me._MaritialStatus = value
        End Set
    End Property
    Private _SpouceName As String
    ''' <summary>
    ''' SpouceName nvarchar(50),
    ''' </summary>
    Public Property SpouceName() As String
        Get
            Return Me._SpouceName
        End Get
        Set(ByVal value As String)
            Me._SpouceName = value
        End Set
    End Property
    Private _IdentificationMarks As String
    ''' <summary>
    ''' IdentificationMarks nvarchar(50),
    ''' </summary>
    Public Property IdentificationMarks() As String
        Get
            Return Me._IdentificationMarks
        End Get
        Set(ByVal value As String)
            Me._IdentificationMarks = value
        End Set
    End Property
    ''' <summary>
    ''' PAN, AadharNo, UAN, PFNo and ESINo are held as text with no format check, so separators and
    ''' leading zeros are kept exactly as assigned.
    ''' </summary>
    Private _PAN As String
    ''' <summary>
    ''' PAN nvarchar(50),
    ''' </summary>
    Public Property PAN() As String
        Get
            Return Me._PAN
        End Get
        Set(ByVal value As String)
            Me._PAN = value
        End Set
    End Property
    Private _AadharNo As String
    ''' <summary> 
    ''' AadharNo nvarchar(50),
    ''' </summary>
    Public Property AadharNo() As String
        Get
            Return Me._AadharNo
        End Get
        Set(ByVal value As String)
            Me._AadharNo = value
        End Set
    End Property
    Private _UAN As String
    ''' <summary>
    ''' UAN nvarchar(50),
    ''' </summary>
    Public Property UAN() As String
        Get
            Return Me._UAN
        End Get
        Set(ByVal value As String)
            Me._UAN = value
        End Set
    End Property
    Private _PFNo As String
    ''' <summary>
    ''' PFNo nvarchar(50),
    ''' </summary>
    Public Property PFNo() As String
        Get
            Return Me._PFNo
        End Get
        Set(ByVal value As String)
            Me._PFNo = value
        End Set
    End Property
    ''' <summary>
    ''' Its summary requires PFStartDate even when PFNo is Nothing, and the class does not link the
    ''' two.
    ''' </summary>
    Private _PFStartDate As Date
    ''' <summary>
    ''' PFStartDate DateTime not null,
    ''' </summary>
    Public Property PFStartDate() As Date
        Get
            Return Me._PFStartDate
        End Get
        Set(ByVal value As Date)
            Me._PFStartDate = value
        End Set
    End Property
    Private _ESINo As String
    ''' <summary>
    ''' ESINo nvarchar(50),
    ''' </summary>
    Public Property ESINo() As String
        Get
            Return Me._ESINo
        End Get
        Set(ByVal value As String)
            Me._ESINo = value
        End Set
    End Property
    ''' <summary>
    ''' PassportNumber and PassportIssuedBy are stored separately, and either may be set without the
    ''' other.
    ''' </summary>
    Private _PassportNumber As String
    ''' <summary>
    ''' PassportNumber nvarchar(50),
    ''' </summary>
    Public Property PassportNumber() As String
        Get
            Return Me._PassportNumber
        End Get
        Set(ByVal value As String)
            Me._PassportNumber = value
        End Set
    End Property
    Private _PassportIssuedBy As String
    ''' <summary>
    ''' PassportIssuedBy nvarchar(50),
    ''' </summary>
    Public Property PassportIssuedBy() As String
        Get
            Return Me._PassportIssuedBy
        End Get
        Set(ByVal value As String)
            Me._PassportIssuedBy = value
        End Set
    End Property
    ''' <summary>
    ''' Both address members are single Strings, so a multi-line address is kept as one value,
    ''' including any line breaks it contains.
    ''' </summary>
    Private _PermanentAddress As String
    ''' <summary>
    ''' PermanentAddress nvarchar(50),
    ''' </summary>
    Public Property PermanentAddress() As String
        Get
            Return Me._PermanentAddress
        End Get
        Set(ByVal value As String)
            Me._PermanentAddress = value
        End Set
    End Property
    Private _TemporaryAddress As String
    ''' <summary>
    ''' TemporaryAddress nvarchar(50),
    ''' </summary>
    Public Property TemporaryAddress() As String
        Get
            Return Me._TemporaryAddress
        End Get
        Set(ByVal value As String)
            Me._TemporaryAddress = value
        End Set
    End Property
    ''' <summary>
    ''' The mobile, email and telephone members are plain Strings with no format check, so a number
    ''' or address that is empty, padded or malformed is stored as given.
    ''' </summary>
    Private _Mobile1 As String
    ''' <summary>
    ''' Mobile1 nvarchar(50),
    ''' </summary>
    Public Property Mobile1() As String
        Get
            Return Me._Mobile1
        End Get
        Set(ByVal value As String)
            Me._Mobile1 = value
        End Set
    End Property
    Private _Mobile2 As String
    ''' <summary>
    ''' Mobile2 nvarchar(50),
    ''' </summary>
    Public Property Mobile2() As String
        Get
            Return Me._Mobile2
        End Get
        Set(ByVal value As String)
            Me._Mobile2 = value
        End Set
    End Property
    Private _Email1 As String
    ''' <summary>
    ''' Email1 nvarchar(50),
    ''' </summary>
    Public Property Email1() As String
        Get
            Return Me._Email1
        End Get
        Set(ByVal value As String)
            Me._Email1 = value
        End Set
    End Property
    Private _Email2 As String
    ''' <summary>
    ''' Email2 nvarchar(50),
    ''' </summary>
    Public Property Email2() As String
        Get
            Return Me._Email2
        End Get
        Set(ByVal value As String)
            Me._Email2 = value
        End Set
    End Property
    Private _TelephoneOffice1 As String
    ''' <summary>
    ''' TelephoneOffice1 nvarchar(50),
    ''' </summary>
    Public Property TelephoneOffice1() As String
        Get
            Return Me._TelephoneOffice1
        End Get
        Set(ByVal value As String)
            Me._TelephoneOffice1 = value
        End Set
    End Property
    Private _TelephoneOffice2 As String
    ''' <summary>
    ''' TelephoneOffice2 nvarchar(50),
    ''' </summary>
    Public Property TelephoneOffice2() As String
        Get
            Return Me._TelephoneOffice2
        End Get
        Set(ByVal value As String)
            Me._TelephoneOffice2 = value
        End Set
    End Property
    Private _TelephoneResidence As String
    ''' <summary>
    ''' TelephoneResidence nvarchar(50),
    ''' </summary>
    Public Property TelephoneResidence() As String
        Get
            Return Me._TelephoneResidence
        End Get
        Set(ByVal value As String)
            Me._TelephoneResidence = value
        End Set
    End Property
    ''' <summary>
    ''' ACTC is stored as a String, like the members above it, and is neither parsed nor checked.
    ''' </summary>
    Private _ACTC As String
    ''' <summary>
    ''' ACTC nvarchar(50),
    ''' </summary>
    Public Property ACTC() As String
        Get
            Return Me._ACTC
        End Get
        Set(ByVal value As String)
            Me._ACTC = value
        End Set
    End Property

End Class
