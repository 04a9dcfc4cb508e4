' Stands in for AjaxControlToolkit.TabContainer. It renders a header link per enabled tab and then every panel,
' the inactive ones hidden (display:none) so that their fields still post back. There is no switching in the
' browser: a header link always posts back, makes its tab active and raises ActiveTabChanged when the active
' tab changes (AutoPostBack makes no difference).
Imports System.ComponentModel

<ParseChildren(False), PersistChildren(True)>
Public Class TabContainer
    Inherits WebControl
    Implements INamingContainer, IPostBackEventHandler

    Public Event ActiveTabChanged As EventHandler

    Public Property AutoPostBack As Boolean

    Public ReadOnly Property Tabs As List(Of TabPanel)
        Get
            Return Controls.OfType(Of TabPanel)().ToList()
        End Get
    End Property

    Public Property ActiveTabIndex As Integer
        Get
            Return CInt(If(ViewState("ActiveTabIndex"), 0))
        End Get
        Set(ByVal value As Integer)
            ViewState("ActiveTabIndex") = value
        End Set
    End Property

    <Browsable(False)>
    Public Property ActiveTab As TabPanel
        Get
            Dim list As List(Of TabPanel) = Tabs
            Return If(ActiveTabIndex >= 0 AndAlso ActiveTabIndex < list.Count, list(ActiveTabIndex), Nothing)
        End Get
        Set(ByVal value As TabPanel)
            ActiveTabIndex = Tabs.IndexOf(value)
        End Set
    End Property

    Protected Overrides ReadOnly Property TagKey As HtmlTextWriterTag
        Get
            Return HtmlTextWriterTag.Div
        End Get
    End Property

    ' Only the TabPanels of the markup are kept (the white space between them is dropped).
    Protected Overrides Sub AddParsedSubObject(ByVal obj As Object)
        If TypeOf obj Is TabPanel Then Controls.Add(DirectCast(obj, TabPanel))
    End Sub

    Protected Overridable Sub OnActiveTabChanged(ByVal e As EventArgs)
        RaiseEvent ActiveTabChanged(Me, e)
    End Sub

    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        Dim index As Integer = CInt(eventArgument)
        If index <> ActiveTabIndex Then
            ActiveTabIndex = index
            OnActiveTabChanged(EventArgs.Empty)
        End If
    End Sub

    Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
        Dim list As List(Of TabPanel) = Tabs
        writer.AddAttribute(HtmlTextWriterAttribute.Class, "ajax__tab_header")
        writer.RenderBeginTag(HtmlTextWriterTag.Div)
        For i As Integer = 0 To list.Count - 1
            If list(i).Enabled AndAlso list(i).Visible Then
                writer.AddAttribute(HtmlTextWriterAttribute.Class, If(i = ActiveTabIndex, "ajax__tab_active", "ajax__tab_tab"))
                writer.AddAttribute(HtmlTextWriterAttribute.Href, Page.ClientScript.GetPostBackClientHyperlink(Me, i.ToString()))
                writer.RenderBeginTag(HtmlTextWriterTag.A)
                writer.WriteEncodedText(If(list(i).HeaderText, ""))
                writer.RenderEndTag()
            End If
        Next
        writer.RenderEndTag()
        writer.AddAttribute(HtmlTextWriterAttribute.Class, "ajax__tab_body")
        writer.RenderBeginTag(HtmlTextWriterTag.Div)
        For Each panel As TabPanel In list
            panel.RenderControl(writer)
        Next
        writer.RenderEndTag()
    End Sub
End Class
