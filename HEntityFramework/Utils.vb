Imports System.Text.RegularExpressions

''' <summary>
''' Helpers for pages that import HEntityFramework.Utils.
''' </summary>
Public Module Utils
    ''' <summary>
    ''' MatchEvaluator for the PAN search: wraps the matched text in the search highlight span.
    ''' </summary>
    Public Function UpdatePANText(ByVal matchPANNo As Match) As String
        Return String.Format("<span class='SearchTextHighlight'>{0}</span>", matchPANNo.Value)
    End Function
End Module
