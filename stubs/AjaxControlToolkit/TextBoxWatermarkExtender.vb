' Stands in for AjaxControlToolkit.TextBoxWatermarkExtender: the watermark text is rendered as the target text
' box's placeholder attribute.
Public Class TextBoxWatermarkExtender
    Inherits ExtenderControlBase

    Public Property WatermarkText As String

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        MyBase.OnPreRender(e)
        If Enabled Then SetAttribute(FindControlByID(TargetControlID), "placeholder", WatermarkText)
    End Sub
End Class
