''' <summary>
''' Defines data classes whose property names match JSON field names, and the module-wide variables
''' shared across forms that hold fetched IP, geolocation, server, country, selection, favourites
''' and network data. The two default server strings carry a SelectedSvr_Str in JSON form, with the
''' same keys as its properties.
''' </summary>
Module AllList

    Public Class HttpInfos_IP
        Public Property OriginalIP As String
        Public Property NewIP As String
        Public Property Country As String
        Public Property Country_ISO As String
    End Class

    Public Class HttpInfos_Login
        Public Property result As String
        Public Property Username As String
        Public Property ValidityDate As String
        Public Property Password As String
        Public Property VPN_State As Boolean
        Public Property Error_V As Integer
        Public Property MustUpdated As Boolean
        Public Property LastVersion As String
    End Class

    Public Class IP_Geo
        Public Property Lat As String
        Public Property Longi As String
    End Class
    Public Class HttpInfos_Svr
        Public Property Serveurs As List(Of SvrInfos)
    End Class

    Public Class SvrInfos
        Public Property Id As Integer
        Public Property ShortName As String
        Public Property LongName As String
        Public Property Country_ISO As String
        Public Property Country_LongName As String
        Public Property NBUsers As Integer
    End Class

    Public Class HttpInfos_Country
        Public Property Country As List(Of CountryInfos)
    End Class
    Public Class CountryInfos
        Public Property LongName As String
        Public Property ShortName As String
    End Class

    Public Class SelectedSvr_Str
        Public Property LongName As String
        Public Property DetailName As String
        Public Property Country_ISO As String
        Public Property TypeChoice As String
        Public Property OriginID As Integer
        Public Property IP As String
    End Class


    Public Class Favoris_str
        Public Property LongName As String
        Public Property ShortName As String
        Public Property TypeChoice As String
    End Class

    Public Class DefautNetwork
        Public Property Name As String
        Public Property Guid As String
        ''' <summary>
        ''' Each DefautNetwork starts with its own empty VB Collection, which is indexed from 1, and
        ''' UseDNS starts False until code sets it.
        ''' </summary>
        Public Property DNS As New Collection
        Public Property UseDNS As Boolean = False
    End Class

    ''' <summary>
    ''' These four stay Nothing until something assigns them, so readers must check before use.
    ''' </summary>
    Public IPInfos As HttpInfos_IP
    Public GeoIP As IP_Geo
    Public Svrs As HttpInfos_Svr
    Public Country As HttpInfos_Country
    ''' <summary>
    ''' OriginID starts at -1, unlike the 0 carried by both default strings below, while every other
    ''' property starts as Nothing.
    ''' </summary>
    Public Selectedsvr As New SelectedSvr_Str With {.OriginID = -1}
    Public Favoris As New List(Of Favoris_str)
    Public DefNetwork As New DefautNetwork
    ''' <summary>
    ''' This module flag and LastVersion are separate from the like-named properties of
    ''' HttpInfos_Login and change only when assigned directly.
    ''' </summary>
    Public MustUpdated As Boolean = False
    Public LastVersion As String
    Public FrmSystray As Form_Systray

    ''' <summary>
    ''' Each doubled quote is a VB escape for one quote, so the value is JSON with TypeChoice
    ''' "Country", a two-letter country code, and null DetailName and IP.
    ''' </summary>
    Public Defaut_server1 As String = "{""LongName"":""Pays-bas"",""DetailName"":null,""Country_ISO"":""nl"",""TypeChoice"":""Country"",""OriginID"":0,""IP"":null}"
    Public Defaut_server2 As String = "{""LongName"":""Luxembourg"",""DetailName"":null,""Country_ISO"":""lu"",""TypeChoice"":""Country"",""OriginID"":0,""IP"":null}"
End Module

''' <summary>
''' Outside the module because Form_Error exposes a public list of it.
''' </summary>
Public Class AllErrors
    Public Property Error_Title As String
    Public Property Error_Description As String
    Public Property Error_Resolv As String
End Class
