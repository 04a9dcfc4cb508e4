' Stands in for CrystalDecisions.Web.CrystalReportViewer: renders, inside a div, the listing of the
' ReportDocument given as ReportSource (see ReportDocument.vb) with the viewer's ParameterFieldInfo added.
' No toolbar, group tree or logo is rendered.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.Web

    Public Class CrystalReportViewer
        Inherits WebControl

        Public Property ReportSource As Object
        Public Property ParameterFieldInfo As ParameterFields
        Public Property HasCrystalLogo As Boolean = True
        Public Property HasToggleGroupTreeButton As Boolean = True

        ' Nothing is cached, so there is nothing to refresh.
        Public Sub RefreshReport()
        End Sub

        Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
            Get
                Return HtmlTextWriterTag.Div
            End Get
        End Property

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            Dim report As ReportDocument = TryCast(ReportSource, ReportDocument)
            If report IsNot Nothing Then writer.Write(report.ToHtml(ParameterFieldInfo))
        End Sub
    End Class

End Namespace
