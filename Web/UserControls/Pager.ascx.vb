''' <summary>
''' Pager under a grid. The host binds the grid for page PagerCurrentPage (1-based; minus
''' DataContainerPageIndexPageNumberDifference it is the 0-based index the procedures take) with
''' PagerDataContainerSize rows, sets PagerRecordCount and PagerMaxPageIndex, and calls PopulatePager.
''' When the user picks a page (First, Previous, Next, Last or a typed number) or a page size, the
''' pager sets PagerCurrentPage, raises BindDataContainer for the host to bind that page, and shows
''' it. PopulatePager(PagerHide) hides the pager; the host shows it again through Visible.
''' </summary>
Public Class Pager
    Inherits System.Web.UI.UserControl

    Protected WithEvents lnkFirst As LinkButton
    Protected WithEvents lnkPrevious As LinkButton
    Protected WithEvents txtPageNumber As TextBox
    Protected WithEvents lblPageInfo As Label
    Protected WithEvents lnkNext As LinkButton
    Protected WithEvents lnkLast As LinkButton
    Protected WithEvents ddlPagerGridSize As DropDownList

    Public Event BindDataContainer()

    Public Property PagerInitialDataContainerSize() As Integer = 10

    Public ReadOnly Property FirstPage() As Integer
        Get
            Return 1
        End Get
    End Property

    Public ReadOnly Property DataContainerPageIndexPageNumberDifference() As Integer
        Get
            Return 1
        End Get
    End Property

    Public ReadOnly Property PagerHide() As Integer
        Get
            Return 0
        End Get
    End Property

    Public Property PagerCurrentPage() As Integer
        Get
            Return If(ViewState("PagerCurrentPage") Is Nothing, FirstPage, CInt(ViewState("PagerCurrentPage")))
        End Get
        Set(ByVal value As Integer)
            ViewState("PagerCurrentPage") = value
        End Set
    End Property

    Public Property PagerDataContainerSize() As Integer
        Get
            Return If(ViewState("PagerDataContainerSize") Is Nothing, PagerInitialDataContainerSize, CInt(ViewState("PagerDataContainerSize")))
        End Get
        Set(ByVal value As Integer)
            ViewState("PagerDataContainerSize") = value
        End Set
    End Property

    Public Property PagerRecordCount() As Integer
        Get
            Return CInt(ViewState("PagerRecordCount"))
        End Get
        Set(ByVal value As Integer)
            ViewState("PagerRecordCount") = value
        End Set
    End Property

    Public Property PagerMaxPageIndex() As Integer
        Get
            Return CInt(ViewState("PagerMaxPageIndex"))
        End Get
        Set(ByVal value As Integer)
            ViewState("PagerMaxPageIndex") = value
        End Set
    End Property

    Public Sub SetPagerFirstPage()
        PagerCurrentPage = FirstPage
    End Sub

    Public Sub PopulatePager(ByVal intCurrentPage As Integer)
        If intCurrentPage = PagerHide Then
            Me.Visible = False
            Return
        End If
        PagerCurrentPage = intCurrentPage
        txtPageNumber.Text = CStr(intCurrentPage)
        lblPageInfo.Text = "of " & PagerMaxPageIndex & " (" & PagerRecordCount & " records)"
        lnkFirst.Enabled = intCurrentPage > FirstPage
        lnkPrevious.Enabled = lnkFirst.Enabled
        lnkNext.Enabled = intCurrentPage < PagerMaxPageIndex
        lnkLast.Enabled = lnkNext.Enabled
        ddlPagerGridSize.SelectedValue = CStr(PagerDataContainerSize)
    End Sub

    Protected Sub lnkPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkFirst.Click, lnkPrevious.Click, lnkNext.Click, lnkLast.Click
        Select Case CType(sender, LinkButton).CommandArgument
            Case "First"
                GoToPage(FirstPage)
            Case "Previous"
                GoToPage(PagerCurrentPage - 1)
            Case "Next"
                GoToPage(PagerCurrentPage + 1)
            Case "Last"
                GoToPage(PagerMaxPageIndex)
        End Select
    End Sub

    Protected Sub txtPageNumber_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPageNumber.TextChanged
        GoToPage(CInt(Val(txtPageNumber.Text)))
    End Sub

    Protected Sub ddlPagerGridSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlPagerGridSize.SelectedIndexChanged
        PagerDataContainerSize = CInt(ddlPagerGridSize.SelectedValue)
        GoToPage(FirstPage)
    End Sub

    ''' <summary>Pages outside 1 to PagerMaxPageIndex go to the nearest end.</summary>
    Private Sub GoToPage(ByVal intPage As Integer)
        PagerCurrentPage = Math.Max(FirstPage, Math.Min(intPage, PagerMaxPageIndex))
        RaiseEvent BindDataContainer()
        PopulatePager(PagerCurrentPage)
    End Sub

End Class
