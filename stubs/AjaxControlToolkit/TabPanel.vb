' Stands in for AjaxControlToolkit.TabPanel: one tab of a TabContainer. Its ContentTemplate is instantiated into
' the panel once (TemplateInstance.Single), so the controls in it are fields of the page. It renders as a div,
' hidden (display:none) unless it is the container's active tab.
Imports System.ComponentModel

Public Class TabPanel
    Inherits WebControl
    Implements INamingContainer

    Public Property HeaderText As String

    <Browsable(False), PersistenceMode(PersistenceMode.InnerProperty), TemplateInstance(TemplateInstance.Single)>
    Public Property ContentTemplate As ITemplate

    Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
        Get
            Return HtmlTextWriterTag.Div
        End Get
    End Property

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        If ContentTemplate IsNot Nothing Then ContentTemplate.InstantiateIn(Me)
    End Sub

    Protected Overrides Sub AddAttributesToRender(ByVal writer As HtmlTextWriter)
        MyBase.AddAttributesToRender(writer)
        Dim container As TabContainer = TryCast(Parent, TabContainer)
        If container IsNot Nothing AndAlso container.ActiveTab IsNot Me Then writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none")
    End Sub
End Class
