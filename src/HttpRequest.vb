Imports System.IO
Imports System.Net
Imports System.Threading

''' <summary>
''' Turns a numeric request kind into an API URL, fetches it synchronously, then passes the text
''' result to a login or main form callback.
''' </summary>
Public Class HttpRequest

    ''' <summary>
    ''' Kinds 1 to 7 each pick both the URL built in SendRequest and which form callback Request
    ''' invokes.
    ''' </summary>
    Private RequestNB As Integer
    ''' <summary>
    ''' Holds a String, or a String array when the input contained ";"; kinds 1 and 5 index it at 0
    ''' and 1, so their input needs a ";".
    ''' </summary>
    Private InfosSupp As Object
    Private thRequest As Thread
    Public requestResult As String
    Private FrmL As Form_Login
    Private FrmM As Form_Main
    ''' <summary>
    ''' Counts attempts; on the second attempt SendRequest uses the backup API URL.
    ''' </summary>
    Private TryNB As Integer = 0
    Private VPNReco As Boolean = False
    ''' <summary>
    ''' Shared by every instance; being manual-reset, once Set it stays signaled, so later WaitOne
    ''' calls return at once.
    ''' </summary>
    Shared requestDone As New ManualResetEvent(False)

    ''' <summary>
    ''' An empty rInfosSupp leaves InfosSupp as Nothing; kinds 1 and 3 store the form as Form_Login,
    ''' all others as Form_Main.
    ''' </summary>
    Public Sub New(ByVal rrequestNB As Integer, ByVal rInfosSupp As String, ByVal FrmG As Form)
        If Not rInfosSupp = "" Then
            If InStr(rInfosSupp, ";") Then
                InfosSupp = Split(rInfosSupp, ";")
            Else
                InfosSupp = rInfosSupp
            End If
        End If
        RequestNB = rrequestNB
        If RequestNB = 1 Or RequestNB = 3 Then
            FrmL = FrmG
        Else
            FrmM = FrmG
        End If
    End Sub

    ''' <summary>
    ''' A first failure retries once by recursion, e.g. error_connect with TryNB 1 calls Request
    ''' again with TryNB 2 against the backup URL.
    ''' </summary>
    Public Sub Request()
        Try
            TryNB += 1
            SendRequest()
            requestDone.WaitOne()
            If requestResult = "error_connect" Or requestResult = "error_unknow" Then
                ' With no main form, a second failure falls through and the login callback still
                ' runs with the error text in requestResult.
                If TryNB = 2 And Not FrmM Is Nothing Then
                    FrmM.EndVPN()
                    Exit Sub
                ElseIf TryNB = 1 Then
                    Request()
                    Exit Sub
                End If
            End If

            If RequestNB = 1 Then
                FrmL.LoginResponse()
            ElseIf RequestNB = 3 Then
                FrmL.IPResponse()
            Else
                FrmM.WebResponse(RequestNB, requestResult)
            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Each path, success or failure, sets requestDone so that the WaitOne in Request can return.
    ''' </summary>
    Private Sub SendRequest()
        Try
            Dim login As String = ""
            Dim pass As String = ""
            Dim url As String = ""
            If RequestNB = 1 Or RequestNB = 5 Then
                login = InfosSupp(0)
                ' The password is sent as its MD5 hex digest, not as plain text.
                pass = GetMD5Hash(InfosSupp(1))
            End If
            If RequestNB = 1 Then
                url = "login.php?username=" & login & "&password=" & pass & "&ver=53"
            ElseIf RequestNB = 2 Then
                ' Kind 2 expects two lines: the first is Base64-encoded into infos, the second
                ' becomes p.
                Dim ar() As String = Split(InfosSupp, vbNewLine)
                url = "gip.php?p=" & ar(1) & "&infos=" & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(ar(0)))
            ElseIf RequestNB = 3 Then
                url = "myip.php?original"
            ElseIf RequestNB = 7 Then
                url = "myip.php?originalip=" & AllList.IPInfos.OriginalIP
            ElseIf RequestNB = 4 Then
                url = "srvs.php?d"
            ElseIf RequestNB = 5 Then
                url = "lstports.php?login=" & login & "&pass=" & pass
            ElseIf RequestNB = 6 Then
                url = "porttest/?tcpport=" & InfosSupp
            End If

            Dim completeURL As String = ""
            Dim rndnb As New Random
            If TryNB = 2 Then
                ' Next(1, 3) yields only 1 or 2; each URL already contains "?", so "&dum" appends
                ' a query parameter.
                completeURL = My.Settings.ApiUrlBackup & url & "&dum=" & rndnb.Next(1, 3)
            Else
                completeURL = My.Settings.ApiUrl & url & "&dum=" & rndnb.Next(1, 3)
            End If

            Dim request As WebRequest = WebRequest.Create(completeURL)
            request.CachePolicy = New System.Net.Cache.HttpRequestCachePolicy(System.Net.Cache.HttpRequestCacheLevel.NoCacheNoStore)
            Dim rep As WebResponse = request.GetResponse()

            Dim data As Stream = rep.GetResponseStream()
            Dim sr As New StreamReader(data)
            requestResult = sr.ReadToEnd()
            sr.Close()
            data.Close()
            rep.Close()
            requestDone.Set()
        Catch ex As WebException
            ' DNS and connection failures map to error_connect, and every other failure maps to
            ' error_unknow.
            If ex.Status.ToString = "NameResolutionFailure" Or ex.Status.ToString = "ConnectFailure" Then
                requestResult = "error_connect"
                requestDone.Set()
            Else
                requestResult = "error_unknow"
                requestDone.Set()
            End If
        Catch ex As Exception
            requestResult = "error_unknow"
            requestDone.Set()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 32 lowercase hex characters, two for each of the 16 digest bytes.
    ''' </summary>
    Private Function GetMD5Hash(ByVal strToHash As String) As String
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.UTF8.GetBytes(strToHash)
        bytesToHash = md5Obj.ComputeHash(bytesToHash)
        Dim strResult As String = ""
        For Each b As Byte In bytesToHash
            strResult += b.ToString("x2")
        Next
        Return strResult
    End Function

End Class
