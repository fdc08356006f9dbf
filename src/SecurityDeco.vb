Imports System.Runtime.InteropServices

Public Class SecurityDeco
    Sub ActiveSecu()
        For Each Deco As ListViewItem In Form_Main.lvsecurity.Items
            ' Keeps the text before the last dot, because GetProcessesByName takes names without
            ' an extension: "app.exe" gives "app", and a name without a dot is kept whole.
            Form_Main.AddDebug("Kill process: " & IO.Path.GetFileNameWithoutExtension(Deco.Text) & vbNewLine)
            KillProcess(IO.Path.GetFileNameWithoutExtension(Deco.Text))
        Next
    End Sub

    Private Sub KillProcess(ProcName As String)
        Dim p() As Process = Process.GetProcessesByName(ProcName)
        ' UBound of an empty array is -1, so the loop is skipped when no process matches.
        If Not UBound(p) = "-1" Then
            For Each proc As Process In p
                proc.Kill()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the Id of the first matching process, or 0 when none is running.
    ''' </summary>
    Private Function GetProcPid(ProcName As String) As Integer
        Dim p() As Process = Process.GetProcessesByName(ProcName)
        If Not UBound(p) = "-1" Then
            For Each proc As Process In p
                Return proc.Id
            Next
        End If
        Return 0
    End Function

End Class
