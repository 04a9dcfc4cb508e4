''' <summary>
''' GRN business layer. WorkCompletionBrowse only creates one; it calls no member.
''' </summary>
Public Class GRNBL
End Class
