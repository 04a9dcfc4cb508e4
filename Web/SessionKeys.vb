''' <summary>
''' Gathers the session-state key names that the pages share, plus a routine that clears the keys a
''' page leaves behind. Pages store cached tables and temporary values in HttpContext session
''' entries under these names. Given a page file name, ResetUnusedSessionKeysInPage removes that
''' page's entries. The keys are shared fields that can be assigned, so changing one at runtime
''' changes it for every request in the application. The private constructor means only the shared
''' members are ever used.
''' </summary>
Public Class SessionKeys
    Public Shared MasterPage As String = "MasterPage"
    Public Shared UserName As String = "UserName"

    Public Shared MasterData As String = "MasterData"
    Public Shared Broker As String = "Broker"
    Public Shared Building As String = "Building"
    Public Shared Unit As String = "Unit"
    Public Shared Projno As String = "Projno"


    Public Shared EnquiryData As String = "EnquiryData"
    Public Shared dtEnquiry As String = "dtEnquiry"

    ''' <summary>
    ''' The stored key text differs from the field name: the session entry is "DT_PROJECTS", not
    ''' "SESSION_DT_PROJECTS".
    ''' </summary>
    Public Shared SESSION_DT_PROJECTS As String = "DT_PROJECTS"
    Public Shared SESSION_DT_ENQUIRY_SEARCH_RESULTS As String = "DT_ENQUIRY_SEARCH"

    '''' Followup page session keys
    Public Shared dtFollowup As String = "dtFollowup"
    ''' <summary>
    ''' Followup.aspx clears this key together with dtFollowup and EnquiryData.
    ''' </summary>
    Public Shared objDs As String = "objDs"

    ''''' Login page session keys
    Public Shared login As String = "login"

    ''''' MasterOtherInfo page session keys 
    Public Shared strTempProspectLocation As String = "strTempProspectLocation"
    ''' <summary>
    ''' Each temporary value on the MasterOtherInfo page has its own key, named the same as its
    ''' field, and all of them are cleared together when that page is reset.
    ''' </summary>
    Public Shared strTempAreaRequirement As String = "strTempAreaRequirement"
    Public Shared strTempSofFunding As String = "strTempSofFunding"
    Public Shared strTempSofEnquiry As String = "strTempSofEnquiry"
    Public Shared strTempEnquirystage As String = "strTempEnquirystage"
    Public Shared strTempCommunity As String = "strTempCommunity"
    Public Shared strTempParkingtype As String = "strTempParkingtype"
    Public Shared strTempParking As String = "strTempParking"
    Public Shared strTempProspectGrade As String = "strTempProspectGrade"
    Public Shared strTempFinalResult As String = "strTempFinalResult"
    Public Shared strTempLocation As String = "strTempLocation"
    Public Shared strTempOccupation As String = "strTempOccupation"
    ''' <summary>
    ''' Holds the same text as activeTab_Master, so both pages read and write one session slot.
    ''' Resetting either page clears the active tab of the other.
    ''' </summary>
    Public Shared activeTab_MasterOtherInfo As String = "activeTab"

    ''''' Masters page session keys 
    Public Shared strTempEnquiryType As String = "strTempEnquiryType"
    Public Shared strTempCustomerType As String = "strTempCustomerType"
    Public Shared strTempCity As String = "strTempCity"
    Public Shared strTempBudget As String = "strTempBudget"
    Public Shared strTempFloor As String = "strTempFloor"
    Public Shared strTempNationality As String = "strTempNationality"
    Public Shared strTempActionTaken As String = "strTempActionTaken"
    Public Shared strTempFirstQuestion As String = "strTempFirstQuestion"
    Public Shared strTempSalesPoint As String = "strTempSalesPoint"
    Public Shared strTempPublication As String = "strTempPublication"
    Public Shared strTempPosition As String = "strTempPosition"
    Public Shared strTempRooms As String = "strTempRooms"
    ''' <summary>
    ''' Same "activeTab" slot as activeTab_MasterOtherInfo.
    ''' </summary>
    Public Shared activeTab_Master As String = "activeTab"

    Public Shared dtOrganizations As String = "dtOrganizations"
    Public Shared dtFinanceArrangements As String = "dtFinanceArrangements"
    Public Shared dtEmployee As String = "dtEmployee"
    Public Shared dtAdvertisment As String = "dtAdvertisment"

    ''' <summary>
    ''' Private, so no instance can be created; callers use the shared members only.
    ''' </summary>
    Private Sub New()
    End Sub


    ''' <summary>
    ''' Numbers each page from 0 upward. ResetUnusedSessionKeysInPage switches on file-name strings,
    ''' not on these values.
    ''' </summary>
    Public Enum enmPages
        AllPages = 0
        AdvertisementPage = 1
        AssignToPage = 2
        DefaultPage = 3
        EmployeePage = 4
        EnquiryPage = 5
        EnquiryAnalysisPage = 6
        EnquirySearchPage = 7
        FinanceArrangementPage = 8
        FollowupPage = 9
        LoginPage = 10
        MasterOtherInfoPage = 11
        MastersPage = 12
        OneColumnMasterPage = 13
        OrganizationPage = 14
        ParentPage = 15
        PendingFollowupsPage = 16
        TwoColumnMasterPage = 17
    End Enum

    '''''' Reset unwanted session values
    Public Shared Sub ResetUnusedSessionKeysInPage(ByVal strPageName As String)

        ' Every Session.Remove call goes through HttpContext.Current, so this must run during a
        ' request that has session state.
        Try
            ' The argument must be the bare page file name, such as "Enquiry.aspx", not a path or
            ' URL. A name that matches no case removes nothing.
            Select Case strPageName
                Case "Advertisment.aspx"
                    HttpContext.Current.Session.Remove(dtAdvertisment)

                ' AssignTo.aspx and Default.aspx match but have no keys to remove.
                Case "AssignTo.aspx"

                Case "Default.aspx"

                Case "Employee.aspx"
                    HttpContext.Current.Session.Remove(dtEmployee)

                Case "EnquiryAnalysis.aspx"
                    HttpContext.Current.Session.Remove(dtEnquiry)

                Case "Enquiry.aspx"
                    ' The Enquiry page keeps its lookup data under five keys, and all of them are
                    ' dropped together.
                    HttpContext.Current.Session.Remove(MasterData)
                    HttpContext.Current.Session.Remove(Broker)
                    HttpContext.Current.Session.Remove(Building)
                    HttpContext.Current.Session.Remove(Unit)
                    HttpContext.Current.Session.Remove(Projno)

                Case "EnquirySearch.aspx"
                    ' The search page stores both the project list and the last search results, so
                    ' both are removed.
                    HttpContext.Current.Session.Remove(SESSION_DT_PROJECTS)
                    HttpContext.Current.Session.Remove(SESSION_DT_ENQUIRY_SEARCH_RESULTS)

                Case "FinanceArrangement.aspx"
                    HttpContext.Current.Session.Remove(dtFinanceArrangements)

                ' Followup.aspx also drops EnquiryData, which the Enquiry page keys define.
                Case "Followup.aspx"
                    HttpContext.Current.Session.Remove(dtFollowup)
                    HttpContext.Current.Session.Remove(objDs)
                    HttpContext.Current.Session.Remove(EnquiryData)

                Case "Login.aspx"
                    'Unwanted session key "login", It has to be nothing while logout
                    HttpContext.Current.Session.Remove(login)

                Case "MasterOtherInfo.aspx"
                    HttpContext.Current.Session.Remove(strTempProspectLocation)
                    HttpContext.Current.Session.Remove(strTempAreaRequirement)
                    HttpContext.Current.Session.Remove(strTempSofFunding)
                    HttpContext.Current.Session.Remove(strTempSofEnquiry)
                    HttpContext.Current.Session.Remove(strTempEnquirystage)
                    HttpContext.Current.Session.Remove(strTempCommunity)
                    HttpContext.Current.Session.Remove(strTempParkingtype)
                    HttpContext.Current.Session.Remove(strTempParking)
                    HttpContext.Current.Session.Remove(strTempProspectGrade)
                    HttpContext.Current.Session.Remove(strTempFinalResult)
                    HttpContext.Current.Session.Remove(strTempLocation)
                    HttpContext.Current.Session.Remove(strTempOccupation)
                    HttpContext.Current.Session.Remove(activeTab_MasterOtherInfo)

                Case "Masters.aspx"
                    ' Each Masters page temporary key is removed one at a time. Removing a key
                    ' that is not in the session has no effect, so repeated or absent keys are
                    ' harmless.
                    HttpContext.Current.Session.Remove(strTempEnquiryType)
                    HttpContext.Current.Session.Remove(strTempCustomerType)
                    HttpContext.Current.Session.Remove(strTempCity)
                    HttpContext.Current.Session.Remove(strTempBudget)
                    HttpContext.Current.Session.Remove(strTempFloor)
                    HttpContext.Current.Session.Remove(strTempNationality)
                    HttpContext.Current.Session.Remove(strTempActionTaken)
                    HttpContext.Current.Session.Remove(strTempFirstQuestion)
                    HttpContext.Current.Session.Remove(strTempSalesPoint)
                    HttpContext.Current.Session.Remove(strTempPublication)

                    HttpContext.Current.Session.Remove(strTempPosition)

                    HttpContext.Current.Session.Remove(strTempPosition)
                    HttpContext.Current.Session.Remove(activeTab_Master)

                Case "Organization.aspx"
                    HttpContext.Current.Session.Remove(dtOrganizations)

                ' PendingFollowups.aspx matches but removes nothing.
                Case "PendingFollowups.aspx"

            End Select
        Catch ex As Exception
            ' Any failure, such as a missing HttpContext, is passed on to the caller and not
            ' handled here.
            Throw ex
        End Try

    End Sub

    Private Shared Sub ResetSessionKeys(ByVal strPageName As String)

    End Sub

End Class
