Imports System.Drawing.Drawing2D

' The flat theme controls that Form1's designer places.

'Skin of the borderless form: header with the form text, body, border; the header drags the form.
Public Class FormSkin
    Inherits ContainerControl

    ''' <summary>
    ''' Height in pixels of the header strip: a left press above it starts a drag, a double-click
    ''' above it can toggle maximize, and the title and accent line are drawn inside it.
    ''' </summary>
    Private Const HeaderHeight As Integer = 50
    ''' <summary>
    ''' The pointer's offset from the form's top-left corner, in screen coordinates, recorded at
    ''' each press and reused on every move of the drag.
    ''' </summary>
    Private _dragFrom As Point
    ''' <summary>
    ''' Set only by a left press in the header and cleared by any mouse-up; OnMouseMove moves the
    ''' form only while it is true.
    ''' </summary>
    Private _dragging As Boolean

    Public Property BaseColor As Color = Color.FromArgb(31, 31, 31)
    Public Property BorderColor As Color = Color.Gray
    Public Property FlatColor As Color = Color.LightSkyBlue
    Public Property HeaderColor As Color = Color.FromArgb(45, 47, 49)
    ''' <summary>
    ''' Off by default; when set, a double-click in the header switches the form between maximized
    ''' and normal.
    ''' </summary>
    Public Property HeaderMaximize As Boolean

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint lets OnPaint draw everything with no separate
        ' background erase, and ResizeRedraw repaints it all on resize so the border and header
        ' stretch.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    'The form follows the pointer's screen position, which stays right while the form moves.
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Any other button, or a press at Y 50 or lower, leaves dragging off, so the body below
        ' the header never moves the form.
        _dragging = e.Button = MouseButtons.Left AndAlso e.Y < HeaderHeight
        ' For example, the pointer at screen (400, 300) on a form at (350, 270) gives an offset of
        ' (50, 30).
        _dragFrom = MousePosition - New Size(FindForm().Location)
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' With that offset, the pointer now at (430, 325) places the form at (380, 295), keeping
        ' the same grip point under the pointer.
        If _dragging Then FindForm().Location = MousePosition - New Size(_dragFrom)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        _dragging = False
    End Sub

    Protected Overrides Sub OnDoubleClick(e As EventArgs)
        MyBase.OnDoubleClick(e)
        ' EventArgs carries no location, so the pointer's screen position is converted to client
        ' coordinates to test it against the header.
        If HeaderMaximize AndAlso PointToClient(MousePosition).Y < HeaderHeight Then
            Dim f As Form = FindForm()
            ' A maximized form goes back to normal; any other state, normal or minimized, becomes
            ' maximized.
            f.WindowState = If(f.WindowState = FormWindowState.Maximized, FormWindowState.Normal, FormWindowState.Maximized)
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        ' OnPaint draws Text as the title, so a change needs a repaint to show.
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ' The paint order matters: base fill, then the header over it, the accent line over the
        ' header's bottom, the title, and the border last so nothing covers it.
        g.Clear(BaseColor)
        Using b As New SolidBrush(HeaderColor)
            g.FillRectangle(b, 0, 0, Width, HeaderHeight)
        End Using
        Using b As New SolidBrush(FlatColor)
            ' A 2-pixel line in FlatColor across the header's last two rows, 48 and 49.
            g.FillRectangle(b, 0, HeaderHeight - 2, Width, 2)
        End Using
        ' The title box starts 30 pixels in and is 90 narrower than the control, leaving 60 pixels
        ' free at the right; long text ends in an ellipsis.
        TextRenderer.DrawText(g, Text, Font, New Rectangle(30, 0, Width - 90, HeaderHeight), Color.White, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        Using p As New Pen(BorderColor)
            ' The outline of DrawRectangle reaches one pixel past the given size, so Width - 1 and
            ' Height - 1 keep the right and bottom edges inside the control.
            g.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
        End Using
    End Sub
End Class

'A panel in BaseColor, captioned with its Text.
Public Class FlatGroupBox
    Inherits Panel

    Public Property BaseColor As Color = Color.FromArgb(60, 70, 73)
    Public Property ShowText As Boolean = True

    Public Sub New()
        ' With this style BackColor may be Transparent, and only the background shows in the
        ' 5-pixel margin left around the fill.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Using b As New SolidBrush(BaseColor)
            ' The fill is inset 5 pixels on each side; for example, a 200x100 panel is filled
            ' 190x90 from (5, 5).
            e.Graphics.FillRectangle(b, 5, 5, Width - 10, Height - 10)
        End Using
        ' The caption sits 5 pixels inside the fill's corner, drawn in white over it; with
        ' ShowText False only the filled panel is drawn.
        If ShowText Then TextRenderer.DrawText(e.Graphics, Text, Font, New Point(10, 10), Color.White)
    End Sub
End Class

'A label that takes a Transparent back colour.
Public Class FlatLabel
    Inherits Label
End Class

'A drop-down list that draws its items, the highlighted one in HoverColor.
Public Class FlatComboBox
    Inherits ComboBox

    Public Property HoverColor As Color = Color.SteelBlue

    ''' <summary>
    ''' ComboBox calls this only when its DrawMode is owner-draw; otherwise the list draws its own
    ''' items.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
        ' An index of -1 means there is no item to draw, such as an empty edit area, and that area
        ' is left undrawn.
        If e.Index < 0 Then Return
        ' The Selected state marks the highlighted item in the open list, so that one gets
        ' HoverColor and every other item gets BackColor.
        Dim back As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, HoverColor, BackColor)
        Using b As New SolidBrush(back)
            e.Graphics.FillRectangle(b, e.Bounds)
        End Using
        ' GetItemText honours DisplayMember and formatting, so items that are not strings draw as
        ' the list would show them.
        TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, e.Bounds, ForeColor, TextFormatFlags.VerticalCenter)
    End Sub
End Class

'A button in BaseColor with its Text in TextColor; Control raises Click.
Public Class FlatButton
    Inherits Control

    Public Property BaseColor As Color = Color.SteelBlue
    Public Property TextColor As Color = Color.White
    Public Property Rounded As Boolean

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' A disabled button is filled gray whatever its BaseColor is, while the text keeps
        ' TextColor.
        Using b As New SolidBrush(If(Enabled, BaseColor, Color.Gray)), path As New GraphicsPath()
            If Rounded Then
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                ' Four 10x10 quarter arcs go clockwise from the top-left, and GraphicsPath joins
                ' them with straight edges into a rectangle with corners of radius 5; the -11
                ' offsets keep the right and bottom arcs inside the control.
                path.AddArc(0, 0, 10, 10, 180, 90)
                path.AddArc(Width - 11, 0, 10, 10, 270, 90)
                path.AddArc(Width - 11, Height - 11, 10, 10, 0, 90)
                path.AddArc(0, Height - 11, 10, 10, 90, 90)
            Else
                path.AddRectangle(ClientRectangle)
            End If
            e.Graphics.FillPath(b, path)
        End Using
        ' Drawn after the fill, centred both ways over the whole client area.
        TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, TextColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
    End Sub
End Class

'A check box that a click toggles: Style1 draws a tick, Style2 fills the box.
Public Class FlatCheckBox
    Inherits Control

    ''' <summary>
    ''' Chooses how a checked box is marked; Style1 is the default because it is the first value.
    ''' </summary>
    Enum _Options
        Style1
        Style2
    End Enum

    Private _style As _Options
    Private _isChecked As Boolean

    Public Property BaseColor As Color = Color.FromArgb(45, 47, 49)
    Public Property BorderColor As Color = Color.SteelBlue

    ''' <summary>
    ''' Setting either the style or Checked repaints at once, so the mark follows the value.
    ''' </summary>
    Public Property Options As _Options
        Get
            Return _style
        End Get
        Set(value As _Options)
            _style = value
            Invalidate()
        End Set
    End Property

    Public Property Checked As Boolean
        Get
            Return _isChecked
        End Get
        Set(value As Boolean)
            _isChecked = value
            Invalidate()
        End Set
    End Property

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        ' Toggled before the base call, so Click handlers already see the new value.
        Checked = Not Checked
        MyBase.OnClick(e)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ' A 15x15 box one pixel from the left and centred vertically; for example, a control 24
        ' pixels high puts it at Y 4.
        Dim box As New Rectangle(1, (Height - 16) \ 2, 15, 15)
        ' Everything is redrawn on each paint, so unchecking removes the old mark.
        g.Clear(BackColor)
        Using b As New SolidBrush(BaseColor), p As New Pen(BorderColor, 2)
            g.FillRectangle(b, box)
            If _isChecked AndAlso _style = _Options.Style1 Then
                ' A three-point tick that runs down from the left to near the bottom, then up to
                ' the box's top-right.
                g.DrawLines(p, {New Point(box.X + 3, box.Y + 7), New Point(box.X + 6, box.Y + 11), New Point(box.Right - 3, box.Y + 3)})
            ElseIf _isChecked Then
                ' Any style other than Style1 fills the box inset 3 pixels per side, a 9x9 square
                ' in the border colour.
                g.FillRectangle(p.Brush, Rectangle.Inflate(box, -3, -3))
            End If
            ' The border is drawn last, so the 2-pixel pen frames whichever mark is there.
            g.DrawRectangle(p, box)
        End Using
        ' The caption starts at X 22, right of the box, and is centred by font height; it turns
        ' gray when the control is disabled.
        TextRenderer.DrawText(g, Text, Font, New Point(22, (Height - Font.Height) \ 2), If(Enabled, Color.White, Color.Gray))
    End Sub
End Class

'The close button: raises Click, then closes its form.
Public Class FlatClose
    Inherits Control

    Public Property BaseColor As Color = Color.Maroon
    Public Property TextColor As Color = Color.White

    Protected Overrides Sub OnClick(e As EventArgs)
        ' The base call comes first, so Click handlers run before the form's Close begins.
        MyBase.OnClick(e)
        FindForm().Close()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.Clear(BaseColor)
        Using p As New Pen(TextColor, 2)
            ' Two 2-pixel diagonals, each inset 5 pixels from the corners, draw the cross.
            e.Graphics.DrawLine(p, 5, 5, Width - 6, Height - 6)
            e.Graphics.DrawLine(p, Width - 6, 5, 5, Height - 6)
        End Using
    End Sub
End Class

'The minimize button: minimizes its form.
Public Class FlatMini
    Inherits Control

    Public Property BaseColor As Color = Color.FromArgb(45, 47, 49)
    Public Property TextColor As Color = Color.White

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        ' This only sets the window state; the form stays open.
        FindForm().WindowState = FormWindowState.Minimized
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.Clear(BaseColor)
        Using p As New Pen(TextColor, 2)
            ' A single horizontal stroke 5 pixels above the bottom edge.
            e.Graphics.DrawLine(p, 5, Height - 6, Width - 6, Height - 6)
        End Using
    End Sub
End Class
