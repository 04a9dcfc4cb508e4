''' <summary>
''' Worker personal and employment records, plus the lookup lists their forms use. Unlike
''' LabourLibraryDL, procedure names here have no database prefix, so they resolve in the
''' connection's default database.
''' </summary>
Public Class LabourMasterDL

#Region "Properties"
    ''' <summary>
    ''' The properties below are plain get/set holders over backing fields, with no validation or
    ''' change tracking.
    ''' </summary>
    Private _WO_no As Integer

    ''' <summary>
    ''' Stored as Integer, so an instance whose work order number was never set reads 0 rather than
    ''' a missing value, and numbers above 2,147,483,647 cannot be held.
    ''' </summary>
    Public Property WO_no() As Integer
        Get
            Return _WO_no
        End Get
        Set(ByVal value As Integer)
            _WO_no = value
        End Set
    End Property

    Private _WoContractor As Integer

    ''' <summary>
    ''' Holds a contractor key as a plain Integer, and no method in this class sets or reads it, so
    ''' it carries only what the caller assigns.
    ''' </summary>
    Public Property WoContractor() As Integer
        Get
            Return _WoContractor
        End Get
        Set(ByVal value As Integer)
            _WoContractor = value
        End Set
    End Property


    ''' <summary>
    ''' Long, unlike the Integer WOOriginalValue below, so copying a revision value into the
    ''' original-value field needs a narrowing conversion that throws OverflowException above
    ''' 2,147,483,647.
    ''' </summary>
    Private _WORevisionValue As Long

    Public Property WORevisionValue() As Long
        Get
            Return _WORevisionValue
        End Get
        Set(ByVal value As Long)
            _WORevisionValue = value
        End Set
    End Property


    Private _WOOriginalValue As Integer

    Public Property WOOriginalValue() As Integer
        Get
            Return _WOOriginalValue
        End Get
        Set(ByVal value As Integer)
            _WOOriginalValue = value
        End Set
    End Property

    ''' <summary>
    ''' An Integer code whose allowed values are not checked here, so any number, including 0 for an
    ''' unset instance, is accepted as given.
    ''' </summary>
    Private _WOTYPE As Integer

    Public Property WOTYPE() As Integer
        Get
            Return _WOTYPE
        End Get
        Set(ByVal value As Integer)
            _WOTYPE = value
        End Set
    End Property

    ''' <summary>
    ''' A Double with no range check, so values such as 10 and 0.1 are both stored unchanged;
    ''' whether the figure is a whole percentage or a fraction is up to whoever sets and reads it.
    ''' </summary>
    Private _MaximumAdvancePercent As Double

    Public Property MaximumAdvancePercent() As Double
        Get
            Return _MaximumAdvancePercent
        End Get
        Set(ByVal value As Double)
            _MaximumAdvancePercent = value
        End Set
    End Property



    Private _OtherSecurities As Double

    Public Property OtherSecurities() As Double
        Get
            Return _OtherSecurities
        End Get
        Set(ByVal value As Double)
            _OtherSecurities = value
        End Set
    End Property

    ''' <summary>
    ''' This and the totals that follow start at 0.0 and are never computed by this class; a caller
    ''' must assign each one before reading it, because an unset total looks the same as a genuine
    ''' zero.
    ''' </summary>
    Private _Debit_UnBilled_Balance As Double

    Public Property Debit_UnBilled_Balance() As Double
        Get
            Return _Debit_UnBilled_Balance
        End Get
        Set(ByVal value As Double)
            _Debit_UnBilled_Balance = value
        End Set
    End Property

    Private _Tot_ServiceTax As Double

    Public Property Tot_ServiceTax() As Double
        Get
            Return _Tot_ServiceTax
        End Get
        Set(ByVal value As Double)
            _Tot_ServiceTax = value
        End Set
    End Property

    Private _Tot_WorkTax As Double

    Public Property Tot_WorkTax() As Double
        Get
            Return _Tot_WorkTax
        End Get
        Set(ByVal value As Double)
            _Tot_WorkTax = value
        End Set
    End Property
    Private _Tot_Advance As Double

    Public Property Tot_Advance() As Double
        Get
            Return _Tot_Advance
        End Get
        Set(ByVal value As Double)
            _Tot_Advance = value
        End Set
    End Property

    ''' <summary>
    ''' NetRetention is not derived from WO_Tot_Retention or Tot_Retention in this class, so setting
    ''' either of those leaves it unchanged.
    ''' </summary>
    Private _NetRetention As Double

    Public Property NetRetention() As Double
        Get
            Return _NetRetention
        End Get
        Set(ByVal value As Double)
            _NetRetention = value
        End Set
    End Property

    ''' <summary>
    ''' Kept separate from Tot_Retention below; nothing here copies one into the other, so both must
    ''' be set when both are used.
    ''' </summary>
    Private _WO_Tot_Retention As Double

    Public Property WO_Tot_Retention() As Double
        Get
            Return _WO_Tot_Retention
        End Get
        Set(ByVal value As Double)
            _WO_Tot_Retention = value
        End Set
    End Property


    ''' <summary>
    ''' Debit and credit note totals are held as two positive-or-negative Doubles with no netting
    ''' between them; any balance between them is worked out by the caller.
    ''' </summary>
    Private _DebitNotes_Total As Double

    Public Property DebitNotes_Total() As Double
        Get
            Return _DebitNotes_Total
        End Get
        Set(ByVal value As Double)
            _DebitNotes_Total = value
        End Set
    End Property

    Private _CreditNotes_Total As Double

    Public Property CreditNotes_Total() As Double
        Get
            Return _CreditNotes_Total
        End Get
        Set(ByVal value As Double)
            _CreditNotes_Total = value
        End Set
    End Property
    Private _Tot_Retention As Double

    Public Property Tot_Retention() As Double
        Get
            Return _Tot_Retention
        End Get
        Set(ByVal value As Double)
            _Tot_Retention = value
        End Set
    End Property

    Private _Tot_AdvanceRecovered As Double

    Public Property Tot_AdvanceRecovered() As Double
        Get
            Return _Tot_AdvanceRecovered
        End Get
        Set(ByVal value As Double)
            _Tot_AdvanceRecovered = value
        End Set
    End Property
    Private _Tot_LabAmt As Double

    Public Property Tot_LabAmt() As Double
        Get
            Return _Tot_LabAmt
        End Get
        Set(ByVal value As Double)
            _Tot_LabAmt = value
        End Set
    End Property

    Private _Tot_Bills As Double

    Public Property Tot_Bills() As Double
        Get
            Return _Tot_Bills
        End Get
        Set(ByVal value As Double)
            _Tot_Bills = value
        End Set
    End Property

    Private _Tot_MatBills As Double

    Public Property Tot_MatBills() As Double
        Get
            Return _Tot_MatBills
        End Get
        Set(ByVal value As Double)
            _Tot_MatBills = value
        End Set
    End Property

    Private _Tot_LabBills As Double

    Public Property Tot_LabBills() As Double
        Get
            Return _Tot_LabBills
        End Get
        Set(ByVal value As Double)
            _Tot_LabBills = value
        End Set
    End Property
    ''' <summary>
    ''' Provider-side and receiver-side billed service tax are held in separate fields, and neither
    ''' is added into Tot_ServiceTax here.
    ''' </summary>
    Private _Tot_ServiceTaxProviderBilled As Double

    Public Property Tot_ServiceTaxProviderBilled() As Double
        Get
            Return _Tot_ServiceTaxProviderBilled
        End Get
        Set(ByVal value As Double)
            _Tot_ServiceTaxProviderBilled = value
        End Set
    End Property
    Private _Tot_ServiceTaxReceiverBilled As Double

    Public Property Tot_ServiceTaxReceiverBilled() As Double
        Get
            Return _Tot_ServiceTaxReceiverBilled
        End Get
        Set(ByVal value As Double)
            _Tot_ServiceTaxReceiverBilled = value
        End Set
    End Property
    Private _Tot_WorkTaxBilled As Double

    Public Property Tot_WorkTaxBilled() As Double
        Get
            Return _Tot_WorkTaxBilled
        End Get
        Set(ByVal value As Double)
            _Tot_WorkTaxBilled = value
        End Set
    End Property
    Private _Tot_MatCompositeBilled As Double

    Public Property Tot_MatCompositeBilled() As Double
        Get
            Return _Tot_MatCompositeBilled
        End Get
        Set(ByVal value As Double)
            _Tot_MatCompositeBilled = value
        End Set
    End Property

    Private _Material_Amount As Double

    Public Property Material_Amount() As Double
        Get
            Return _Material_Amount
        End Get
        Set(ByVal value As Double)
            _Material_Amount = value
        End Set
    End Property

    ''' <summary>
    ''' TotAmt is independent of Material_Amount, RateVariation_Amt and QtyVariation_Amt; no
    ''' property sums them, so a caller that needs TotAmt to equal their sum, for example 1000 + 50
    ''' + 25 = 1075, must assign it.
    ''' </summary>
    Private _TotAmt As Double
    Public Property TotAmt() As Double
        Get
            Return _TotAmt
        End Get
        Set(ByVal value As Double)
            _TotAmt = value
        End Set
    End Property

    Private _RateVariation_Amt As Double
    Public Property RateVariation_Amt() As Double
        Get
            Return _RateVariation_Amt
        End Get
        Set(ByVal value As Double)
            _RateVariation_Amt = value
        End Set
    End Property

    Private _QtyVariation_Amt As Double
    Public Property QtyVariation_Amt() As Double
        Get
            Return _QtyVariation_Amt
        End Get
        Set(ByVal value As Double)
            _QtyVariation_Amt = value
        End Set
    End Property

#End Region
#Region "Get Labour DropDown Lists"

    ''' <summary>
    ''' Each lookup below runs a procedure with no parameters and returns its table unchanged. Row
    ''' order and columns are set by the procedure.
    ''' </summary>
    Public Function GetBlood_Group() As DataTable

        ' A new SQLHelper is created for each lookup call, so no helper instance is shared between
        ' the drop-down queries.
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        Dim dsResult As DataTable = objSQLHelper.GetQueryResults("SP_WEB_BLOOD_GROUP")
        Return dsResult

    End Function
    ''' <summary>
    ''' The status list fills the value that GetLabourDetails later parses from the Status column
    ''' with Convert.ToInt32, so the stored status must be numeric text.
    ''' </summary>
    Public Function GetEmployementStatus() As DataTable

        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        Dim dsResult As DataTable = objSQLHelper.GetQueryResults("SP_WEB_Employee_Status")
        Return dsResult

    End Function
    Public Function GetEmploymentTitle() As DataTable

        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        Dim dsResult As DataTable = objSQLHelper.GetQueryResults("SP_WEB_TITLE")
        Return dsResult

    End Function

    Public Function GetEmploymentTypes() As DataTable

        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        Dim dsResult As DataTable = objSQLHelper.GetQueryResults("SP_WEB_EmploymentTypes")
        Return dsResult

    End Function

    Public Function getLeavingReasons() As DataTable

        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        Dim dsResult As DataTable = objSQLHelper.GetQueryResults("SP_WEB_LeavingReasons")
        Return dsResult

    End Function

    ''' <summary>
    ''' Maps the entity onto the procedure's parameters and runs it once, returning the employee id
    ''' it reports. The GUID argument, not any GUID held on the entity, is what gets sent. Several
    ''' parameters are fixed placeholders rather than entity values: empty strings for languages,
    ''' handicap, photo, leaving-reason number and appraisal, and 0 for company, probation period
    ''' and hold days.
    ''' </summary>
    Public Function InsertUpdateLabourMaster(ByVal entLabourMaster As HEntityFramework.LabourMaster, ByVal GUID As Integer, ByVal UserName As String) As Integer

        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim objDictionary As New Dictionary(Of String, Object)
        Dim objOutputParameters As Dictionary(Of String, Object)
        objOutputParameters = New Dictionary(Of String, Object)()

        'Add Parameters Value to Dictionary object  
        objDictionary.Add("@GUID", GUID)
        ' EID goes out as @Emp_Id, and GetLabourDetails reads the Emp_Id column back into EID, so
        ' the key round-trips between save and load.
        objDictionary.Add("@Emp_Id", entLabourMaster.EID)
        objDictionary.Add("@Emp_FName", entLabourMaster.FristName)
        objDictionary.Add("@Emp_MName", entLabourMaster.MiddleName)
        objDictionary.Add("@Emp_LName", entLabourMaster.LastName)
        objDictionary.Add("@Title", entLabourMaster.TitalId)
        objDictionary.Add("@Gender", entLabourMaster.Gender)
        ' Birth, joining and leaving dates are sent exactly as the entity holds them.
        ' GetLabourDetails replaces empty dates with 1 Jan 1901 on read, so a record loaded and
        ' then saved stores that date where it previously had none.
        objDictionary.Add("@Birth_date", entLabourMaster.DOB)
        objDictionary.Add("@Address_Permanent", entLabourMaster.PermanentAddress)
        objDictionary.Add("@Address_Temporary", entLabourMaster.TemporaryAddress)
        objDictionary.Add("@Tel_Permanent", entLabourMaster.TelephoneResidence)
        objDictionary.Add("@Tel_Office", entLabourMaster.TelephoneOffice1)
        objDictionary.Add("@Tel_Temporary", entLabourMaster.TelephoneOffice2)
        objDictionary.Add("@Mobile1", entLabourMaster.Mobile1)
        objDictionary.Add("@Mobile2", entLabourMaster.Mobile2)
        objDictionary.Add("@Email1", entLabourMaster.Email1)
        objDictionary.Add("@Email2", entLabourMaster.Email2)
        ' The three language parameters always go out as empty strings, whatever the entity holds.
        objDictionary.Add("@language_Speak", "")
        objDictionary.Add("@language_Read", "")
        objDictionary.Add("@language_Write", "")
        objDictionary.Add("@Blood_Group", entLabourMaster.BloodGroup)
        ' @Allergic_To is filled from MaritialStatus, and GetLabourDetails reads Allergic_To back
        ' into MaritialStatus, so the two methods round-trip that value.
        objDictionary.Add("@Allergic_To", entLabourMaster.MaritialStatus)
        objDictionary.Add("@Passport_No", entLabourMaster.PassportNumber)
        objDictionary.Add("@Issuin_Authority", entLabourMaster.PassportIssuedBy)
        objDictionary.Add("@Identification_Marks", entLabourMaster.IdentificationMarks)
        objDictionary.Add("@Handicap", "")
        objDictionary.Add("@Employment_Type", entLabourMaster.EmploymentTypeId)
        ' @Company_Id is 0 on every save, so the entity cannot choose a company through this
        ' method.
        objDictionary.Add("@Company_Id", 0)
        ' EmployeeCode is written to @Employee_No and read back from the Employee_No column as
        ' text, so leading zeros survive the round trip.
        objDictionary.Add("@Employee_No", entLabourMaster.EmployeeCode)
        objDictionary.Add("@Status", entLabourMaster.Status)
        objDictionary.Add("@DOJ", entLabourMaster.JoiningDate)
        objDictionary.Add("@DOL", entLabourMaster.LeavingDate)
        objDictionary.Add("@Reason_Of_Leaving", entLabourMaster.LeavingReasonID)
        objDictionary.Add("@Photo", "")
        objDictionary.Add("@ACTC", entLabourMaster.ACTC)
        objDictionary.Add("@Prob_Period", 0)
        ' @NewEmpId starts at 0 and is registered as an output below. The return value is whatever
        ' the call leaves under this key.
        objDictionary.Add("@NewEmpId", 0)
        ' @Leavingreason_No is a separate parameter from @Reason_Of_Leaving above and is always
        ' sent empty; only LeavingReasonID carries the entity's leaving reason.
        objDictionary.Add("@Leavingreason_No", "")
        objDictionary.Add("@Emp_FatherName", entLabourMaster.FatherName)
        objDictionary.Add("@DAppraisal", "")
        objDictionary.Add("@HoldDays", 0)
        ' Confirmation and anniversary dates are always sent as the same fixed string, never taken
        ' from the entity.
        objDictionary.Add("@Confirmation_Date", "01/01/1901")
        objDictionary.Add("@AnniversaryDate", "01/01/1901")
        objDictionary.Add("@Emp_MotherName", entLabourMaster.MotherName)
        ' Aadhaar, spouse, PF, PAN, ESI and UAN values are passed as the entity holds them, with
        ' no format check here, and GetLabourDetails reads each back as plain text.
        objDictionary.Add("@Aadhaar_Card_No", entLabourMaster.AadharNo)
        objDictionary.Add("@Emp_SpouseName", entLabourMaster.SpouceName)
        objDictionary.Add("@PF_NO", entLabourMaster.PFNo)
        objDictionary.Add("@PAN_No", entLabourMaster.PAN)
        objDictionary.Add("@ESI_No", entLabourMaster.ESINo)
        objDictionary.Add("@UAN", entLabourMaster.UAN)


        ' @NewEmpId is the only name handed to ExecuteStoredProcedure as an output, and it must
        ' match the dictionary key added above, since the return statement reads the id back from
        ' objDictionary under that key.
        Dim objOutputParamList As List(Of String)
        objOutputParamList = New List(Of String)
        objOutputParamList.Add("@NewEmpId")

        objSQLHelper.ExecuteStoredProcedure("SP_Web_Employee_InsertUpdate", objDictionary, objOutputParamList)
        ' CInt raises InvalidCastException if the output comes back as DBNull, so the procedure
        ' must always set @NewEmpId.
        Return CInt(objDictionary("@NewEmpId"))

    End Function

#End Region

#Region " Get Labour Details by guid and Emp Id"

    ''' <summary>
    ''' Fetches every labour row for the GUID, then FilterDataPageWise cuts out the requested page
    ''' in memory. Cost grows with the total row count, not with the page size. This overload
    ''' returns a DataSet, while the one-argument overload returns a DataTable.
    ''' </summary>
    Public Function GetLaoburList(ByVal intCurrentPageIndex As Integer, ByVal intPageSize As Integer,
                                        ByVal GUID As Integer) As DataSet


        ' For example, with 45 labour rows and a page size of 20, all 45 rows come back from the
        ' database before FilterDataPageWise keeps at most 20; whether the page index counts from
        ' 0 or 1 is decided by that helper.
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim dtResult As DataTable
        dtResult = New DataTable
        Dim objDictionary As New Dictionary(Of String, Object)

        ' The GUID is the only value sent to the procedure; the page index and page size never
        ' reach the database.
        objDictionary.Add("@GUID", GUID)


        dtResult = objSQLHelper.GetSingleTableResultSet("SP_Web_GetAllLabour", objDictionary, Nothing)

        'Call methods to Filter and sort the data
        Return objSQLHelper.FilterDataPageWise(dtResult, intCurrentPageIndex, intPageSize)


    End Function

    Public Function GetLabourDetails(ByVal intContractorID As Integer,
                                       ByVal GUID As Integer) As HEntityFramework.LabourMaster

        Dim entLabourDetails As New HEntityFramework.LabourMaster
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim dtResult As DataTable
        dtResult = New DataTable
        Dim objDictionary As New Dictionary(Of String, Object)

        objDictionary.Add("@Emp_Id", intContractorID)
        objDictionary.Add("@GUID", GUID)

        dtResult = objSQLHelper.GetSingleTableResultSet("SP_Web_GetlabourDetails", objDictionary, Nothing)
        ' If the procedure returns more than one row, every row after the first is ignored.
        If (dtResult.Rows.Count > 0) Then
            ' Integer columns go through ToString and then Convert.ToInt32. A DBNull therefore
            ' becomes an empty string and raises FormatException, so GUID, Emp_Id, Title, Status,
            ' Reason_Of_Leaving and Employment_Type must be non-null.
            entLabourDetails.GUID = Convert.ToInt32(dtResult.Rows(0)("GUID").ToString())
            entLabourDetails.EID = Convert.ToInt32(dtResult.Rows(0)("Emp_Id").ToString())
            entLabourDetails.FristName = dtResult.Rows(0)("Emp_FName").ToString()
            entLabourDetails.MiddleName = dtResult.Rows(0)("Emp_MName").ToString()
            entLabourDetails.LastName = dtResult.Rows(0)("Emp_LName").ToString()
            entLabourDetails.TitalId = Convert.ToInt32(dtResult.Rows(0)("Title").ToString())
            entLabourDetails.Status = Convert.ToInt32(dtResult.Rows(0)("Status").ToString())
            ' Employee_No, PAN and the other text columns use ToString, so a DBNull becomes an
            ' empty string instead of raising an error.
            entLabourDetails.EmployeeCode = dtResult.Rows(0)("Employee_No").ToString()
            entLabourDetails.PAN = dtResult.Rows(0)("PAN_No").ToString()
            'converting String to date
            If dtResult.Rows(0)("DOJ").ToString() <> "" Then
                ' A DBNull DOJ turns into an empty string and takes the 1 Jan 1901 branch.
                ' Otherwise the value's current-culture string form is converted back to a Date
                ' implicitly, and that conversion parses with the same culture. The fallback is
                ' the same calendar day that InsertUpdateLabourMaster sends for confirmation and
                ' anniversary dates.
                entLabourDetails.JoiningDate = dtResult.Rows(0)("DOJ").ToString()
            Else
                entLabourDetails.JoiningDate = New Date(1901, 1, 1)
            End If
            If dtResult.Rows(0)("DOL").ToString() <> "" Then
                ' Same empty-to-1901 rule as DOJ, so a worker who has not left loads with a
                ' leaving date of 1 Jan 1901 instead of an empty value.
                entLabourDetails.LeavingDate = dtResult.Rows(0)("DOL").ToString()
            Else
                entLabourDetails.LeavingDate = New Date(1901, 1, 1)
            End If
            entLabourDetails.LeavingReasonID = Convert.ToInt32(dtResult.Rows(0)("Reason_Of_Leaving").ToString())
            entLabourDetails.EmploymentTypeId = Convert.ToInt32((dtResult.Rows(0)("Employment_Type").ToString()))
            ' BiometricRefNo is loaded here, but InsertUpdateLabourMaster sends no parameter for
            ' it, so saving does not write it back.
            entLabourDetails.BiometricRefNo = dtResult.Rows(0)("Biometric_RefNo").ToString()


            entLabourDetails.FatherName = dtResult.Rows(0)("Emp_FatherName").ToString()
            entLabourDetails.MotherName = dtResult.Rows(0)("Emp_MotherName").ToString()
            entLabourDetails.Gender = dtResult.Rows(0)("Gender").ToString()
            entLabourDetails.BloodGroup = dtResult.Rows(0)("Blood_Group").ToString()
            entLabourDetails.MaritialStatus = dtResult.Rows(0)("Allergic_To").ToString()
            entLabourDetails.SpouceName = dtResult.Rows(0)("Emp_SpouseName").ToString()
            entLabourDetails.IdentificationMarks = dtResult.Rows(0)("Identification_Marks").ToString()

            entLabourDetails.PFNo = dtResult.Rows(0)("PF_NO").ToString()
            'converting String to date
            If dtResult.Rows(0)("PF_DOJ").ToString() <> "" Then

                ' PFStartDate is loaded from PF_DOJ with the same 1901 fallback, but
                ' InsertUpdateLabourMaster sends no PF start date parameter, so saving does not
                ' write it back.
                entLabourDetails.PFStartDate = dtResult.Rows(0)("PF_DOJ").ToString()

            Else
                entLabourDetails.PFStartDate = New Date(1901, 1, 1)
            End If
            ' UAN is read as text and InsertUpdateLabourMaster writes the same property to @UAN,
            ' so it round-trips unchanged.
            entLabourDetails.UAN = dtResult.Rows(0)("UAN").ToString()


            entLabourDetails.AadharNo = dtResult.Rows(0)("Aadhaar_Card_No").ToString()
            entLabourDetails.ESINo = dtResult.Rows(0)("ESI_No").ToString()
            entLabourDetails.PassportNumber = dtResult.Rows(0)("Passport_No").ToString()
            entLabourDetails.PassportIssuedBy = dtResult.Rows(0)("Issuin_Authority").ToString()
            entLabourDetails.PermanentAddress = dtResult.Rows(0)("Address_Permanent").ToString()
            entLabourDetails.TemporaryAddress = dtResult.Rows(0)("Address_Temporary").ToString()
            If dtResult.Rows(0)("Birth_date").ToString() <> "" Then
                ' Birth_date follows the same rule: empty becomes 1 Jan 1901, and any other value
                ' is parsed from its current-culture text.
                entLabourDetails.DOB = dtResult.Rows(0)("Birth_date").ToString()
            Else
                entLabourDetails.DOB = New Date(1901, 1, 1)
            End If
            entLabourDetails.TelephoneResidence = dtResult.Rows(0)("Tel_Permanent").ToString()
            ' Tel_Office is read into TelephoneOffice1 and Tel_Temporary into TelephoneOffice2.
            ' InsertUpdateLabourMaster writes TelephoneOffice1 to @Tel_Office and TelephoneOffice2
            ' to @Tel_Temporary, so keep both methods in step when changing either.
            entLabourDetails.TelephoneOffice1 = dtResult.Rows(0)("Tel_Office").ToString()
            entLabourDetails.TelephoneOffice2 = dtResult.Rows(0)("Tel_Temporary").ToString()
            entLabourDetails.Email1 = dtResult.Rows(0)("Email1").ToString()
            entLabourDetails.Email2 = dtResult.Rows(0)("Email2").ToString()
            entLabourDetails.Mobile1 = dtResult.Rows(0)("Mobile1").ToString()
            entLabourDetails.Mobile2 = dtResult.Rows(0)("Mobile2").ToString()
            ' ACTC is read as a string; the entity property's type decides any conversion.
            entLabourDetails.ACTC = dtResult.Rows(0)("ACTC").ToString()


        End If
        ' The entity is returned whether or not a row was found, so callers see default property
        ' values for an unknown Emp_Id.
        Return (entLabourDetails)
    End Function

    ''' <summary>
    ''' Unpaged overload that calls the same procedure and returns the full table for the GUID.
    ''' </summary>
    Public Function GetLaoburList(ByVal guid As Integer) As DataTable

        ' Uses the same procedure and @GUID parameter as the paged overload, so both return the
        ' same rows before any paging is applied.
        Dim objSQLHelper As SQLHelper = New SQLHelper()
        Dim dtResult As DataTable
        dtResult = New DataTable
        Dim objDictionary As New Dictionary(Of String, Object)

        objDictionary.Add("@GUID", guid)


        ' Nothing here limits the result, so its memory use grows with every labour row stored for
        ' the GUID.
        dtResult = objSQLHelper.GetSingleTableResultSet("SP_Web_GetAllLabour", objDictionary, Nothing)


        Return dtResult


    End Function

#End Region
End Class
