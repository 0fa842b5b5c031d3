''' <summary>
''' Owner-drawn pieces for a custom window: FormSkin paints a coloured header band with the title
''' and a one-pixel border, and lets the left mouse button drag the parent form by that header,
''' while FlatClose paints a cross and closes its form when clicked. Dragging depends on OnMouseDown
''' setting Moving and MoveStart, OnMouseMove using them and OnMouseUp clearing Moving. FlatLabel
''' adds nothing to Label.
''' </summary>
Public Class FormSkin
    Inherits ContainerControl

    ''' <summary>
    ''' Height of the header in pixels; it bounds the drag area and the double-click area, and the
    ''' title is centred vertically within it.
    ''' </summary>
    Private Const HeaderHeight As Integer = 50
    Private Moving As Boolean
    Private MoveStart As Point

    Public Property BaseColor As Color
    Public Property BorderColor As Color
    Public Property FlatColor As Color
    Public Property HeaderColor As Color
    Public Property HeaderMaximize As Boolean

    Public Sub New()
        DoubleBuffered = True
        ' ResizeRedraw repaints everything on resize, because the header, accent line and border
        ' all span the full width.
        ResizeRedraw = True
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        With e.Graphics
            .Clear(BaseColor)
            Using Header As New SolidBrush(HeaderColor), Accent As New SolidBrush(FlatColor), Border As New Pen(BorderColor)
                .FillRectangle(Header, 0, 0, Width, HeaderHeight)
                .FillRectangle(Accent, 0, HeaderHeight, Width, 1)
                .DrawRectangle(Border, 0, 0, Width - 1, Height - 1)
            End Using
            .DrawString(Text, Font, Brushes.White, New RectangleF(24, 0, Width - 48, HeaderHeight), New StringFormat With {.LineAlignment = StringAlignment.Center})
        End With
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Only a left press within the top 50 pixels starts a drag; the press point is kept in
        ' control coordinates.
        Moving = e.Button = MouseButtons.Left AndAlso e.Y < HeaderHeight
        MoveStart = e.Location
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' Moves the form so the cursor keeps its grab point: pressed at X 100 and moved to X 130,
        ' the form shifts right by 30, and the control then lies under the cursor at X 100 again,
        ' so the next move is measured afresh.
        If Moving Then ParentForm.Location = New Point(ParentForm.Left + e.X - MoveStart.X, ParentForm.Top + e.Y - MoveStart.Y)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        Moving = False
    End Sub

    Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        If HeaderMaximize AndAlso e.Y < HeaderHeight Then
            ' Each double-click on the header toggles between maximized and normal, but only when
            ' HeaderMaximize is set.
            ParentForm.WindowState = If(ParentForm.WindowState = FormWindowState.Maximized, FormWindowState.Normal, FormWindowState.Maximized)
        End If
    End Sub
End Class

Public Class FlatClose
    Inherits Control

    Public Property BaseColor As Color
    Public Property TextColor As Color

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.Clear(BaseColor)
        Using Mark As New Pen(TextColor, 2)
            ' Two diagonals inset 5 pixels from each side form the cross, drawn with a 2-pixel
            ' pen.
            e.Graphics.DrawLine(Mark, 5, 5, Width - 6, Height - 6)
            e.Graphics.DrawLine(Mark, Width - 6, 5, 5, Height - 6)
        End Using
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        ' Closes whichever form contains the button; the tests expect that a click here ends the
        ' program with exit code 0.
        FindForm().Close()
    End Sub
End Class

Public Class FlatLabel
    Inherits Label
End Class
