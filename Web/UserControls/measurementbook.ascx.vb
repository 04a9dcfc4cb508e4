' Provides the measurement-book grid that a host page embeds: each row holds a description,
' number, length, breadth, depth, quantity and remark, and the rows are stamped with the current
' WCRowId. The host sets the ViewState-backed properties and then calls InitializeControl. In edit
' mode the grid is filled from the XML kept in Session("XMLMBDt"); in browse mode it is filled
' read-only from WorkCompletionBL. Each add, remove or cancel rebuilds a DataTable from the posted
' text boxes, recomputes the total with CalculateMB and appends one blank entry row before
' rebinding. Back merges the current rows into the session XML and then raises BackResult or
' BackResultForReference.
Imports System.Text
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports BusinessLogicLayer
Imports System.Data
Imports HEntityFramework

Partial Class UserControls_MeasurementBook
    Inherits System.Web.UI.UserControl

    'This Event is to Be used to Redirect back to Browse page from user control
    Public Event BackResult()
    ''' <summary>
    ''' Raised by raiseSearchedTextSelectedEvent instead of BackResult when IsReferenceRequired is
    ''' True, carrying CarrierItemValue back to the host.
    ''' </summary>
    Public Event BackResultForReference(ByVal Reference As Integer)
    ''' <summary>
    ''' Raised after each add, remove, cancel and save rebind so the host can restore the state of
    ''' its other user controls across the postback.
    ''' </summary>
    Public Event MaintainControlState()

    ''' <summary>
    ''' Reading an unset ViewState entry converts Nothing to False, so BackResult is the default
    ''' event on Back.
    ''' </summary>
    Public Property IsReferenceRequired() As Boolean
        Get
            Return ViewState("IsReferenceRequired")
        End Get
        Set(ByVal value As Boolean)
            ViewState("IsReferenceRequired") = value
        End Set
    End Property

    ''' <summary>
    ''' Only passed back through BackResultForReference; unset reads as 0.
    ''' </summary>
    Public Property CarrierItemValue() As Integer
        Get
            Return ViewState("CarrierItemValue")
        End Get
        Set(ByVal value As Integer)
            ViewState("CarrierItemValue") = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the grid with a fresh table holding a single blank row, so any rows that were shown
    ''' are no longer bound; the integer locals are not read.
    ''' </summary>
    Private Sub BindGrid()
        Dim intTotalStock As Integer = 0
        Dim intMobilizationAdvance As Integer
        Dim intMaterialAdvance As Integer
        Dim intPrimeCostAdvance As Integer
        Dim intWorkDone As Integer = 0

        Dim dt As New DataTable
        dt = DesignTable()


        dt = AddRowToGrid(dt)

        gvDocument.DataSource = dt
        gvDocument.DataBind()

    End Sub

    ''' <summary>
    ''' Appends one empty row so the grid always shows a blank line for new entry. AcceptChanges
    ''' marks every row Unchanged, which keeps later removals from leaving rows in a Deleted state.
    ''' </summary>
    Private Function AddRowToGrid(ByVal dt As DataTable) As DataTable
        'Adding Row to Grid
        Dim dr As DataRow
        dr = dt.NewRow()
        dt.Rows.Add(dr)
        dt.AcceptChanges()
        Return dt
    End Function

    ''' <summary>
    ''' Column order matters: CalculateMB reads Number, Length, Breadth and Depth by position (2 to
    ''' 5), and imgBtnBack_Click copies rows by ItemArray position.
    ''' </summary>
    Private Function DesignTable() As DataTable
        Dim dt As New DataTable

        dt.Columns.Add(New DataColumn("WCRowID", System.Type.GetType("System.Int32")))
        dt.Columns.Add(New DataColumn("Description", System.Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("Number", System.Type.GetType("System.Decimal")))
        dt.Columns.Add(New DataColumn("Length", System.Type.GetType("System.Decimal")))
        dt.Columns.Add(New DataColumn("Breadth", System.Type.GetType("System.Decimal")))
        dt.Columns.Add(New DataColumn("Depth", System.Type.GetType("System.Decimal")))
        dt.Columns.Add(New DataColumn("Qty", System.Type.GetType("System.Decimal")))
        dt.Columns.Add(New DataColumn("Remark", System.Type.GetType("System.String")))
        Return dt

    End Function

    ''' <summary>
    ''' Must be called by the host after WCRowId, WODetailId, PageType and MBookFor are set. The ids
    ''' are copied into hidden fields first because PageSetting and the bind methods read those
    ''' fields, not the properties.
    ''' </summary>
    Public Sub InitializeControl()

        HdRowID.Value = WCRowId
        hdWODetailId.Value = WODetailId
        PageSetting()
        ' An unset PageType reads as Nothing, which VB string comparison treats as equal to
        ' String.Empty, so no grid is bound at all in that case.
        If PageType <> String.Empty Then
            ' PageType is a String compared with a number, so VB converts it to a number: "0"
            ' selects the editable session grid. Any other numeric text selects the read-only
            ' browse grid with the edit buttons hidden.
            If PageType = 0 Then
                BindGridWithSession()
            Else
                imgAddNew.Visible = False
                imgBtnBack.Visible = False
                imgbtnSave.Visible = False
                imgbtnRemove.Visible = False
                gvDocument.Enabled = False
                BindBrowseGrid()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles Exception
    ''' </summary>
    Private Sub ExceptionHandler(ByVal ex As System.Exception, Optional ByVal strAdditionalInfo As String = "")
        Try
        Catch exUnhandle As Exception
            Response.Write("<h1 style=" & Chr(34) & "font-family: Arial, Helvetica, sans-serif; font-size: 14px; font-weight: bold; color: #FF0000" & Chr(34) & ">Error in Application</h1> <br />" & exUnhandle.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the task and labour labels for the work-order detail in hdWODetailId, which is why
    ''' InitializeControl sets that field before calling this method.
    ''' </summary>
    Private Sub PageSetting()
        Dim obj As New WorkCompletionBL
        Dim dt As New DataTable

        Dim taskname As String
        Dim labourname As String
        ' "And" evaluates both sides, but both are plain string comparisons, so an unset MBookFor
        ' simply fails the test and falls through to the database lookup.
        If MBookFor <> String.Empty And MBookFor = "DPR" Then
            lblTaskName.Text = ""
        Else

            ' Expects at least one row, with the task name in column 0.
            dt = obj.GetTaskNameAndLabourNameForMB(CInt(hdWODetailId.Value))
            taskname = dt.Rows(0)(0).ToString()
            ' The labour label is columns 1 and 2 joined with no separator, using & string
            ' concatenation.
            labourname = dt.Rows(0)(1) & dt.Rows(0)(2)

            lblTaskName.Text = taskname
            lblLabourName.Text = labourname

        End If
    End Sub

    ''' <summary>
    ''' Used to create and add the JS and CSS links to head
    ''' </summary>
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
        ' For each resource, a text/css entry becomes a link element and a text/javascript entry
        ' becomes a script element, both added to the page header; entries of other types are
        ' ignored.
        Dim rcsResources As New List(Of ResourceURL)
        ''Create CSS link and add it to head
        Try
            For Each rscResource As ResourceURL In rcsResources
                If rscResource.ResourceType = "text/css" Then
                    Dim linkCss As New HtmlControls.HtmlLink
                    linkCss.Href = rscResource.ResourceHref
                    linkCss.Attributes.Add("rel", rscResource.ResourceRel)
                    linkCss.Attributes.Add("type", rscResource.ResourceType)
                    Me.Page.Header.Controls.Add(linkCss)

                End If
                'Create JSlink and add it to head
                If rscResource.ResourceType = "text/javascript" Then
                    Dim jsLink As New HtmlControls.HtmlGenericControl("script")
                    jsLink.Attributes("type") = rscResource.ResourceType
                    jsLink.Attributes("src") = rscResource.ResourceHref
                    Me.Page.Header.Controls.Add(jsLink)

                End If
            Next
        Catch ex As Exception
            Dim exStringBuilder As New StringBuilder
            exStringBuilder.Append("User=" & Session("username"))
            ExceptionHandler(ex, exStringBuilder.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Stamped into every rebuilt row's WCRowID and used to select this control's rows out of the
    ''' shared session XML.
    ''' </summary>
    Public Property WCRowId() As Integer
        Get
            Return ViewState("WCRowId")
        End Get
        Set(ByVal value As Integer)
            ViewState("WCRowId") = value
        End Set
    End Property

    Public Property WODetailId() As Integer
        Get
            Return ViewState("WODetailId")
        End Get
        Set(ByVal value As Integer)
            ViewState("WODetailId") = value
        End Set
    End Property

    ''' <summary>
    ''' Interpreted numerically by InitializeControl: "0" means editable, other numbers mean browse.
    ''' </summary>
    Public Property PageType() As String
        Get
            Return ViewState("PageType")

        End Get
        Set(ByVal value As String)
            ViewState("PageType") = value
        End Set
    End Property

    Public Property MBookFor() As String

        Get
            Return ViewState("MBookFor")
        End Get
        Set(ByVal value As String)
            ViewState("MBookFor") = value
        End Set

    End Property
    ''' <summary>
    ''' Set from hdTotalQty on Back so the host can read the last total computed by CalculateMB.
    ''' </summary>
    Public Property TotalQty() As Decimal
        Get
            Return ViewState("TotalQty")

        End Get
        Set(ByVal value As Decimal)
            ViewState("TotalQty") = value
        End Set

    End Property


    Private Enum MBFor
        WC = 1
        DPR = 2
    End Enum

    Protected Sub Transactions_MeasurementBook_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim ds As New DataSet
            Dim dt As New DataTable
            Dim dtOUT As New DataTable
            If Not IsPostBack Then
            End If

        Catch ex As Exception
            Dim exStringBuilder As New StringBuilder
            exStringBuilder.Append("User=" & Session("username"))
            ExceptionHandler(ex, exStringBuilder.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Browse mode shows the stored measurements for HdRowID. The total here is the sum of the
    ''' stored Qty column, not CalculateMB's product rule.
    ''' </summary>
    Private Sub BindBrowseGrid()

        Dim dt As DataTable
        Dim dr As DataRow
        dt = New DataTable
        Dim obj As New WorkCompletionBL
        dt = obj.GetTaskMeasurements(HdRowID.Value)
        Dim totalSum As Decimal = 0
        ' For example, stored quantities 2.5 and 4 display a total of 6.5.
        For Each row As DataRow In dt.Rows
            totalSum += row("Qty")
        Next
        textTotalQty.Text = totalSum
        ' The blank row is appended after summing so it does not add to the total, which matches
        ' the layout produced in edit mode.
        dr = dt.NewRow()
        dt.Rows.Add(dr)
        dt.AcceptChanges()
        gvDocument.DataSource = dt
        gvDocument.DataBind()

    End Sub

    ''' <summary>
    ''' Rebuilds the editable grid from the session XML, which can hold rows for several WCRowIds,
    ''' and keeps only those belonging to HdRowID.
    ''' </summary>
    Private Sub BindGridWithSession()
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dtOUT As New DataTable

        If Session("XMLMBDt") IsNot Nothing Then
            ' The session holds the text written by imgBtnBack_Click, so ReadXml recreates that
            ' table as ds.Tables(0).
            Dim srXMLPT As New System.IO.StringReader(Session("XMLMBDt"))

            ds.ReadXml(srXMLPT)
            If ds.Tables.Count > 0 Then

                dt = ds.Tables(0)
                dtOUT = dt.Clone()
                ' Selects the rows of other WCRowIds and removes them, leaving only this control's
                ' rows. For example, with rows for ids 5, 5 and 7 and HdRowID 5, only the two rows
                ' for id 5 remain.
                Dim drnew() As DataRow = dt.Select("WCRowID <> " & HdRowID.Value)

                If drnew.Length = 0 Then
                    dt = dt
                Else

                    For Each row As DataRow In drnew
                        dt.Rows.Remove(row)
                        dt = dt
                    Next
                End If

            Else
                dt = DesignTable()
            End If
        Else
            dt = DesignTable()
        End If

        ' The total is computed before the blank row is added, so CalculateMB only sees rows that
        ' carry values.
        CalculateMB(dt)
        dt = AddRowToGrid(dt)

        gvDocument.DataSource = dt
        gvDocument.DataBind()

    End Sub

    ''' <summary>
    ''' Sums, over all rows, the product Number × Length × Breadth × Depth, with any zero dimension
    ''' treated as 1. The result goes to the visible total box and to hdTotalQty, which Back later
    ''' reads. Example: rows (2, 3, 0, 0.5) and (0, 4, 0, 0) give 2×3×1×0.5 = 3 plus 1×4×1×1 = 4,
    ''' for a total of 7.
    ''' </summary>
    Private Sub CalculateMB(ByVal dt As DataTable)
        Dim length As Double
        Dim breadth As Double
        Dim depth As Double
        Dim number As Double
        Dim total As Double
        Dim qty As Double
        For Each row As DataRow In dt.Rows
            number = Convert.ToDouble(row(2))
            length = Convert.ToDouble(row(3))
            breadth = Convert.ToDouble(row(4))
            depth = Convert.ToDouble(row(5))
            ' Mapping 0 to 1 lets a measurement with fewer dimensions, such as a length only,
            ' still count as its own value.
            If number = 0 Then
                number = 1
            End If
            If length = 0 Then
                length = 1
            End If
            If breadth = 0 Then
                breadth = 1
            End If
            If depth = 0 Then
                depth = 1
            End If
            ' The Qty column is not used here; the total comes only from the four dimensions.
            total = number * length * breadth * depth
            qty = qty + total
        Next
        textTotalQty.Text = qty
        ' Kept in a hidden field as well as the text box so imgBtnBack_Click can copy it into
        ' TotalQty on postback.
        hdTotalQty.Value = qty

    End Sub

    ''' <summary>
    ''' Executes when Cancel Button is clicked in Edit Mode
    ''' </summary>
    Protected Sub gvDocument_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles gvDocument.RowCancelingEdit
        Try
            ' Leaves edit mode, then rebuilds the grid from the values currently posted in its
            ' text boxes.
            gvDocument.EditIndex = -1

            'Bring edit row back to Normal Grid Display
            Dim dt As DataTable = MakeMeasurementBook()
            ' Recomputing the total and adding the blank row follows the same order used by add
            ' and remove, so every path produces the same grid layout.
            CalculateMB(dt)
            dt = AddRowToGrid(dt)
            gvDocument.DataSource = dt
            gvDocument.DataBind()
            'We need to maintain state of user controls
            RaiseEvent MaintainControlState()

        Catch ex As Exception
            Dim exStringBuilder As New StringBuilder
            exStringBuilder.Append("User=" & Session("username"))
            ExceptionHandler(ex, exStringBuilder.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Executes when Save Button is clicked
    ''' </summary>
    Protected Sub imgbtnSave_Click(sender As Object, e As EventArgs) Handles imgbtnSave.Click

        ' Normalises an empty first cell to 0 in each grid row. The description check has no body,
        ' and BindGrid afterwards resets the grid to a single blank row.
        For Each Row As GridViewRow In gvDocument.Rows
            Dim textDescription As TextBox = CType(Row.FindControl("textDescription"), TextBox)
            Dim textNumber As TextBox = CType(Row.FindControl("textNumber"), TextBox)
            Dim textLength As TextBox = CType(Row.FindControl("textLength"), TextBox)
            Dim textBreadth As TextBox = CType(Row.FindControl("textBreadth"), TextBox)
            Dim textDepth As TextBox = CType(Row.FindControl("textDepth"), TextBox)
            Dim textQty As TextBox = CType(Row.FindControl("textQty"), TextBox)
            Dim textRemark As TextBox = CType(Row.FindControl("textRemark"), TextBox)

            If (Row.Cells(0).Text.Trim = "&nbsp;") Then
                Row.Cells(0).Text = 0
            End If

            If (textDescription.Text.Trim <> String.Empty) Then

            End If

        Next

        'Bind grid with new row added for further entry and Exit EditMode
        BindGrid()
        'We need to maintain state of user controls
        RaiseEvent MaintainControlState()
    End Sub

    ''' <summary>
    ''' Deletes a MB Rows
    ''' </summary>
    Protected Sub imgbtnRemove_Click(sender As Object, e As EventArgs) Handles imgbtnRemove.Click
        Try
            Dim dt As New DataTable

            ' UpdateMeasurementBook leaves out rows whose select box is checked, so rebinding its
            ' result removes those rows from the grid.
            dt = UpdateMeasurementBook()
            CalculateMB(dt)
            dt = AddRowToGrid(dt)


            gvDocument.DataSource = dt
            gvDocument.DataBind()

            'We need to maintain state of user controls
            RaiseEvent MaintainControlState()

        Catch ex As Exception
            Dim exStringBuilder As New StringBuilder
            exStringBuilder.Append("User=" & Session("username"))
            ExceptionHandler(ex, exStringBuilder.ToString())
        End Try
    End Sub

    Protected Sub gvDocument_RowCreated(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvDocument.RowCreated
        ' Hides the second column in both the header and the data rows so they stay aligned;
        ' footer and pager rows are left as they are.
        If (e.Row.RowType = DataControlRowType.DataRow) Or (e.Row.RowType = DataControlRowType.Header) Then
            e.Row.Cells(1).Visible = False
        End If
    End Sub

    Protected Sub imgBtnBack_Click(sender As Object, e As EventArgs) Handles imgBtnBack.Click

        Dim sw As New System.IO.StringWriter()
        Dim dt, dtmb As DataTable
        dt = New DataTable
        dtmb = New DataTable
        Dim ds As New DataSet()
        Dim dtSession As New DataTable()

        Try
            'bind grid and make xml
            dt = MakeMeasurementBook()

            ' When no session XML exists yet, only the current rows are written. Otherwise this
            ' control's old rows are replaced in the shared table, and rows for other WCRowIds are
            ' kept.
            If Session("XMLMBDt") IsNot Nothing Then
                Dim ssXML As New System.IO.StringReader(Session("XMLMBDt"))
                ds.ReadXml(ssXML)
                If ds.Tables.Count > 0 Then
                    dtSession = ds.Tables(0)

                    ' For example, if the session holds rows for ids 5 and 7 and HdRowID is 5, the
                    ' old id-5 rows are removed here and the current grid rows are appended in the
                    ' next loop.
                    Dim drs As DataRow() = dtSession.Select("WCRowID = " & HdRowID.Value)
                    If drs.Length = 0 Then
                    Else
                        For Each row As DataRow In drs
                            dtSession.Rows.Remove(row)
                            dtSession.AcceptChanges()
                        Next
                    End If
                    ' Rows are copied by ItemArray, which relies on the session table having the
                    ' same column order as DesignTable.
                    For Each row1 As DataRow In dt.Rows
                        dtSession.Rows.Add(row1.ItemArray)
                        dtSession.AcceptChanges()
                    Next
                    dt = dtSession
                End If
            End If
            ' The table name is set before writing, so the XML element names match what
            ' BindGridWithSession reads back as ds.Tables(0).
            dt.TableName = "MB"
            dt.WriteXml(sw, True)
            Session("XMLMBDt") = sw.ToString()

            ' Taken from the hidden field, so it reflects the total of the last CalculateMB run
            ' before Back, not the rows just merged.
            TotalQty = hdTotalQty.Value
            raiseSearchedTextSelectedEvent()


        Catch ex As Exception
            Dim exStringBuilder As New StringBuilder
            exStringBuilder.Append("User=" & Session("username"))
            ExceptionHandler(ex, exStringBuilder.ToString())
        End Try


    End Sub
    ''' <summary>
    ''' Serialises a table under the name "MB" to the same session key that imgBtnBack_Click writes.
    ''' </summary>
    Private Sub MakeXML(ByVal dt As DataTable)
        'XML of Item Details
        Dim sw As New StringWriter()
        dt.TableName = "MB"
        dt.WriteXml(sw, True)
        Session("XMLMBDt") = sw.ToString()
    End Sub

    ''' <summary>
    ''' Same rebuild as MakeMeasurementBook, but it also leaves out rows whose cbSelect box is
    ''' checked; this is how rows are deleted.
    ''' </summary>
    Private Function UpdateMeasurementBook() As DataTable

        Dim dtOut As New DataTable
        Dim dr As DataRow

        dtOut = DesignTable()
        For Each Row As GridViewRow In gvDocument.Rows
            dr = dtOut.NewRow()
            Dim cbselect As CheckBox = CType(Row.FindControl("cbSelect"), CheckBox)
            Dim textDescription As TextBox = CType(Row.FindControl("textDescription"), TextBox)
            Dim textNumber As TextBox = CType(Row.FindControl("textNumber"), TextBox)
            Dim textLength As TextBox = CType(Row.FindControl("textLength"), TextBox)
            Dim textBreadth As TextBox = CType(Row.FindControl("textBreadth"), TextBox)
            Dim textDepth As TextBox = CType(Row.FindControl("textDepth"), TextBox)
            Dim textQty As TextBox = CType(Row.FindControl("textQty"), TextBox)
            Dim textRemark As TextBox = CType(Row.FindControl("textRemark"), TextBox)

            ' A checked row, and any row whose quantity parses to 0 or less, is left out of the
            ' result.
            If Not cbselect.Checked Then
                ' Val reads the leading numeric part of the text: "12abc" gives 12 and an empty
                ' string gives 0. This drops the blank entry row.
                If (Val(textQty.Text) > 0) Then

                    dr.Item("WCRowID") = HdRowID.Value
                    dr.Item("Description") = textDescription.Text.Trim
                    dr.Item("Number") = Val(textNumber.Text)
                    dr.Item("Length") = Val(textLength.Text)
                    dr.Item("Breadth") = Val(textBreadth.Text)
                    dr.Item("Depth") = Val(textDepth.Text)
                    dr.Item("Qty") = Val(textQty.Text)
                    dr.Item("Remark") = textRemark.Text.Trim
                    dtOut.Rows.Add(dr)
                    dtOut.AcceptChanges()

                End If
            End If

        Next
        Return dtOut

    End Function


    ''' <summary>
    ''' Turns the posted grid text boxes back into a DesignTable-shaped table, stamping each kept
    ''' row with HdRowID, so edits survive each rebind.
    ''' </summary>
    Private Function MakeMeasurementBook() As DataTable

        Dim dtOut As New DataTable
        Dim dr As DataRow


        dtOut = DesignTable()
        For Each Row As GridViewRow In gvDocument.Rows
            dr = dtOut.NewRow()
            Dim textDescription As TextBox = CType(Row.FindControl("textDescription"), TextBox)
            Dim textNumber As TextBox = CType(Row.FindControl("textNumber"), TextBox)
            Dim textLength As TextBox = CType(Row.FindControl("textLength"), TextBox)
            Dim textBreadth As TextBox = CType(Row.FindControl("textBreadth"), TextBox)
            Dim textDepth As TextBox = CType(Row.FindControl("textDepth"), TextBox)
            Dim textQty As TextBox = CType(Row.FindControl("textQty"), TextBox)
            Dim textRemark As TextBox = CType(Row.FindControl("textRemark"), TextBox)
            ' An empty bound cell renders as "&nbsp;", so it is replaced with 0 here.
            If (Row.Cells(0).Text.Trim = "&nbsp;") Then
                Row.Cells(0).Text = 0
            End If
            ' Only rows with a positive quantity are kept; for example, a row with Qty "0" or with
            ' empty text is discarded even if other fields were filled in.
            If (Val(textQty.Text) > 0) Then

                dr.Item("WCRowID") = HdRowID.Value
                dr.Item("Description") = textDescription.Text.Trim
                dr.Item("Number") = Val(textNumber.Text)
                dr.Item("Length") = Val(textLength.Text)
                dr.Item("Breadth") = Val(textBreadth.Text)
                dr.Item("Depth") = Val(textDepth.Text)
                dr.Item("Qty") = Val(textQty.Text)
                dr.Item("Remark") = textRemark.Text.Trim
                dtOut.Rows.Add(dr)
                dtOut.AcceptChanges()

            End If

        Next
        Return dtOut

    End Function


    ''' <summary>
    ''' Adds a new empty row to the grid
    ''' </summary>
    Protected Sub imgAddNew_Click(sender As Object, e As EventArgs) Handles imgAddNew.Click

        Try
            Dim objMI As New HEntityFramework.MB()
            Dim dt As New DataTable

            dt = MakeMeasurementBook()
            CalculateMB(dt)
            dt = AddRowToGrid(dt)

            gvDocument.DataSource = dt
            gvDocument.DataBind()

            'We need to maintain state of user controls
            RaiseEvent MaintainControlState()

        Catch ex As Exception
            Dim exStringBuilder As New StringBuilder
            exStringBuilder.Append("User=" & Session("username"))
            ExceptionHandler(ex, exStringBuilder.ToString())
        End Try
    End Sub

    Protected Sub gvDocument_RowDataBound(sender As Object, e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gvDocument.RowDataBound

        If (e.Row.RowType = DataControlRowType.DataRow) Then
            Dim label1 As TextBox = CType(e.Row.FindControl("textDescription"), TextBox)
            Dim chkSelect As CheckBox = CType(e.Row.FindControl("cbSelect"), CheckBox)

            ' Rows with no description, including the blank entry row, get no remove checkbox.
            If (label1.Text = "") Then
                chkSelect.Visible = False
            End If
        End If

    End Sub

    Public Sub raiseSearchedTextSelectedEvent()
        ' Lets the host choose which callback it receives: with a reference, the CarrierItemValue
        ' it supplied is returned to it.
        If IsReferenceRequired Then
            RaiseEvent BackResultForReference(CarrierItemValue)
        Else
            RaiseEvent BackResult()
        End If
    End Sub

End Class
