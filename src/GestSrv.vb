''' <summary>
''' Holds a server name string, an HttpRequest instance and a thread in private fields.
''' </summary>
Public Class GestSrv
    Private Srv As String
    Private web As HttpRequest
    Private thRequest As Threading.Thread
End Class
