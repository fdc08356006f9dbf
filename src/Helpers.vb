Public Module Helpers
    ''' <summary>
    ''' Reads an HTML colour such as "#ffffff".
    ''' </summary>
    Public Function ColorFromHex(ByVal hex As String) As Color
        Return ColorTranslator.FromHtml(hex)
    End Function
End Module
