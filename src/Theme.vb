Imports System.Drawing.Drawing2D

Namespace Theme
    ''' <summary>
    ''' The main window's left tab strip: icon and text per tab, the selected tab in green, the
    ''' hovered one lit, and a red mark on tb_settings while Warning is set.
    ''' </summary>
    Public Class AirFoxMainTabControl
        Inherits Base.LeftTabControl

        ''' <summary>
        ''' Repainting on every selection change moves the green fill and white text to the new tab;
        ''' without it the old tab would stay highlighted until something else forced a paint.
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Invalidate()
        End Sub

        ''' <summary>
        ''' Everything is drawn here: the white background, each tab in index order, then the
        ''' divider line, so a later step draws over an earlier one.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(Color.White)
            g.SmoothingMode = SmoothingMode.AntiAlias
            For i As Integer = 0 To TabPages.Count - 1
                Dim r = GetTabRect(i)
                Dim page = TabPages(i)
                Dim fore = Color.FromArgb(66, 78, 90)
                ' Because the hover branch is an ElseIf, the selected tab is never lit by hover,
                ' even while the pointer is over it.
                If i = SelectedIndex Then
                    Using b As New SolidBrush(Color.FromArgb(151, 193, 144))
                        g.FillRectangle(b, r)
                    End Using
                    fore = Color.White
                ElseIf Hovering AndAlso OverIndex = i Then
                    Using b As New SolidBrush(Color.FromArgb(236, 242, 235))
                        g.FillRectangle(b, OverRect)
                    End Using
                End If
                ' Text starts 14 pixels into the tab. When an icon is drawn it moves right by the
                ' icon width plus 10, so a 16-pixel icon puts the text at r.X + 40.
                Dim x = r.X + 14
                ' A page's ImageIndex wins when it is 0 or more. Otherwise the page's ImageKey is
                ' looked up, and IndexOfKey gives -1 for an unknown key. With no ImageList the
                ' result is -1, so no icon is drawn.
                Dim img = If(page.ImageIndex >= 0, page.ImageIndex, If(ImageList Is Nothing, -1, ImageList.Images.IndexOfKey(page.ImageKey)))
                ' This range check also covers an ImageIndex set beyond the number of images in
                ' the list.
                If ImageList IsNot Nothing AndAlso img >= 0 AndAlso img < ImageList.Images.Count Then
                    ' The icon is centred vertically: a 40-pixel tab with 16-pixel images draws at
                    ' r.Y + 12.
                    ImageList.Draw(g, x, r.Y + (r.Height - ImageList.ImageSize.Height) \ 2, img)
                    x += ImageList.ImageSize.Width + 10
                End If
                ' The text gets only the width left after the icon, and EndEllipsis cuts long
                ' captions with "..." instead of running past the tab.
                TextRenderer.DrawText(g, page.Text, Font, New Rectangle(x, r.Y, r.Right - x, r.Height), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                ' The mark depends only on the page's Name, so renaming the settings page loses
                ' the warning.
                If IsWarning AndAlso page.Name = "tb_settings" Then
                    ' The 18-pixel circle ends 12 pixels before the tab's right edge and is
                    ' centred vertically.
                    Dim m = New Rectangle(r.Right - 30, r.Y + (r.Height - 18) \ 2, 18, 18)
                    Using b As New SolidBrush(Color.FromArgb(231, 76, 60)), f As New Font(Font, FontStyle.Bold)
                        g.FillEllipse(b, m)
                        TextRenderer.DrawText(g, "!", f, m, Color.White, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                    End Using
                End If
            Next
            ' The divider sits at the first tab's right edge; the guard is needed because
            ' GetTabRect(0) throws when there are no pages.
            If TabPages.Count > 0 Then
                Dim strip = GetTabRect(0).Right
                Using p As New Pen(Color.FromArgb(230, 230, 230))
                    g.DrawLine(p, strip, 0, strip, Height)
                End Using
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The flat tabs above the server lists: the selected tab underlined in green, the hovered
    ''' one (OverIndex, -1 for none) lit.
    ''' </summary>
    Public Class AirFoxSubTabControl
        Inherits TabControl
        ''' <summary>
        ''' -1 means no tab is under the pointer.
        ''' </summary>
        Private _OverIndex As Integer = -1
        ''' <summary>
        ''' The setter repaints even when the value is unchanged, so OnMouseMove compares before
        ''' setting.
        ''' </summary>
        Public Property OverIndex As Integer
            Get
                Return _OverIndex
            End Get
            Set(ByVal value As Integer)
                _OverIndex = value
                Invalidate()
            End Set
        End Property

        Public Sub New()
            ' UserPaint makes WinForms call OnPaint instead of drawing native tabs. Double
            ' buffering avoids flicker from the repaint on every hover change.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim over = -1
            ' The loop does not stop at the first hit, so if tab rectangles overlap, the highest
            ' matching index wins.
            For i As Integer = 0 To TabPages.Count - 1
                If GetTabRect(i).Contains(e.Location) Then over = i
            Next
            ' Setting only on a change avoids a repaint for every pixel the mouse moves within the
            ' same tab.
            If over <> _OverIndex Then OverIndex = over
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            ' Without this reset the last hovered tab would stay lit after the pointer leaves the
            ' control.
            OverIndex = -1
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g = e.Graphics
            g.Clear(Color.White)
            For i As Integer = 0 To TabPages.Count - 1
                Dim r = GetTabRect(i)
                ' The grey hover fill is skipped for the selected tab, which keeps only its
                ' underline.
                If i = _OverIndex AndAlso i <> SelectedIndex Then
                    Using b As New SolidBrush(Color.FromArgb(242, 242, 242))
                        g.FillRectangle(b, r)
                    End Using
                End If
                If i = SelectedIndex Then
                    Using b As New SolidBrush(Color.FromArgb(151, 193, 144))
                        ' The selection mark is a 3-pixel strip along the bottom of the tab
                        ' rectangle.
                        g.FillRectangle(b, r.X, r.Bottom - 3, r.Width, 3)
                    End Using
                End If
                ' The selected tab's text is dark grey and the others light grey; text is centred
                ' and cut with "..." when too long.
                TextRenderer.DrawText(g, TabPages(i).Text, Font, r, If(i = SelectedIndex, Color.FromArgb(64, 64, 64), Color.FromArgb(150, 150, 150)), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' What the switch, the check box and the radio button share: Checked raises CheckedChanged on
    ''' every change, by a click or by code (setting the value it already has raises nothing);
    ''' with EnabledCalc False the control is drawn grey and ignores clicks; Bold draws the text bold.
    ''' </summary>
    Public MustInherit Class AirFoxToggle
        Inherits Control
        Public Event CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Private _Checked As Boolean
        Private _EnabledCalc As Boolean = True
        Private _Bold As Boolean
        ''' <summary>
        ''' Checked is updated and a repaint queued before CheckedChanged runs, so handlers read the
        ''' new value. A handler that sets Checked again re-enters this setter.
        ''' </summary>
        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(ByVal value As Boolean)
                If value = _Checked Then Return
                _Checked = value
                Invalidate()
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property
        ''' <summary>
        ''' EnabledCalc is separate from Control.Enabled. It changes only the drawing and whether
        ''' OnClick toggles, so the control still gets focus and mouse events.
        ''' </summary>
        Public Property EnabledCalc As Boolean
            Get
                Return _EnabledCalc
            End Get
            Set(ByVal value As Boolean)
                _EnabledCalc = value
                Invalidate()
            End Set
        End Property
        Public Property Bold As Boolean
            Get
                Return _Bold
            End Get
            Set(ByVal value As Boolean)
                _Bold = value
                Invalidate()
            End Set
        End Property

        Public Sub New()
            ' SupportsTransparentBackColor lets BackColor be Transparent so the parent shows
            ' through around the mark. ResizeRedraw repaints the whole control on every resize.
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            ' With StandardDoubleClick off, the second click of a fast double click is raised as
            ' another Click, so it toggles again instead of being lost.
            SetStyle(ControlStyles.StandardDoubleClick, False)
        End Sub

        ''' <summary>
        ''' Subclasses draw Text themselves in OnPaint, so a text change must trigger a repaint.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            ' Toggling before MyBase.OnClick means Click handlers already see the new Checked
            ' value and CheckedChanged has fired.
            If _EnabledCalc Then Toggle()
            MyBase.OnClick(e)
        End Sub

        ''' <summary>
        ''' This is overridable so the radio button can replace the flip with a plain set.
        ''' </summary>
        Protected Overridable Sub Toggle()
            Checked = Not _Checked
        End Sub

        ''' <summary>
        ''' Draws the Text right of the 22-pixel mark, bold when Bold is set.
        ''' </summary>
        Protected Sub DrawText(ByVal g As Graphics, ByVal fore As Color)
            ' A new Font is created and disposed on each call so that Bold needs no cached font.
            Using f As New Font(Font, If(_Bold, FontStyle.Bold, FontStyle.Regular))
                ' The text area starts at x = 22, past the 15-pixel mark drawn from x = 1 by the
                ' check box and radio button.
                TextRenderer.DrawText(g, Text, f, New Rectangle(22, 0, Width - 22, Height), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' An on/off switch, drawn green when on.
    ''' </summary>
    Public Class AirFoxOnOffBox
        Inherits AirFoxToggle

        Public Sub New()
            ' The default 50×24 size gives a 44×22 track.
            Size = New Size(50, 24)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' The track height is limited by both the height and half the width, minus 2 for
            ' margins. For 50×24: h = min(24, 25) - 2 = 22, and r = (1, 1, 44, 22).
            Dim h = Math.Min(Height, Width \ 2) - 2
            Dim r = New Rectangle(1, (Height - h) \ 2, Math.Min(Width - 2, h * 2), h)
            ' The disabled grey takes precedence over the on and off colours.
            Dim back = If(Not EnabledCalc, Color.FromArgb(225, 225, 225), If(Checked, Color.FromArgb(151, 193, 144), Color.FromArgb(190, 190, 190)))
            Using path As New GraphicsPath, b As New SolidBrush(back), k As New SolidBrush(If(EnabledCalc, Color.White, Color.FromArgb(245, 245, 245)))
                ' Two half circles, the left one sweeping from 90° to 270° and the right one from
                ' 270° to 90°, joined by CloseFigure into a pill shape.
                path.AddArc(r.X, r.Y, h, h, 90, 180)
                path.AddArc(r.Right - h, r.Y, h, h, 270, 180)
                path.CloseFigure()
                g.FillPath(b, path)
                ' The knob has diameter h - 6 and sits 3 pixels inside the track. For 50×24 it is
                ' 16 pixels wide at x = 4 when off and at x = 45 - 22 + 3 = 26 when on.
                g.FillEllipse(k, If(Checked, r.Right - h + 3, r.X + 3), r.Y + 3, h - 6, h - 6)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' A check box drawn as a square and its Text. White text on a light background is drawn dark.
    ''' </summary>
    Public Class AirFoxCheckBox
        Inherits AirFoxToggle

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' The 15-pixel box is centred vertically: a height of 24 gives Y = 4.
            Dim box = New Rectangle(1, (Height - 16) \ 2, 15, 15)
            Dim accent = If(EnabledCalc, Color.FromArgb(151, 193, 144), Color.FromArgb(200, 200, 200))
            ' When checked, both the fill and the border use the accent colour. When unchecked,
            ' the box is white with a grey border.
            Using b As New SolidBrush(If(Checked, accent, Color.White)), p As New Pen(If(Checked, accent, Color.FromArgb(170, 170, 170))), w As New Pen(Color.White, 2)
                g.FillRectangle(b, box)
                g.DrawRectangle(p, box)
                ' The tick is a 2-pixel white polyline of three points inside the box.
                If Checked Then g.DrawLines(w, {New Point(box.X + 3, box.Y + 8), New Point(box.X + 6, box.Y + 11), New Point(box.X + 12, box.Y + 4)})
            End Using
            ' The dark substitute is used only when both ForeColor and BackColor have a brightness
            ' above 0.8. When EnabledCalc is off, the text is always grey.
            DrawText(g, If(Not EnabledCalc, Color.Gray, If(ForeColor.GetBrightness() > 0.8 And BackColor.GetBrightness() > 0.8, Color.FromArgb(64, 64, 64), ForeColor)))
        End Sub
    End Class

    ''' <summary>
    ''' A radio button drawn as a circle and its Text; a click checks it.
    ''' </summary>
    Public Class AirFoxRadioButton
        Inherits AirFoxToggle

        ''' <summary>
        ''' A click can only check, so clicking a checked button changes nothing and raises no event
        ''' because the Checked setter returns early.
        ''' </summary>
        Protected Overrides Sub Toggle()
            Checked = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim box = New Rectangle(1, (Height - 16) \ 2, 15, 15)
            Dim accent = If(EnabledCalc, Color.FromArgb(151, 193, 144), Color.FromArgb(200, 200, 200))
            ' The ring uses a 2-pixel pen, in the accent colour when checked and grey otherwise.
            Using b As New SolidBrush(accent), p As New Pen(If(Checked, accent, Color.FromArgb(170, 170, 170)), 2)
                g.DrawEllipse(p, box)
                ' The 8-pixel dot is inset 4 pixels in the 15-pixel box.
                If Checked Then g.FillEllipse(b, box.X + 4, box.Y + 4, 8, 8)
            End Using
            ' Unlike the check box, ForeColor is used as it is, with no correction for light
            ' colours on a light background.
            DrawText(g, If(EnabledCalc, ForeColor, Color.Gray))
        End Sub
    End Class
End Namespace
