Imports Microsoft.Win32

''' <summary>
''' Tray menu: the current server, the last one and, while connected, the disconnect button.
''' </summary>
Public Class Form_Systray

    Private Sub Form_Systray_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Opens beside the tray icon that was clicked, inside the screen's working area.
        If Visible Then
            Dim area As Rectangle = Screen.FromPoint(Cursor.Position).WorkingArea
            Location = New Point(Math.Max(area.Left, Math.Min(Cursor.Position.X, area.Right - Width)), Math.Max(area.Top, Math.Min(Cursor.Position.Y, area.Bottom - Height)))
        End If
    End Sub

    Private Sub pnl_serv1_Click(sender As Object, e As EventArgs) Handles pnl_serv1.Click, lbl_serv1.Click, pb_serv1.Click
        Hide()
        Form_Main.ConnectVPN()
    End Sub

    ''' <summary>
    ''' Selects the server saved under "last" and connects to it. "server" is put back before
    ''' ConnectVPN, which then moves it to "last", so the two entries change places.
    ''' </summary>
    Private Sub pnl_serv2_Click(sender As Object, e As EventArgs) Handles pnl_serv2.Click, lbl_serv2.Click, pb_serv2.Click
        Hide()
        Dim current As Object = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", "")
        Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "last", ""))
        Form_Main.RemoveChoice()
        Dim found As Boolean = Form_Main.SearchServerinList()
        Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", current)
        If found Then
            Form_Main.ConnectVPN()
        Else
            Form_Main.SearchServerinList()
        End If
    End Sub

    Private Sub btn_vpn_Click(sender As Object, e As EventArgs) Handles btn_vpn.Click
        Hide()
        Form_Main.ConnectVPN()
    End Sub
End Class
