Imports System.Drawing.Drawing2D

Namespace XRails
    Public Class XRails_Label
        Inherits Label
    End Class

    Public Class XRails_LeftPanel
        Inherits Panel
    End Class

    Public Class XRails_RightPanel
        Inherits Panel
    End Class

    ''' <summary>
    ''' A green button with rounded corners of the given Radius.
    ''' </summary>
    Public Class XRails_Button
        Inherits Button
        ''' <summary>
        ''' The default corner radius is 10 pixels.
        ''' </summary>
        Private _Radius As Integer = 10
        Public Property Radius As Integer
            Get
                Return _Radius
            End Get
            Set(ByVal value As Integer)
                _Radius = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' MyBase.OnPaint is not called, so the Button's own face and text are never drawn and no
        ''' Paint event handlers run.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' The diameter is twice the radius, limited to the shorter side and at least 1. For a
            ' 100×30 button: radius 10 gives 20; radius 40 is cut to 15 and gives 30, making fully
            ' round ends; radius 0 gives 1.
            Dim r = Math.Max(1, Math.Min(_Radius, Math.Min(Width, Height) \ 2) * 2)
            Using path As New GraphicsPath, b As New SolidBrush(If(Enabled, Color.FromArgb(151, 193, 144), Color.FromArgb(170, 170, 170)))
                ' The corner arcs run clockwise from the top left, and CloseFigure adds the
                ' straight sides. The -1 offsets keep the right and bottom arcs inside the client
                ' area.
                path.AddArc(0, 0, r, r, 180, 90)
                path.AddArc(Width - r - 1, 0, r, r, 270, 90)
                path.AddArc(Width - r - 1, Height - r - 1, r, r, 0, 90)
                path.AddArc(0, Height - r - 1, r, r, 90, 90)
                path.CloseFigure()
                g.FillPath(b, path)
            End Using
            ' The text is centred on the whole client rectangle, so it ignores the button's
            ' TextAlign and Padding.
            TextRenderer.DrawText(g, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    ''' <summary>
    ''' A borderless TextBox hosted with an optional image at its left, thin top/bottom lines and
    ''' a watermark label shown while the text is empty.
    ''' </summary>
    Public Class XRails_TextBox
        Inherits Control
        ''' <summary>
        ''' The inner box holds the real text and receives keyboard input. The host only positions
        ''' it and forwards properties and events.
        ''' </summary>
        Private WithEvents T As New TextBox With {.BorderStyle = BorderStyle.None}
        ''' <summary>
        ''' The watermark is a fixed-size label laid over the text box by OnLayout.
        ''' </summary>
        Private WithEvents W As New Label With {.AutoSize = False}
        Private _Image As Image
        Private _ShowTopBorder As Boolean
        Private _ShowBottomBorder As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            ' W is added first, so it is at index 0 and in front of T in the z-order. That is why
            ' clicks on it are forwarded in W_Click.
            Controls.Add(W)
            Controls.Add(T)
        End Sub

        Public Overrides Property Text As String
            Get
                ' VB runs field initialisers after MyBase.New, so T can still be Nothing if the
                ' base constructor reads Text; the getter then returns an empty string.
                Return If(T Is Nothing, "", T.Text)
            End Get
            Set(ByVal value As String)
                T.Text = value
            End Set
        End Property
        Public Property Watermark As String
            Get
                Return W.Text
            End Get
            Set(ByVal value As String)
                W.Text = value
            End Set
        End Property
        Public Property WatermarkColor As Color
            Get
                Return W.ForeColor
            End Get
            Set(ByVal value As Color)
                W.ForeColor = value
            End Set
        End Property
        Public Property Image As Image
            Get
                Return _Image
            End Get
            Set(ByVal value As Image)
                _Image = value
                ' The image width decides where the text box starts, so a new image needs a fresh
                ' layout as well as a repaint.
                PerformLayout()
                Invalidate()
            End Set
        End Property
        Public Property ShowTopBorder As Boolean
            Get
                Return _ShowTopBorder
            End Get
            Set(ByVal value As Boolean)
                _ShowTopBorder = value
                Invalidate()
            End Set
        End Property
        Public Property ShowBottomBorder As Boolean
            Get
                Return _ShowBottomBorder
            End Get
            Set(ByVal value As Boolean)
                _ShowBottomBorder = value
                Invalidate()
            End Set
        End Property
        Public Property TextAlignment As HorizontalAlignment
            Get
                Return T.TextAlign
            End Get
            Set(ByVal value As HorizontalAlignment)
                T.TextAlign = value
                ' The watermark follows the text alignment so the hint appears where typed text
                ' would: Left maps to MiddleLeft, Right to MiddleRight, and Center to
                ' MiddleCenter.
                W.TextAlign = If(value = HorizontalAlignment.Left, ContentAlignment.MiddleLeft, If(value = HorizontalAlignment.Right, ContentAlignment.MiddleRight, ContentAlignment.MiddleCenter))
            End Set
        End Property
        Public Property UseSystemPasswordChar As Boolean
            Get
                Return T.UseSystemPasswordChar
            End Get
            Set(ByVal value As Boolean)
                T.UseSystemPasswordChar = value
            End Set
        End Property
        Public Property MaxLength As Integer
            Get
                Return T.MaxLength
            End Get
            Set(ByVal value As Integer)
                T.MaxLength = value
            End Set
        End Property
        Public Property Multiline As Boolean
            Get
                Return T.Multiline
            End Get
            Set(ByVal value As Boolean)
                T.Multiline = value
                ' Switching between one line and many lines changes how OnLayout sizes the box.
                PerformLayout()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return T.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                T.ReadOnly = value
            End Set
        End Property
        Public Property ShortcutsEnabled As Boolean
            Get
                Return T.ShortcutsEnabled
            End Get
            Set(ByVal value As Boolean)
                T.ShortcutsEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Width taken by the image: its height fits the control, keeping its proportions.
        ''' </summary>
        Private Function ImageSize() As Size
            If _Image Is Nothing Then Return Size.Empty
            ' The image is scaled to fit the control height minus 8, keeping its proportions. A
            ' 64×32 image in a 30-pixel control gives h = 22 and a width of 64 * 22 \ 32 = 44.
            ' Math.Max guards against an image of height 0.
            Dim h = Math.Min(_Image.Height, Height - 8)
            Return New Size(_Image.Width * h \ Math.Max(1, _Image.Height), h)
        End Function

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' Without an image the text box starts 8 pixels in. With one it starts past the image,
            ' which is drawn at x = 8, plus another 8-pixel gap.
            Dim x = If(_Image Is Nothing, 8, ImageSize().Width + 16)
            If T.Multiline Then
                ' A multiline box fills the height with a 4-pixel margin.
                T.SetBounds(x, 4, Width - x - 8, Height - 8)
            Else
                ' A single-line box keeps the TextBox's own height and is centred vertically.
                T.SetBounds(x, (Height - T.Height) \ 2, Width - x - 8, T.Height)
            End If
            ' The label starts just right of the caret so the caret stays visible.
            W.SetBounds(T.Left + 2, 1, T.Width - 2, Height - 2)
            ' Visibility is rechecked here as well as in T_TextChanged, so the label is correct
            ' after a resize.
            W.Visible = T.Text = ""
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _Image IsNot Nothing Then
                Dim s = ImageSize()
                ' The image is drawn with the same ImageSize that OnLayout used, so it fits the
                ' gap left of the text box.
                e.Graphics.DrawImage(_Image, 8, (Height - s.Height) \ 2, s.Width, s.Height)
            End If
            Using p As New Pen(Color.FromArgb(100, 100, 100))
                If _ShowTopBorder Then e.Graphics.DrawLine(p, 0, 0, Width, 0)
                If _ShowBottomBorder Then e.Graphics.DrawLine(p, 0, Height - 1, Width, Height - 1)
            End Using
        End Sub

        ''' <summary>
        ''' The children take the host's back colour so the control looks like a single surface.
        ''' </summary>
        Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
            MyBase.OnBackColorChanged(e)
            T.BackColor = BackColor
            W.BackColor = BackColor
        End Sub

        Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
            MyBase.OnForeColorChanged(e)
            ' Only the text box follows ForeColor; the watermark keeps its own WatermarkColor.
            T.ForeColor = ForeColor
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            ' Focus given to the host is passed on to the text box so typing works immediately.
            T.Focus()
        End Sub

        Private Sub W_Click(ByVal sender As Object, ByVal e As EventArgs) Handles W.Click
            ' The label is in front of the text box, so without this a click on the watermark
            ' would not start editing.
            T.Focus()
        End Sub

        Private Sub T_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles T.TextChanged
            W.Visible = T.Text = ""
            ' The host raises its own TextChanged event, so handlers attached to the composite
            ' control see each edit.
            OnTextChanged(e)
        End Sub

        Private Sub T_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles T.KeyPress
            ' The same event arguments are passed on, so a KeyPress handler on the host that sets
            ' e.Handled also blocks the key in the inner text box.
            OnKeyPress(e)
        End Sub
    End Class
End Namespace
