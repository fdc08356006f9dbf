Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Module FontLoader

    Private fontCollection As PrivateFontCollection = Nothing

    Public Sub LoadFontIntoMemory()
        Try
            fontCollection = New PrivateFontCollection()
            Dim fontMemPointer As IntPtr = Marshal.AllocCoTaskMem(My.Resources.Raleway_Light.Length)
            Marshal.Copy(My.Resources.Raleway_Light, 0, fontMemPointer, My.Resources.Raleway_Light.Length)
            ' The collection reads the font from this memory for as long as it is used, so it is
            ' not freed.
            fontCollection.AddMemoryFont(fontMemPointer, My.Resources.Raleway_Light.Length)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Public ReadOnly Property GetFont(ByVal size As Single, style As FontStyle, unit As GraphicsUnit, charSet As Byte) As Font
        Get
            If fontCollection Is Nothing Then
                LoadFontIntoMemory()
            End If
            Return New Font(fontCollection.Families(0), size, style, unit, charSet)
        End Get
    End Property

End Module
