' Validates the product license against the GetFaith web service, stores the result encrypted in
' the database, and reads it back into session state. License_Faith joins the service reply into a
' '#'-separated string and saves it. License_Read decrypts that string and copies each field by
' position into SessionManager, so the two must agree on field order. The usage and linking
' methods run DataAccessLayer queries and turn row counts into True or False, and progress and
' failures of the license methods go to Logger.
Imports System.Net
Imports System.IO

Public Class CustomClasses
    ''' <summary>
    ''' Treats the service as reachable if a read stream to its URL opens. Nothing is read, and any
    ''' exception, such as a DNS or HTTP error, yields False.
    ''' </summary>
    Public Shared Function CheckForInternetConnection() As Boolean
        Try
            Dim client As New GetFaith.GetFaith
            Using clnt As New WebClient()
                Using stream As Stream = clnt.OpenRead(client.Url())
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The key check is sent with a fixed final argument of 2, and a reply with valid = False
    ''' returns False and stores nothing. Failures while logging or saving return False from the
    ''' inner handler. Failures earlier, in the service calls or in JSON deserialization, fall back
    ''' to HasStoredActivation, so a key activated before still passes when the service cannot be
    ''' reached.
    ''' </summary>
    Public Shared Function License_Faith(LicenseKey As String, GUID As String, InstallationId As String) As Boolean
        'New Logger 
        Dim writer As New Logger()
        writer.WriteToFile("Start : License_Faith")
        Try
            Dim ws_policy As New GetFaith.GetFaith
            Dim result As Object
            result = ws_policy.CheckKey(LicenseKey, GUID, InstallationId, 2)
            Dim ser As New System.Web.Script.Serialization.JavaScriptSerializer
            Dim response1 As New mesg
            Dim dtMenu As DataTable
            Dim ws_Menu As New GetFaith.GetFaith
            dtMenu = ws_Menu.CheckPullMenuStatus(LicenseKey)
            response1 = ser.Deserialize(Of mesg)(result)
            If response1.valid = False Then
                writer.WriteToFile("Faith : Key validation failed")
                Return False
            End If
            Try
                writer.WriteToFile("Valid_till - " + response1.valid_till)
                writer.WriteToFile("Date.Now - " + Date.Now)
                ' Field order must match the indexes License_Read reads: 0 key, 1 modules, 2 a
                ' fixed literal read back as Valid_Till, 3 valid flag, 4 message, 5 today as
                ' dd/MM/yyyy, 6 license type, 7 concurrency count, 8 warning. A '#' inside any
                ' field, such as the message, would shift every later index.
                Dim strResponse As String = LicenseKey & "#" & response1.Modules & "#" & "2020-12-31" & "#" & response1.valid & "#" & response1.message & "#" & Date.Now.ToString("dd/MM/yyyy") & "#" & response1.License_Type & "#" & response1.ConcurrencyCount & "#" & response1.warning
                writer.WriteToFile("Activation_Details - " + strResponse)
                Dim objDA As New DataAccessLayer.DataAccess
                ' Only the encrypted form is stored, and License_Read reverses it with
                ' EncryptionVB6.Decrypt.
                objDA.License_Activation_InsertUpdate(LicenseKey, EncryptionVB6.Encrypt(strResponse))
                Return True
            Catch ex As Exception
                writer.WriteToFile("Inner try exception - " + ex.Message)
                Return False
            End Try
        Catch ex As Exception
            writer.WriteToFile("Exception - License_Faith: " + ex.Message)
            Return HasStoredActivation(LicenseKey)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when at least one activation row exists for the key, without decrypting or
    ''' checking the row. A null table or any exception gives False.
    ''' </summary>
    Private Shared Function HasStoredActivation(LicenseKey As String) As Boolean
        Try
            Dim da As New DataAccessLayer.DataAccess
            Dim dt As DataTable = da.GetLicense_ActivationDetails(LicenseKey)
            Return dt IsNot Nothing AndAlso dt.Rows.Count > 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts True and turns False when either of the first two result sets has any rows. Whenever
    ''' at least one table comes back, table 1 is also read, so the query must return two result
    ''' sets or this throws.
    ''' </summary>
    Public Shared Function License_Usage_Type1(License_Key As String, User_Name As String, IPAddress As String, Optional ByVal BrowserFingerPrintKey As String = "") As Boolean

        Dim da As New DataAccessLayer.DataAccess
        License_Usage_Type1 = True
        Dim ds As DataSet
        ds = da.License_Usage_Type1(License_Key, User_Name, IPAddress, BrowserFingerPrintKey)
        If Not IsNothing(ds.Tables) Then
            If ds.Tables.Count > 0 Then

                If ds.Tables(0).Rows.Count > 0 Then
                    License_Usage_Type1 = False
                End If
                If ds.Tables(1).Rows.Count > 0 Then
                    License_Usage_Type1 = False
                End If
            End If
        End If

        Return License_Usage_Type1
    End Function

    ''' <summary>
    ''' Returns the License_Usage_Type2_Count column of the first row, or 0 when there are no rows.
    ''' The value passes through ToString and is converted implicitly to Int32, so "3" gives 3 and a
    ''' non-numeric value throws.
    ''' </summary>
    Public Shared Function License_Usage_Type2(License_Key As String, User_Name As String, IPAddress As String) As Int32
        Dim da As New DataAccessLayer.DataAccess
        License_Usage_Type2 = 0
        Dim dt As DataTable
        dt = da.License_Usage_Type2(License_Key, User_Name, IPAddress)
        If dt.Rows.Count > 0 Then
            License_Usage_Type2 = dt.Rows(0).Item("License_Usage_Type2_Count").ToString
        End If
        Return License_Usage_Type2
    End Function

    ''' <summary>
    ''' Loads the stored activation for the key into SessionManager and returns True, while no row
    ''' or any exception returns False. Fields are copied one index at a time, so a record with
    ''' fewer fields leaves the missing session values at whatever they held before.
    ''' </summary>
    Public Shared Function License_Read(LicenseKey As String) As Boolean
        'New Logger 
        Dim writer As New Logger()
        writer.WriteToFile("Start : License_Read")
        Try
            Dim da As New DataAccessLayer.DataAccess
            Dim dt As DataTable
            dt = da.GetLicense_ActivationDetails(LicenseKey)
            If dt.Rows.Count > 0 Then
                Dim strActivationDetails() As String
                Dim RevalidationDate As String, RevalidationDate1 As String, RevalidationDate2 As String

                ' Only the first row is used if the query returns several.
                strActivationDetails = EncryptionVB6.Decrypt(dt.Rows(0).Item("Activation_Details")).Split("#")
                For i As Integer = 0 To strActivationDetails.Length - 1
                    If i = 0 Then
                        SessionManager.AD_LicenseKey = strActivationDetails(0)
                        writer.WriteToFile("LicenseKey : " + strActivationDetails(0))
                    End If
                    If i = 1 Then
                        SessionManager.AD_Modules = strActivationDetails(1)
                        writer.WriteToFile("Modules : " + strActivationDetails(1))
                    End If
                    If i = 2 Then
                        SessionManager.AD_Valid_Till = strActivationDetails(2)
                        writer.WriteToFile("Valid_Till : " + strActivationDetails(2))
                    End If
                    If i = 3 Then
                        SessionManager.AD_status = strActivationDetails(3)
                        writer.WriteToFile("status : " + strActivationDetails(3))
                    End If
                    If i = 4 Then
                        SessionManager.AD_Message = strActivationDetails(4)
                        writer.WriteToFile("Message : " + strActivationDetails(4))
                    End If
                    ' Rearranges the saved dd/MM/yyyy date into yyyy-MM-dd, with Substring(0, 4)
                    ' keeping only the first four characters of the year part. A value without two
                    ' slashes throws, and the outer handler then returns False after fields 0 to 4
                    ' are already in the session.
                    If i = 5 Then
                        writer.WriteToFile("strActivation_Details(5) : " + strActivationDetails(5).Trim)
                        RevalidationDate = strActivationDetails(5).Trim
                        RevalidationDate2 = RevalidationDate.Split("/")(2).Substring(0, 4)
                        RevalidationDate1 = RevalidationDate.Split("/")(1)
                        RevalidationDate = RevalidationDate.Split("/")(0)
                        SessionManager.AD_Updated_On = RevalidationDate2 + "-" + RevalidationDate1 + "-" + RevalidationDate

                        writer.WriteToFile("Updated_On : " + RevalidationDate2 + "-" + RevalidationDate1 + "-" + RevalidationDate)
                    End If
                    If i = 6 Then
                        SessionManager.AD_LicenseType = strActivationDetails(6)
                        writer.WriteToFile("LicenseType : " + strActivationDetails(6))
                    End If
                    If i = 7 Then
                        SessionManager.AD_ConcurrencyCount = strActivationDetails(7)
                        writer.WriteToFile("ConcurrencyCount : " + strActivationDetails(7))
                    End If
                    ' The stored warning is only logged, and the session flag is always set to
                    ' False.
                    If i = 8 Then
                        SessionManager.AD_Warning = False
                        writer.WriteToFile("Warning : " + strActivationDetails(8))
                    End If
                    License_Read = True
                Next
                Return True
            Else
                writer.WriteToFile("GetLicense_ActivationDetails Returns 0 Records")
                Return False
            End If
        Catch ex As Exception
            writer.WriteToFile("Exception - License_Read: " + ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inputs are trimmed before the lookup, and the result is False only when the first row's
    ''' KeyCount is above 1. No rows, a count of 1, or a non-numeric count (which Val turns into 0)
    ''' all return True.
    ''' </summary>
    Public Shared Function License_Linking(LicenseKey As String, GUID As String) As Boolean
        Dim da As New DataAccessLayer.DataAccess
        Dim dt As DataTable

        dt = da.CheckDuplicateKey(LicenseKey.Trim(), GUID.Trim())

        License_Linking = True

        If dt.Rows.Count > 0 Then
            If Val(dt.Rows(0).Item("KeyCount")) > 1 Then
                License_Linking = False
            End If
        End If

        Return License_Linking
    End Function


End Class
