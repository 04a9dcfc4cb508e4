' Stands in for AjaxControlToolkit.CollapsiblePanelExtender. The TargetControlID panel is rendered hidden
' (display:none) while collapsed; ClientState ("true"/"false"), when set, wins over Collapsed as the toolkit's
' client state does. In the browser a click on CollapseControlID/ExpandControlID toggles the panel.
Public Class CollapsiblePanelExtender
    Inherits ExtenderControlBase

    Public Property Collapsed As Boolean
        Get
            Return CBool(If(ViewState("Collapsed"), False))
        End Get
        Set(ByVal value As Boolean)
            ViewState("Collapsed") = value
        End Set
    End Property

    Public Property ClientState As String
        Get
            Return CStr(ViewState("ClientState"))
        End Get
        Set(ByVal value As String)
            ViewState("ClientState") = value
        End Set
    End Property

    Public Property CollapseControlID As String
    Public Property ExpandControlID As String
    Public Property ImageControlID As String
    Public Property AutoExpand As Boolean

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        Dim target As Control = FindControlByID(TargetControlID)
        If Not Enabled OrElse target Is Nothing Then Return
        Dim isCollapsed As Boolean = If(String.IsNullOrEmpty(ClientState), Collapsed, String.Equals(ClientState, "true", StringComparison.OrdinalIgnoreCase))
        Dim style As CssStyleCollection = StyleOf(target)
        If style IsNot Nothing Then
            If isCollapsed Then style("display") = "none" Else style.Remove("display")
        End If
        Dim toggle As String = "var p=document.getElementById('" & target.ClientID & "');p.style.display=p.style.display=='none'?'':'none';"
        SetAttribute(FindControlByID(CollapseControlID), "onclick", toggle)
        If ExpandControlID <> CollapseControlID Then SetAttribute(FindControlByID(ExpandControlID), "onclick", toggle)
    End Sub
End Class
