Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Drawing.Text

Namespace Base
''' <summary>
''' Base for left-aligned, fixed-size tabs. It records which tab the mouse is over so derived
''' classes can draw a hover highlight.
''' </summary>
Public MustInherit Class LeftTabControl
Inherits TabControl
    Public BaseRect As Rectangle
    Public OverRect As Rectangle
    Public ReadOnly Property Hovering() As Boolean
        Get
            Return Not (OverIndex = -1)
        End Get
    End Property
    ''' <summary>
    ''' -1 means no tab is hovered, and Hovering reads this value.
    ''' </summary>
    Private _OverIndex As Integer = -1
    Public Property OverIndex() As Integer
        Get
            Return _OverIndex
        End Get
        Set(ByVal value As Integer)
            _OverIndex = value
            ' OverRect keeps the last tab's bounds after a reset to -1, so check Hovering before
            ' using it.
            If Not _OverIndex = -1 Then
                OverRect = New Rectangle(GetTabRect(OverIndex).X, GetTabRect(OverIndex).Y, GetTabRect(OverIndex).Width, GetTabRect(OverIndex).Height)
            End If
            ' Every set repaints, even to the same value, so each mouse move triggers a repaint.
            Invalidate()
        End Set
    End Property
    Public ItemWidth As Integer = 220

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ' Lets the control paint itself instead of using native tab drawing.
        SetStyle(ControlStyles.UserPaint, True)
    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)
        ' Every added control, including tab pages, gets these colours and this font, replacing
        ' designer values.
        e.Control.BackColor = Color.White
        e.Control.ForeColor = Helpers.ColorFromHex("#ffffff")
        e.Control.Font = New Font("Segoe UI", 10)
    End Sub

    Public Sub New()
        DoubleBuffered = True
        Alignment = TabAlignment.Left
        ' ItemWidth is read only here, so changing it later does not resize the tabs.
        ItemSize = New Size(40, ItemWidth)
        SizeMode = TabSizeMode.Fixed
        Font = New Font("Segoe UI", 10)
    End Sub

    Public IsWarning As Boolean
    <DisplayName("isWarning")>
    Public Property Warning As Boolean
        Get
            Return IsWarning
        End Get
        Set(ByVal value As Boolean)
            IsWarning = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        For i As Integer = 0 To TabPages.Count - 1
            ' The selected tab never counts as hovered. The loop stops at the first hit, and each
            ' miss before it resets OverIndex.
            If GetTabRect(i).Contains(e.Location) And Not SelectedIndex = i Then
                OverIndex = i
                Exit For
            Else
                OverIndex = -1
            End If
        Next
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        OverIndex = -1
    End Sub

    Private Sub AirFoxMainTabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AirFoxMainTabControl1.SelectedIndexChanged

    End Sub
End Class
End Namespace
