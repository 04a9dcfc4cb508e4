Option Strict On
Option Explicit On


Partial Public Class UserControls_AppImageGallery

    '''<summary>
    '''dlImages control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dlImages As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''rptVideos control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptVideos As Global.System.Web.UI.WebControls.Repeater
End Class
