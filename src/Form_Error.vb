Public Class Form_Error
    ''' <summary>
    ''' The order of entries in Errors matters: a list index is the error number that ShowError
    ''' takes, so index 0 holds the *_1 strings and index 10 holds the *_11 strings.
    ''' </summary>
    Public Errors As New List(Of AllErrors)
    ''' <summary>
    ''' Set only when ShowError offers the repair button (4 or 6), so btn_resolv_Click always acts
    ''' on the last error that offered a repair; it stays 0 until then.
    ''' </summary>
    Dim ErrorNB As Integer


    Private Sub btn_hide_Click(sender As Object, e As EventArgs) Handles btn_hide.Click
        ' Hiding keeps this instance and its filled Errors list, so showing it again does not
        ' raise Load and later ShowError calls reuse the same entries.
        Me.Hide()
    End Sub

    Private Sub Form_Error_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = My.Resources.icondown
        Form_Main.ManualEndVPN = True
        Me.BringToFront()
        Me.WindowState = FormWindowState.Normal
        ' Errors is filled only here, so ShowError needs the form to have been loaded first;
        ' before that, the list is empty and Item throws ArgumentOutOfRangeException.
        LoadError()
    End Sub

    ''' <summary>
    ''' Each call appends eleven entries whose text comes from the Lang strings at that moment;
    ''' their position in the list fixes their error number.
    ''' </summary>
    Private Sub LoadError()
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_1,
            .Error_Description = Lang.LangStrings.Error_description_1,
            .Error_Resolv = Lang.LangStrings.Error_resolv_1
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_2,
            .Error_Description = Lang.LangStrings.Error_description_2,
            .Error_Resolv = Lang.LangStrings.Error_resolv_2
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_3,
            .Error_Description = Lang.LangStrings.Error_description_3,
            .Error_Resolv = Lang.LangStrings.Error_resolv_3
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_4,
            .Error_Description = Lang.LangStrings.Error_description_4,
            .Error_Resolv = Lang.LangStrings.Error_resolv_4
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_5,
            .Error_Description = Lang.LangStrings.Error_description_5,
            .Error_Resolv = Lang.LangStrings.Error_resolv_5
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_6,
            .Error_Description = Lang.LangStrings.Error_description_6,
            .Error_Resolv = Lang.LangStrings.Error_resolv_6
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_7,
            .Error_Description = Lang.LangStrings.Error_description_7,
            .Error_Resolv = Lang.LangStrings.Error_resolv_7
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_8,
            .Error_Description = Lang.LangStrings.Error_description_8,
            .Error_Resolv = Lang.LangStrings.Error_resolv_8
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_9,
            .Error_Description = Lang.LangStrings.Error_description_9,
            .Error_Resolv = Lang.LangStrings.Error_resolv_9
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_10,
            .Error_Description = Lang.LangStrings.Error_description_10,
            .Error_Resolv = Lang.LangStrings.Error_resolv_10
        })
        Errors.Add(New AllErrors() With {
            .Error_Title = Lang.LangStrings.Error_title_11,
            .Error_Description = Lang.LangStrings.Error_description_11,
            .Error_Resolv = Lang.LangStrings.Error_resolv_11
        })
    End Sub

    ''' <summary>
    ''' Fills the window from caller-supplied text with no list lookup, so it does not depend on
    ''' LoadError. It leaves both action buttons as they were.
    ''' </summary>
    Public Sub ShowCustomerError(Title As String, Description As String, Resolv As String)
        Me.lbl_title.Text = Title
        Me.txt_description.Text = Description
        Me.txt_resolv.Text = Resolv
        Me.Text = Title
    End Sub

    ''' <summary>
    ''' nb is a zero-based index into Errors and must be 0 to 10. For example, ShowError(4) shows
    ''' the *_5 strings and the repair button.
    ''' </summary>
    Public Sub ShowError(nb As Integer)
        Me.lbl_title.Text = Errors.Item(nb).Error_Title
        Me.txt_description.Text = Errors.Item(nb).Error_Description
        Me.txt_resolv.Text = Errors.Item(nb).Error_Resolv
        Me.Text = Errors.Item(nb).Error_Title
        ' A window shown again keeps no button of the error it showed before.
        Me.btn_goaccount.Visible = False
        Me.btn_resolv.Visible = False
        ' Errors 0 to 3 offer the account button. Errors 4 and 6 offer a repair. Every other index
        ' shows no action button, because both were hidden just above.
        If nb = 0 Or nb = 2 Or nb = 3 Or nb = 1 Then
            Me.btn_goaccount.Visible = True
        ElseIf nb = 4 Or nb = 6 Then
            ErrorNB = nb
            Me.btn_resolv.Visible = True
        End If
    End Sub

    Private Sub btn_hide_MouseHover(sender As Object, e As EventArgs) Handles btn_hide.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub btn_hide_MouseLeave(sender As Object, e As EventArgs) Handles btn_hide.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_goaccount_MouseHover(sender As Object, e As EventArgs) Handles btn_goaccount.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub btn_goaccount_MouseLeave(sender As Object, e As EventArgs) Handles btn_goaccount.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_goaccount_Click(sender As Object, e As EventArgs) Handles btn_goaccount.Click
        ' The address is fixed here and is the same for every error that shows this button.
        OpenWebsite("https://www.securetunnel.example/panel/")
    End Sub


    Private Sub btn_resolv_Click(sender As Object, e As EventArgs) Handles btn_resolv.Click
        ' ErrorNB picks the repair: 6 runs Repair_Tap and 4 runs Repair_Service. Each Boolean
        ' result is reported in a message box with fixed French text rather than Lang strings.
        If ErrorNB = 6 Then 'connexion
            If RepairFunc.Repair_Tap() Then
                MsgBox("Connexion réinitialisée avec succès.", MsgBoxStyle.Information, "Réinitialisation")
            Else
                MsgBox("Impossible de réinitialiser la connexion." & vbNewLine & "Merci de réinstaller le logiciel BriteVan", MsgBoxStyle.Exclamation, "Erreur")
            End If
        ElseIf ErrorNB = 4 Then
            ' A False result is reported as the service executable not being found, and True as
            ' the service being reinstalled.
            If RepairFunc.Repair_Service() = False Then
                MsgBox("Fichier de configuration introuvable. (openvpnserv.exe)" & vbNewLine & "Veuillez svp réinstaller le logiciel BriteVan", MsgBoxStyle.Exclamation, "Erreur")
            Else
                MsgBox("La procédure est terminée, le service est bien réinstallé.", MsgBoxStyle.Information, "Fin")
            End If
        End If
    End Sub

    Private Sub pb_minimize_Click(sender As Object, e As EventArgs) Handles pb_minimize.Click
        ' Minimizing keeps the instance and its state, the same as Hide does.
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub pb_close_Click(sender As Object, e As EventArgs) Handles pb_close.Click
        ' Unlike Hide, Close ends this window, so showing it again needs a fresh instance whose
        ' Load fills Errors anew.
        Me.Close()
    End Sub


    ''' <summary>
    ''' As with the other hover and leave handlers, the cursor is set on the whole form rather than
    ''' on the control. It turns to a hand while over a clickable control and back to the default on
    ''' leaving it.
    ''' </summary>
    Private Sub pb_close_MouseHover(sender As Object, e As EventArgs) Handles pb_close.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub pb_minimize_MouseHover(sender As Object, e As EventArgs) Handles pb_minimize.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub pb_minimize_MouseLeave(sender As Object, e As EventArgs) Handles pb_minimize.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub pb_close_MouseLeave(sender As Object, e As EventArgs) Handles pb_close.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Form_Error_StyleChanged(sender As Object, e As EventArgs) Handles Me.StyleChanged
    End Sub

    Private Sub txt_resolv_TextChanged(sender As Object, e As EventArgs) Handles txt_resolv.TextChanged

    End Sub
End Class
