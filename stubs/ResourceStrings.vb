' Stand-in for the hidden-string store that Utility's ResourceStrings.ai calls read from.
' It decodes nothing: it returns the id it is given as text.
Friend Module ResourceStrings

    Friend Function ai(ByVal id As Integer) As String
        Return id.ToString
    End Function

End Module
