Imports System.IO
Imports System.ServiceProcess

Module RepairFunc

    ''' <summary>
    ''' Runs the service executable's own -remove and then -install. Returns False only when the
    ''' executable is missing. Exit codes are not read, so True means both steps ran, not that they
    ''' succeeded.
    ''' </summary>
    Function Repair_Service()
        If Not File.Exists(Form_Main.AppPath & "bin\openvpnserv.exe") Then
            Return False
        Else
            Dim app As New Process
            Dim info = app.StartInfo
            info.FileName = Form_Main.AppPath & "bin\openvpnserv.exe"
            info.Arguments = "-remove"
            info.UseShellExecute = False
            info.CreateNoWindow = True
            app.Start()
            ' Removal has to finish before install starts, so the two runs never overlap.
            app.WaitForExit()
            app.Dispose()

            Dim app2 As New Process
            Dim info2 = app2.StartInfo
            info2.FileName = Form_Main.AppPath & "bin\openvpnserv.exe"
            info2.Arguments = "-install"
            info2.UseShellExecute = False
            info2.CreateNoWindow = True
            app2.Start()
            app2.WaitForExit()
            app2.Dispose()
            Return True
        End If
    End Function
    Function Repair_Tap()
        Try
            ' All four driver files must exist before any step runs. A partial driver folder
            ' leaves the current adapter untouched.
            If Not File.Exists(Form_Main.AppPath & "driver\tapinstall.exe") = True Then
                Return False
            End If
            If Not File.Exists(Form_Main.AppPath & "driver\OemVista.inf") = True Then
                Return False
            End If
            If Not File.Exists(Form_Main.AppPath & "driver\tap0901.cat") = True Then
                Return False
            End If
            If Not File.Exists(Form_Main.AppPath & "driver\tap0901.sys") = True Then
                Return False
            End If
            Dim app As New Process
            Dim info = app.StartInfo
            info.FileName = Form_Main.AppPath & "driver\tapinstall.exe"
            ' The inf path is quoted so an install folder with spaces stays one argument.
            info.Arguments = "remove " & ControlChars.Quote & Form_Main.AppPath & "driver\OemVista.inf" & ControlChars.Quote & " " & "tap0901"
            info.UseShellExecute = False
            info.CreateNoWindow = True
            info.RedirectStandardOutput = False
            app.Start()
            app.WaitForExit()
            app.Dispose()

            Dim app2 As New Process
            Dim info2 = app2.StartInfo
            info2.FileName = Form_Main.AppPath & "driver\tapinstall.exe"
            info2.Arguments = "install " & ControlChars.Quote & Form_Main.AppPath & "driver\OemVista.inf" & ControlChars.Quote & " " & "tap0901"
            info2.UseShellExecute = False
            info2.CreateNoWindow = True
            info2.RedirectStandardOutput = False
            app2.Start()
            app2.WaitForExit()
            app2.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
