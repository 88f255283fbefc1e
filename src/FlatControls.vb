''' <summary>
''' The skin of the borderless form, docked over it: a header strip in HeaderColor with the Text,
''' an accent in FlatColor under it, the body in BaseColor and a border in BorderColor.
''' Dragging the header moves the form.
''' </summary>
Public Class FormSkin
    Inherits ContainerControl

    ''' <summary>
    ''' Height in pixels of the header strip. OnMouseDown and OnMouseDoubleClick act only on presses
    ''' whose Y is below it, and OnPaint puts the 3-pixel accent strip at this row.
    ''' </summary>
    Private Const HeaderHeight As Integer = 50
    ''' <summary>
    ''' Set by a left press inside the header and cleared by any release, so moves with no button
    ''' held, or after a press in the body, never move the form.
    ''' </summary>
    Private _dragging As Boolean
    ''' <summary>
    ''' The press point in the skin's own coordinates. It stays fixed for the whole drag because the
    ''' skin travels with the form.
    ''' </summary>
    Private _dragStart As Point

    Public Property HeaderColor As Color
    Public Property BaseColor As Color
    Public Property BorderColor As Color
    Public Property FlatColor As Color
    ''' <summary>Lets a double-click on the header maximize and restore the form.</summary>
    Public Property HeaderMaximize As Boolean

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' A left press at (100, 20) starts a drag because 20 < 50. A press at (100, 150) does not,
        ' so moves after it leave the form alone.
        _dragging = e.Button = MouseButtons.Left AndAlso e.Y < HeaderHeight
        _dragStart = e.Location
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        _dragging = False
    End Sub

    ''' <summary>
    ''' With the press at (100, 20), a move to (130, 40) shifts the form by (30, 20). The pointer is
    ''' then back at (100, 20) in skin coordinates, so the next move adds only new motion.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' The skin moves with the form, so the pointer stays where it took hold of the header.
        If _dragging Then FindForm().Location += New Size(e.X - _dragStart.X, e.Y - _dragStart.Y)
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        If HeaderMaximize AndAlso e.Y < HeaderHeight Then
            Dim form As Form = FindForm()
            ' Maximized goes to Normal, and any other state, Minimized included, goes to
            ' Maximized.
            form.WindowState = If(form.WindowState = FormWindowState.Maximized, FormWindowState.Normal, FormWindowState.Maximized)
        End If
    End Sub

    ''' <summary>
    ''' The fills are layered in order, each over the last: body, then header, then the accent at
    ''' rows 50 to 52. The border comes last so nothing covers it. Width - 1 and Height - 1 keep the
    ''' 1-pixel pen's right and bottom lines inside the control.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Using body As New SolidBrush(BaseColor), header As New SolidBrush(HeaderColor),
              accent As New SolidBrush(FlatColor), border As New Pen(BorderColor)
            e.Graphics.FillRectangle(body, ClientRectangle)
            e.Graphics.FillRectangle(header, 0, 0, Width, HeaderHeight)
            e.Graphics.FillRectangle(accent, 0, HeaderHeight, Width, 3)
            e.Graphics.DrawRectangle(border, 0, 0, Width - 1, Height - 1)
        End Using
        ' The caption is fixed near-white whatever the colour properties hold. It starts 26 pixels
        ' in and is centred vertically in the header.
        TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(26, 0, Width - 26, HeaderHeight),
                              Color.FromArgb(243, 243, 243), TextFormatFlags.VerticalCenter)
    End Sub

End Class

''' <summary>
''' The flat look that the buttons share: BaseColor with a caption centred in TextColor, lighter
''' while the mouse is over it and darker while it is pressed.
''' </summary>
Public MustInherit Class FlatControl
    Inherits Control

    ''' <summary>
    ''' Read by OnPaint to choose the shade. Every change goes through SetState, whose Invalidate
    ''' makes the new look appear on the next paint.
    ''' </summary>
    Private _state As MouseState = MouseState.None
    ''' <summary>What is drawn in place of the Text, when set.</summary>
    Protected Glyph As String

    Public Property BaseColor As Color
    Public Property TextColor As Color

    Protected Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Private Sub SetState(state As MouseState)
        _state = state
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        SetState(MouseState.Over)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        SetState(MouseState.None)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        SetState(MouseState.Down)
    End Sub

    ''' <summary>
    ''' Release returns to Over rather than None because the pointer is normally still on the
    ''' control. OnMouseLeave is what resets to None.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        SetState(MouseState.Over)
    End Sub

    ''' <summary>
    ''' OnPaint disposes the returned path through Using, so each override must build a fresh path
    ''' on every call. The base shape is the client rectangle, one pixel short on the right and
    ''' bottom.
    ''' </summary>
    Protected Overridable Function Shape() As Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath()
        path.AddRectangle(New Rectangle(0, 0, Width - 1, Height - 1))
        Return path
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Using path As Drawing2D.GraphicsPath = Shape(), fill As New SolidBrush(BaseColor)
            e.Graphics.FillPath(fill, path)
            ' The shade is painted over the base fill at alpha 40 of 255: black while pressed
            ' darkens it, white while hovered lightens it. With no mouse state only the base fill
            ' shows.
            If _state <> MouseState.None Then
                Using shade As New SolidBrush(If(_state = MouseState.Down, Color.FromArgb(40, Color.Black), Color.FromArgb(40, Color.White)))
                    e.Graphics.FillPath(shade, path)
                End Using
            End If
        End Using
        ' Glyph is drawn when it is not Nothing, otherwise Text, centred in the whole client area
        ' after the shape is filled.
        TextRenderer.DrawText(e.Graphics, If(Glyph, Text), Font, ClientRectangle, TextColor,
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub

End Class

''' <summary>Closes the form it sits on, after raising its Click event.</summary>
Public Class FlatClose
    Inherits FlatControl

    Public Sub New()
        Glyph = "r" ' Marlett's close glyph
    End Sub

    ''' <summary>
    ''' MyBase.OnClick runs first, so Click handlers see the form still open.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        FindForm().Close()
    End Sub

End Class

''' <summary>Minimizes the form it sits on.</summary>
Public Class FlatMini
    Inherits FlatControl

    Public Sub New()
        Glyph = "0" ' Marlett's minimize glyph
    End Sub

    ''' <summary>
    ''' Handlers of Click run before the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        FindForm().WindowState = FormWindowState.Minimized
    End Sub

End Class

''' <summary>A flat button with square corners, rounded when Rounded is True.</summary>
Public Class FlatStickyButton
    Inherits FlatControl

    Public Property Rounded As Boolean

    ''' <summary>
    ''' Four quarter-circle arcs of diameter 10 go clockwise from the top-left corner, and
    ''' GraphicsPath joins them with straight edges. For Width 100 and Height 30, the right arcs sit
    ''' at x 89 and the bottom arcs at y 19, so the far edges reach 99 and 29, as in the base
    ''' rectangle.
    ''' </summary>
    Protected Overrides Function Shape() As Drawing2D.GraphicsPath
        If Not Rounded Then Return MyBase.Shape()
        Dim path As New Drawing2D.GraphicsPath()
        Dim diameter As Integer = 10
        path.AddArc(0, 0, diameter, diameter, 180, 90)
        path.AddArc(Width - diameter - 1, 0, diameter, diameter, 270, 90)
        path.AddArc(Width - diameter - 1, Height - diameter - 1, diameter, diameter, 0, 90)
        path.AddArc(0, Height - diameter - 1, diameter, diameter, 90, 90)
        path.CloseFigure()
        Return path
    End Function

End Class

''' <summary>
''' A flat box hosting a borderless TextBox, which takes its Text, settings and TextColor.
''' </summary>
Public Class FlatTextBox
    Inherits Control

    ''' <summary>
    ''' Its BackColor is also the colour OnPaint uses for the rest of the box, so the hosted TextBox
    ''' blends into its frame.
    ''' </summary>
    Private ReadOnly _box As New TextBox With {.BorderStyle = BorderStyle.None, .BackColor = Color.FromArgb(45, 47, 49)}

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        ' Added here so the TextBox exists before the first OnLayout sizes it.
        Controls.Add(_box)
    End Sub

    ''' <summary>
    ''' Text is kept only in the hosted TextBox, so reading it returns what the user typed.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return _box.Text
        End Get
        Set(value As String)
            _box.Text = value
        End Set
    End Property

    Public Property MaxLength As Integer
        Get
            Return _box.MaxLength
        End Get
        Set(value As Integer)
            _box.MaxLength = value
        End Set
    End Property

    Public Property Multiline As Boolean
        Get
            Return _box.Multiline
        End Get
        Set(value As Boolean)
            _box.Multiline = value
        End Set
    End Property

    Public Property [ReadOnly] As Boolean
        Get
            Return _box.ReadOnly
        End Get
        Set(value As Boolean)
            _box.ReadOnly = value
        End Set
    End Property

    Public Property TextAlign As HorizontalAlignment
        Get
            Return _box.TextAlign
        End Get
        Set(value As HorizontalAlignment)
            _box.TextAlign = value
        End Set
    End Property

    Public Property UseSystemPasswordChar As Boolean
        Get
            Return _box.UseSystemPasswordChar
        End Get
        Set(value As Boolean)
            _box.UseSystemPasswordChar = value
        End Set
    End Property

    Public Property TextColor As Color
        Get
            Return _box.ForeColor
        End Get
        Set(value As Color)
            _box.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' The TextBox keeps its own height and is inset 6 pixels on each side, then centred vertically
    ''' with integer division. For Height 30 and a box 20 high, the top is (30 - 20) \ 2 = 5.
    ''' </summary>
    Protected Overrides Sub OnLayout(e As LayoutEventArgs)
        MyBase.OnLayout(e)
        _box.SetBounds(6, (Height - _box.Height) \ 2, Width - 12, _box.Height)
    End Sub

    ''' <summary>
    ''' Only the area around the hosted TextBox shows this fill and the 1-pixel border.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Using fill As New SolidBrush(_box.BackColor), border As New Pen(Color.FromArgb(53, 58, 60))
            e.Graphics.FillRectangle(fill, ClientRectangle)
            e.Graphics.DrawRectangle(border, 0, 0, Width - 1, Height - 1)
        End Using
    End Sub

End Class
