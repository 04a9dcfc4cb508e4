' Lets a user pick a library, shows its contractor categories as checkboxes, and opens a report
' window for either the ticked categories or all contractors. On first load GetLibrary fills the
' library drop-down and may preselect library 64, then GetContractorCategory binds the categories
' for whatever is selected; changing the library re-runs that binding. Both print buttons register
' a startup script that opens ViewContractorReport.aspx in a new window, passing the organisation
' GUID from SessionManager. Every handler catches its exceptions and passes them to
' ExceptionHandler, which shows the text returned by Services.ErrorHandlingService in lblMessage.
Imports System.Text
Imports System.Web.UI

Partial Public Class ContractorListReport
    Inherits PageBase
    Implements System.Web.SessionState.IRequiresSessionState

#Region "Private Methods"

    ''' <summary>
    ''' Builds a context string that starts with the session user name, adds the caller's extra
    ''' details when they are non-empty, prefixes the page name, and shows whatever the error
    ''' service returns.
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As Exception, ByVal strAdditionalInfo As String)

        Try
            Dim strMessage As StringBuilder = New StringBuilder
            strMessage.Append("User=" & Session("username"))
            If strAdditionalInfo.Length > 0 Then
                strMessage.Append("; Additional Info=" & strAdditionalInfo)
            End If

            lblMessage.Visible = True
            lblMessage.InnerText = Services.ErrorHandlingService(ex, "ContractorListReport.aspx" & strMessage.ToString)

        Catch ex2 As Exception
            ' If logging or showing the error fails, the second exception is written straight into
            ' the response as a last resort.
            Response.Write("<h1 style=""font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000"">Error in Application</h1> <br />" & ex2.ToString())
        End Try
    End Sub

    Private Sub GetLibrary()

        Try
            Dim BAL As New DataAccessLayer.RateMasterDL
            Dim dt As New DataTable
            ' The library list is scoped to the organisation GUID held by SessionManager.
            dt = BAL.GetLibraryList(SessionManager.GUID)
            ddlLibrary.DataSource = dt
            ddlLibrary.DataTextField = "Lib_Name"
            ddlLibrary.DataValueField = "Lib_No"
            ddlLibrary.DataBind()

            ' The placeholder is inserted after DataBind, because binding replaces all items and
            ' would remove it.
            Dim dr As System.Web.UI.WebControls.ListItem = New System.Web.UI.WebControls.ListItem
            ' Value 0 is the "no library" marker that GetContractorCategory tests for.
            dr.Value = 0
            dr.Text = "Select Library"
            ddlLibrary.Items.Insert(0, dr)
            ' SelectedValue throws ArgumentOutOfRangeException if no item has this value, so it
            ' is set only when library 64 is in the list.
            If ddlLibrary.Items.FindByValue("64") IsNot Nothing Then
                ddlLibrary.SelectedValue = 64
            End If

            btn.Visible = True

        Catch ex As Exception
            Dim strMessage As StringBuilder = New StringBuilder
            strMessage.Append("User=" & Session("username"))
            strMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strMessage.ToString)
        End Try

    End Sub

    Private Sub GetContractorCategory()
        Try
            Dim BAL As New DataAccessLayer.ReportsDL
            ' SelectedValue is a string, so VB converts it for the numeric comparison; the
            ' placeholder "0" takes the Else branch and clears the category list.
            If ddlLibrary.SelectedValue > 0 Then
                Dim DT As DataTable = BAL.GetCategoryListLibWise(ddlLibrary.SelectedValue)

                ' When no categories come back, nothing is rebound or hidden, so the list and
                ' visibility left by the previous selection stay on the page.
                If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then
                    chkSelectAll.Visible = True
                    Category.Visible = True
                    chkContList.DataSource = DT
                    ' DataColumn.ToString returns the column name, so these lines set the bound
                    ' fields to Category_Name and Category_Code.
                    chkContList.DataTextField = DT.Columns("Category_Name").ToString()
                    chkContList.DataValueField = DT.Columns("Category_Code").ToString()
                    chkContList.DataBind()
                    btn.Visible = True
                End If
            Else
                chkSelectAll.Visible = False
                Category.Visible = False
                ' Binding Nothing empties the checkbox list, so no codes from an earlier library
                ' can be sent to the report.
                chkContList.DataSource = Nothing
                chkContList.DataBind()
                btn.Visible = False
            End If

        Catch ex As Exception
            Dim strMessage As StringBuilder = New StringBuilder
            strMessage.Append("User=" & Session("username"))
            strMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strMessage.ToString)
        End Try
    End Sub

#End Region

#Region "Event Handlers"

    Protected Overrides Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Page_Load(sender, e)

        Try
            ' Later postbacks rely on view state to keep both lists, so they are filled only on
            ' the first request.
            If Not Page.IsPostBack Then
                Category.Visible = False
                GetLibrary()
                ' Because GetLibrary may already have selected library 64, its categories show
                ' without any user action.
                GetContractorCategory()
            End If
        Catch ex As Exception
            Dim strMessage As StringBuilder = New StringBuilder
            strMessage.Append("User=" & Session("username"))
            ExceptionHandler(ex, strMessage.ToString)
        End Try
    End Sub


    Protected Sub btnReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReset.Click
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = ""
            ' Selecting the placeholder makes the following GetContractorCategory call take its
            ' clearing branch.
            ddlLibrary.SelectedValue = 0
            chkSelectAll.Checked = False
            GetContractorCategory()
            Category.Visible = False
        Catch ex As Exception
            Dim strMessage As StringBuilder = New StringBuilder
            strMessage.Append("User=" & Session("username"))
            strMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strMessage.ToString)
        End Try

    End Sub

    Protected Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = ""
            ' Clearing first means that, if building the new selection throws, an earlier
            ' selection is not left in session.
            Session("ContractorList") = Nothing
            Dim strFormulas As StringBuilder = New StringBuilder

            Dim selectedItems As New List(Of Integer)()
            For i As Integer = 0 To chkContList.Items.Count - 1
                If chkContList.Items(i).Selected Then
                    ' CInt throws if a category code is not numeric; the catch block below then
                    ' reports the error.
                    selectedItems.Add(CInt(chkContList.Items(i).Value))
                End If

            Next

            ' For example, ticked codes 3, 7 and 12 become "3;7;12", and nothing ticked gives "".
            ' The report page reads the selection (and the organisation) from the query string.
            Dim selectedCodes As String = String.Join(";", selectedItems.ToArray())
            ' The same code list is stored in session as well as sent on the query string.
            Session("ContractorList") = selectedCodes
            Dim s As String
            ' strFormulas is never appended to, so SelectionFormulas is sent as an empty value;
            ' the report name is ContractorList.
            s = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=ContractorList&SelectionFormulas=" & Server.UrlEncode(strFormulas.ToString()) & "&ContractorList=" & Server.UrlEncode(selectedCodes) & "&GUID=" & SessionManager.GUID & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
            ' RegisterStartupScript runs the script after the page loads, so the popup opens on
            ' the postback's response.
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", s)

        Catch ex As Exception
            Dim strMessage As StringBuilder = New StringBuilder
            strMessage.Append("User=" & Session("username"))
            strMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strMessage.ToString)
        End Try
    End Sub


    Protected Sub ddlLibrary_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlLibrary.SelectedIndexChanged
        Try
            GetContractorCategory()
        Catch ex As Exception
            Dim strMessage As StringBuilder = New StringBuilder
            strMessage.Append("User=" & Session("username"))
            strMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strMessage.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the full report by FileName and the organisation's GUID. Session("ContractorList") is neither read nor
    ''' cleared here.
    ''' </summary>
    Protected Sub btnPrintAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrintAll.Click
        Try
            lblMessage.Visible = False
            lblMessage.InnerText = ""

            Dim strFormulas As StringBuilder = New StringBuilder
            Dim s As String
            ' Requests the AllContractorList report with no category list, so the checkbox
            ' selection has no effect here.
            s = "<script language ='javascript' type ='text/javascript'>window.open('ViewContractorReport.aspx?FileName=AllContractorList&SelectionFormulas=" & Server.UrlEncode(strFormulas.ToString()) & "&GUID=" & SessionManager.GUID & "', '_blank', 'toolbar=yes, scrollbars=yes, resizable=yes, top=0, left=0, width=1000, height=650');</script>"
            Page.ClientScript.RegisterStartupScript(Me.GetType(), "r", s)

        Catch ex As Exception
            Dim strMessage As StringBuilder = New StringBuilder
            strMessage.Append("User=" & Session("username"))
            strMessage.Append("; Comp=" & Session("CompName"))
            ExceptionHandler(ex, strMessage.ToString)
        End Try
    End Sub

#End Region

End Class
