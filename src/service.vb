Imports System.ServiceProcess

Module Service

    ''' <summary>
    ''' A running service is stopped and then started again. The result is True only if it ends
    ''' Running. WaitForStatus has no timeout here, so this blocks until each state is reached.
    ''' </summary>
    Public Function ServiceGood() As Boolean
        Using srv As New ServiceController With {.ServiceName = "OpenVPNServiceLegacy"}
        Try
            If srv.Status = ServiceProcess.ServiceControllerStatus.Running Then
                srv.Stop()
                srv.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped)
            End If
            ' A paused or pending service skips the start and returns False.
            If srv.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                srv.Start()
                srv.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running)
            End If
            If srv.Status = ServiceProcess.ServiceControllerStatus.Running Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
        End Using
    End Function

    ''' <summary>
    ''' True only when the service ends Stopped. Any other state falls through to False.
    ''' </summary>
    Public Function StopService()
        Try
            Using srv As New ServiceController With {.ServiceName = "OpenVPNServiceLegacy"}
            If srv.Status = ServiceProcess.ServiceControllerStatus.Running Then
                srv.Stop()
                srv.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped)
            End If
            If srv.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                Return True
            End If
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

End Module
