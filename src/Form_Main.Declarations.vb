Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

#Region "Declaration"
    'déplacement de la fenêtre via sa toolstrip
    Private IsFormBeingDragged As Boolean = False
    'autres variables

    Private Pnl_Details(0) As Pnl_Details_str
    Private AllPanels_Details As New List(Of Panel)
    Private AllLbl_Details As New List(Of Label)
    Private Allstar_Details As New List(Of PictureBox)
    Private AllNBUsers_Details As New List(Of Label)

    ''' <summary>
    ''' An upper bound of 0 gives this array one element from the start, unlike Pnl_Favoris, which
    ''' starts empty.
    ''' </summary>
    Private Pnl_Country(0) As Pnl_Details_str
    Private AllPanels_Country As New List(Of Panel)
    Private AllLbl_Country As New List(Of Label)
    Private Allstar_Country As New List(Of PictureBox)

    Private Pnl_Favoris As New List(Of Pnl_Details_str)
    Private AllPanels_Favoris As New List(Of Panel)
    Private AllLbl_Favoris As New List(Of Label)
    Private Allstar_Favoris As New List(Of PictureBox)


    Public AskClose As Boolean = False
    Public SecurityState As Boolean = False
    Public ManualEndVPN As Boolean = False
    Public ForceReco As Boolean = False
    ''' <summary>
    ''' Starts True, unlike the other state flags.
    ''' </summary>
    Public DNSLeak As Boolean = True

    Public FDebug As New FrmDebug
    Public VPNState As Integer = 0
    Private Watch As Integer = 0
    Private GoToDetails As Boolean = False
    Private GoToDetails_value As Integer = 0
    Private GoToFavoris As Boolean = False
    Private GoToFavoris_value As Integer = 0
    Private UpdateStarted As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, not on the finalizer path,
            ' where disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is always disposed, even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'requise par le Concepteur Windows Form

End Class
