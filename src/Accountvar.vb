''' <summary>
''' Keeps one shared account record whose username, password and validity date are all strings.
''' </summary>
Module Accountvar

    Structure AccountInfos
        Dim Username As String
        Dim Password As String
        Dim ValidityDate As String
    End Structure

    Public Account As AccountInfos

End Module
