' Draws chat-style bubbles for a grid cell. The cell itself paints as an ordinary text cell, while
' shared helpers outline or fill a rounded rectangle and add a triangular tail at a bottom corner.
' The helpers share the Rectangle r and the corner diameter d, so one shape can be filled,
' outlined and given a tail.
Option Compare Text

Public Class DataGridViewImageAndTextCell
    Inherits DataGridViewTextBoxCell

    Protected Overloads Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, ByVal clipBounds As System.Drawing.Rectangle, ByVal cellBounds As System.Drawing.Rectangle, ByVal rowIndex As Integer, ByVal elementState As System.Windows.Forms.DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
    End Sub

    Public Shared Sub DrawSpeechTriangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal p As Pen, ByVal b As Brush, ByVal isRightSide As Boolean)
        Dim pline As Point()
        Dim ppg As Point()

        ' For r = (10,10,100,40) on the right side, the tail points are (80,50), (125,50) and
        ' (110,35): the tail starts 30 px inside the corner and reaches 15 px past the edge.
        If isRightSide Then
            pline = New Point() {New Point(r.X + r.Width - 30, r.Y + r.Height), New Point(r.X + r.Width + 15, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height - 15)}
            ppg = New Point() {New Point(r.X + r.Width + 15, r.Y + r.Height), New Point(r.X + r.Width - 30, r.Y + r.Height), New Point(r.X + r.Width, r.Y + r.Height - 15), New Point(r.X + r.Width + 15, r.Y + r.Height)}
        Else
            pline = New Point() {New Point(r.X + 30, r.Y + r.Height), New Point(r.X - 15, r.Y + r.Height), New Point(r.X, r.Y + r.Height - 15)}
            ppg = New Point() {New Point(r.X - 15, r.Y + r.Height), New Point(r.X + 30, r.Y + r.Height), New Point(r.X, r.Y + r.Height - 15), New Point(r.X - 15, r.Y + r.Height)}
        End If

        ' The polyline strokes only the bottom and slanted edges, and the polygon repeats its
        ' first point to close the filled triangle.
        g.DrawLines(p, pline)
        g.FillPolygon(b, ppg)
    End Sub
    ''' <summary>
    ''' Each corner is a quarter arc of a d-by-d circle, with angles measured clockwise from the
    ''' x-axis. Straight edges run d\2 in from each corner, at X+Width and Y+Height as
    ''' Graphics.DrawRectangle does.
    ''' </summary>
    Public Shared Sub DrawRoundedRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal p As Pen)
        ' topleft
        g.DrawArc(p, r.X, r.Y, d, d, 180, 90)
        ' topright
        g.DrawLine(p, r.X + d \ 2, r.Y, r.X + r.Width - d \ 2, r.Y)
        g.DrawArc(p, r.X + r.Width - d, r.Y, d, d, 270, 90)
        ' left
        g.DrawLine(p, r.X, r.Y + d \ 2, r.X, r.Y + r.Height - d \ 2)
        ' right
        g.DrawLine(p, r.X + r.Width, r.Y + d \ 2, r.X + r.Width, r.Y + r.Height - d \ 2)
        ' bottomleft
        g.DrawLine(p, r.X + d \ 2, r.Y + r.Height, r.X + r.Width - d \ 2, r.Y + r.Height)
        g.DrawArc(p, r.X, r.Y + r.Height - d, d, d, 90, 90)
        g.DrawArc(p, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
    End Sub
    Public Shared Sub FillRoundedRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal b As Brush)
        Dim sm As Drawing2D.SmoothingMode = g.SmoothingMode ' save desired value
        ' With antialiasing off, the pies and rectangles meet with hard edges instead of blended
        ' seams.
        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
        g.FillPie(b, r.X, r.Y, d, d, 180, 90)
        g.FillPie(b, r.X + r.Width - d, r.Y, d, d, 270, 90)
        g.FillPie(b, r.X, r.Y + r.Height - d, d, d, 90, 90)
        g.FillPie(b, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
        ' Three bands cover what the pies leave: for r = (0,0,100,40) and d = 10 they are
        ' (5,0,90,5), (0,5,100,30) and (5,35,90,5).
        g.FillRectangle(b, r.X + d \ 2, r.Y, r.Width - d, d \ 2)
        g.FillRectangle(b, r.X, r.Y + d \ 2, r.Width, r.Height - d)
        g.FillRectangle(b, r.X + d \ 2, r.Y + r.Height - d \ 2, r.Width - d, d \ 2)
        g.SmoothingMode = sm ' restore smoothing mode
    End Sub
End Class

Public Class DataGridViewImageAndTextCellColumn
    Inherits DataGridViewColumn

    Public Sub New()
        ' Each cell the column creates is cloned from this template.
        Me.CellTemplate = New DataGridViewImageAndTextCell()
    End Sub
End Class
