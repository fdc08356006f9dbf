' Holds only declarations for the main form: designer-placed controls for an update panel and four
' on/off settings rows, plus fields for connection settings, worker threads and HTTP request
' objects that the form's other members share.
Imports System.Threading
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnl_update As Panel
    Friend WithEvents lbl_update_lastver As Label
    Friend WithEvents lbl_update_go As Label
    Friend WithEvents lbl_separator9 As Label
    Friend WithEvents lbl_update As Label
    Friend WithEvents lbl_h_9 As Label
    Friend WithEvents lblsettings As Label
    ''' <summary>
    ''' The settings rows follow one pattern: a heading label, a text label and a
    ''' Theme.AirFoxOnOffBox, with separator labels between rows.
    ''' </summary>
    Friend WithEvents cbdiscret As Theme.AirFoxOnOffBox
    Friend WithEvents lbl_txt_s4 As Label
    Friend WithEvents lbl_h_s4 As Label
    Friend WithEvents cbautoconnect As Theme.AirFoxOnOffBox
    Friend WithEvents lbl_separator3 As Label
    Friend WithEvents lbl_txt_s3 As Label
    Friend WithEvents lbl_h_s3 As Label
    Friend WithEvents cbautologin As Theme.AirFoxOnOffBox
    Friend WithEvents lbl_separator2 As Label
    Friend WithEvents lbl_txt_s2 As Label
    Friend WithEvents lbl_h_s2 As Label
    Friend WithEvents cbautostart As Theme.AirFoxOnOffBox
    Friend WithEvents lbl_separator1 As Label
    Friend WithEvents lbl_txt_s1 As Label
    Friend WithEvents lbl_h_s1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label

    Private MouseDownX As Integer
    Private MouseDownY As Integer
    Private OpenVPN As OpenVPN

    ''' <summary>
    ''' These flags are Strings, not Booleans, so writers and readers must agree on the exact text
    ''' used.
    ''' </summary>
    Public AutoLogin As String
    Public AutoConnect As String
    Public VerifIP As String

    Public AppPath As String
    Public Server As String
    ''' <summary>
    ''' SvrID defaults to 0 until assigned and is kept separately from the Server string.
    ''' </summary>
    Public SvrID As Integer
    Public ExtraExceptIps As String
    Public request As HttpRequest
    ''' <summary>
    ''' Keeping the threads as fields lets other members reach the background work after it starts.
    ''' </summary>
    Private thRequest As Thread
    Private thRequest2 As Thread
    Private thOpenVPN As Thread
    Private web As HttpRequest

End Class
