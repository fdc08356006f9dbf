' Runs a borderless log window whose text box can be saved to a file, copied or cleared, and which
' the user drags by its header panel. Mouse down on the header records the grab point, mouse move
' shifts the form while the drag flag is set, and mouse up ends it. Closing only hides the form,
' so the same instance and its log text survive between showings.
Imports System.ComponentModel
Imports System.IO

Public Class FrmDebug

    ''' <summary>
    ''' The drag flag is set only by a left press on the header, and the two coordinates store where
    ''' in the header that press landed.
    ''' </summary>
    Private IsFormBeingDragged As Boolean = False
    Private MouseDownX As Integer
    Private MouseDownY As Integer

    ''' <summary>
    ''' Cancelling the dialog does nothing, and any exception, including one from opening the chosen
    ''' file, ends with the same generic failure message.
    ''' </summary>
    Private Sub linklblsave_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linklblsave.LinkClicked
        Try
            Dim myStream As Stream
            Dim saveFileDialog1 As New SaveFileDialog()

            saveFileDialog1.Title = "Sauvegarder le LOG"
            saveFileDialog1.Filter = "Fichiers textes (*.txt)|*.txt|Tous les fichiers (*.*)|*.*"
            saveFileDialog1.RestoreDirectory = True

            If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                myStream = saveFileDialog1.OpenFile()
                Using sw As New StreamWriter(myStream)
                    sw.Write(txtdebug.Text)
                    sw.Close()
                End Using
                If myStream IsNot Nothing Then myStream.Close()
                MsgBox("Sauvegarde effectuée avec succès", MsgBoxStyle.Information, "Sauvegarde")
            End If
        Catch ex As Exception
            MsgBox("Impossible de sauvegarder.", MsgBoxStyle.Exclamation, "Erreur de sauvegarde")
        End Try
    End Sub

    Private Sub FrmDebug_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Cancelling the close and hiding instead keeps the form and its log text for the next
        ' time it is shown.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub lbl_copy_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbl_copy.LinkClicked
        ' Clipboard.SetText throws on an empty string, so an empty log leaves the clipboard
        ' untouched.
        If (Me.txtdebug.Text <> "") Then
            Clipboard.SetText(txtdebug.Text)
        End If
    End Sub

    Private Sub pb_close_Click(sender As Object, e As EventArgs) Handles pb_close.Click
        Me.Hide()
    End Sub

    Private Sub pb_minimize_Click(sender As Object, e As EventArgs) Handles pb_minimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub pnl_header_MouseUp(sender As Object, e As MouseEventArgs) Handles pnl_header.MouseUp
        If e.Button = MouseButtons.Left Then
            IsFormBeingDragged = False
        End If

    End Sub

    Private Sub pnl_header_MouseMove(sender As Object, e As MouseEventArgs) Handles pnl_header.MouseMove
        ' Mouse coordinates are relative to the header, which moves with the form, so each move
        ' applies only the offset from the grab point: a form at X=100 grabbed at e.X=20 with the
        ' mouse now at e.X=35 moves to X=115.
        If IsFormBeingDragged Then
            Dim menu_Location As Point
            menu_Location = New Point
            menu_Location.X = Location.X + (e.X - MouseDownX)
            menu_Location.Y = Location.Y + (e.Y - MouseDownY)
            Location = menu_Location
        End If
    End Sub

    Private Sub pnl_header_MouseDown(sender As Object, e As MouseEventArgs) Handles pnl_header.MouseDown
        If e.Button = MouseButtons.Left Then
            IsFormBeingDragged = True
            MouseDownX = e.X
            MouseDownY = e.Y
        End If
    End Sub

    Private Sub FrmDebug_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icondown
    End Sub

    Private Sub linklbldelete_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linklbldelete.LinkClicked
        ' Only the on-screen text is cleared, and any file saved earlier is left as it was.
        txtdebug.Clear()
    End Sub

End Class
