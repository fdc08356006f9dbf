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
            Dim main = app.StartInfo
            main.FileName = Form_Main.AppPath & "bin\openvpnserv.exe"
            main.Arguments = "-remove"
            main.UseShellExecute = False
            main.CreateNoWindow = True
            app.Start()
            ' Removal has to finish before install starts, so the two runs never overlap.
            app.WaitForExit()
            app.Dispose()

            Dim app2 As New Process
            Dim main2 = app2.StartInfo
            main2.FileName = Form_Main.AppPath & "bin\openvpnserv.exe"
            main2.Arguments = "-install"
            main2.UseShellExecute = False
            main2.CreateNoWindow = True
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
            Dim main = app.StartInfo
            main.FileName = Form_Main.AppPath & "driver\tapinstall.exe"
            ' The inf path is quoted so an install folder with spaces stays one argument.
            main.Arguments = "remove " & Chr(34) & Form_Main.AppPath & "driver\OemVista.inf" & Chr(34) & " " & "tap0901"
            main.UseShellExecute = False
            main.CreateNoWindow = True
            main.RedirectStandardOutput = False
            app.Start()
            app.WaitForExit()
            app.Dispose()

            Dim app2 As New Process
            Dim main2 = app2.StartInfo
            main2.FileName = Form_Main.AppPath & "driver\tapinstall.exe"
            main2.Arguments = "install " & Chr(34) & Form_Main.AppPath & "driver\OemVista.inf" & Chr(34) & " " & "tap0901"
            main2.UseShellExecute = False
            main2.CreateNoWindow = True
            main2.RedirectStandardOutput = False
            app2.Start()
            app2.WaitForExit()
            app2.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
