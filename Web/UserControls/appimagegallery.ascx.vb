' Fetches a record's attached documents, sorts them by file extension into a video table and an
' image table, and binds these to rptVideos and dlImages. DocRefID and DocTypeID are kept in
' ViewState so they survive postbacks, and must be set before LoadImages is called.
Imports System.Data
Imports System.Web.UI
Imports DataAccessLayer

Partial Class UserControls_AppImageGallery
    Inherits System.Web.UI.UserControl

    Public Property DocRefID() As Integer
        Get
            Return ViewState("DocRefID")
        End Get
        Set(ByVal value As Integer)
            ViewState("DocRefID") = value
        End Set
    End Property

    Public Property DocTypeID() As Integer
        Get
            Return ViewState("DocTypeID")
        End Get
        Set(ByVal value As Integer)
            ViewState("DocTypeID") = value
        End Set
    End Property

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Returns 1 when the query returned any rows, even if none matched a video or image extension,
    ''' and 0 otherwise.
    ''' </summary>
    Function LoadImages() As Integer
        Dim dltable As DataTable
        Dim vidTable As DataTable
        Dim workCompletionData As New WorkCompletionDL()
        dltable = workCompletionData.GetAppDocuments(DocRefID, DocTypeID, SessionManager.GUID())
        Dim dt2 As New DataTable

        dt2.Columns.Add("Location")

        Dim vidDT As New DataTable
        vidDT.Columns.Add("VidPath")
        vidDT.Columns.Add("VidName")

        For Each row As DataRow In dltable.Rows
            ' Contains matches the extension anywhere in the name, and video is tested first, so
            ' such rows never reach the image branch.
            If row.Field(Of String)("Location").Contains(".mp4") Or row.Field(Of String)("Location").Contains(".3gp") Or row.Field(Of String)("Location").Contains(".wmv") Then
                Dim vidRow As DataRow = vidDT.NewRow()
                ' For example, "vids/" plus "a.mp4" gives "vids/a.mp4".
                vidRow("VidPath") = row("TypeLocation").ToString().Trim() + row("Location").ToString().Trim()
                vidRow("VidName") = row("Location").ToString().Trim()
                vidDT.Rows.Add(vidRow)
            ElseIf row.Field(Of String)("Location").Contains(".jpg") Then
                ' Images are kept only for document types 41 and 26; other types give an empty
                ' gallery.
                If ViewState("DocTypeID") = 41 Or ViewState("DocTypeID") = 26 Then
                    Dim dr As DataRow = dt2.NewRow()
                    ' For example, Location "a.jpg" and TypeLocation "T" give "a.jpg&Type=T&GUID="
                    ' followed by the session GUID.
                    dr("Location") = row("Location").ToString.Trim() + "&Type=" + row("TypeLocation").ToString().Trim() + "&GUID=" + SessionManager.GUID().ToString()
                    dt2.Rows.Add(dr)
                ElseIf ViewState("DocTypeID") = 26 Then
                    row("Location") = row("Location").ToString.Trim() + "&Type=" + row("TypeLocation").ToString().Trim() + "&GUID=" + SessionManager.GUID().ToString()
                End If
            End If
        Next

        dlImages.DataSource = dt2
        dlImages.DataBind()

        rptVideos.DataSource = vidDT
        rptVideos.DataBind()


        If dltable.Rows.Count > 0 Then
            Return 1
        Else
            Return 0
        End If
    End Function

End Class
