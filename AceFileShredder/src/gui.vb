Imports System.Drawing.Drawing2D
Imports System.Drawing
Module gui
    
    ''' <summary>
    ''' Returns a new bitmap, owned by the caller, filled with a diagonal gradient at 135 degrees.
    ''' If the fill throws InvalidOperationException, the bitmap is returned unfilled.
    ''' </summary>
    Function frmBackground(ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim surface As Bitmap = New Bitmap(width, height)
        Dim drawingSurface As Graphics = Graphics.FromImage(surface)
        Try
            Using brush As New LinearGradientBrush(New Rectangle(0, 0, width, height), ColorTranslator.FromHtml("#bdbdbd"), ColorTranslator.FromHtml("#f1f1f1"), 135.0F)
                drawingSurface.FillRectangle(brush, New Rectangle(0, 0, width, height))
            End Using
        Catch ex As InvalidOperationException
            ' Do Nothing
        End Try
        drawingSurface.Dispose()
        Return surface
    End Function
    ''' <summary>
    ''' Builds a caption strip that is dark at both edges and light in the middle, draws the "cap"
    ''' image at the top left, and then draws two one-pixel lines along the bottom two rows.
    ''' </summary>
    Function captionBar(ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim surface As Bitmap = New Bitmap(width, height)
        Dim drawingSurface As Graphics = Graphics.FromImage(surface)
        Dim brush As New LinearGradientBrush(New Rectangle(0, 0, width, height), ColorTranslator.FromHtml("#525252"), ColorTranslator.FromHtml("#a0a0a0"), 0.0F)
        Dim blend As New ColorBlend()
        Dim colors(2) As Color, positions(2) As Single
        colors(0) = ColorTranslator.FromHtml("#525252")
        colors(1) = ColorTranslator.FromHtml("#a0a0a0")
        colors(2) = ColorTranslator.FromHtml("#525252")

        positions(0) = 0.0F
        positions(1) = 0.5F
        positions(2) = 1.0F
        blend.Colors = colors
        blend.Positions = positions
        ' InterpolationColors replaces the two colours given to the constructor with the
        ' three-stop blend at positions 0, 0.5 and 1.
        brush.InterpolationColors = blend
        Try
            drawingSurface.FillRectangle(brush, New Rectangle(0, 0, width, height))
        Catch ex As InvalidOperationException
            ' Do Nothing
        End Try
        brush.Dispose()

        drawingSurface.DrawImage(Resources.GetImage("cap"), 0, 0)

        Using darkPen As New Pen(ColorTranslator.FromHtml("#8e8e8e"), 1), lightPen As New Pen(ColorTranslator.FromHtml("#c6c6c6"), 1)
            drawingSurface.DrawLine(darkPen, 0, height - 2, width, height - 2)
            drawingSurface.DrawLine(lightPen, 0, height - 1, width, height - 1)
        End Using
        drawingSurface.Dispose()
        Return surface
    End Function

    ''' <summary>
    ''' If scaleX and scaleY are both zero, this is taken as a failed DPI reading and nothing
    ''' changes. Otherwise all child controls are scaled first, then the form. When x is 0 the
    ''' current size is scaled; otherwise x by y is the base size, so 400 by 300 at 1.25 gives 500
    ''' by 375.
    ''' </summary>
    Public Sub adjustforDPI(ByRef frm As Form, Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0)
        If scaleX = 0 And scaleY = 0 Then
            ' Error occured, will not adjust DPI
            Exit Sub
        End If
        EnumControls(frm)
        If x = 0 Then
            frm.Width *= scaleX
            frm.Height *= scaleY
        Else
            frm.Width = x * scaleX
            frm.Height = y * scaleY
        End If
    End Sub

    ''' <summary>
    ''' Recursively scales each descendant's size and location. Locations are relative to the
    ''' parent, so scaling each level once keeps the layout proportional. Fractional products are
    ''' converted back to Integer on assignment.
    ''' </summary>
    Private Sub EnumControls(ByVal ctl As Control)
        Dim c As Control
        If ctl.HasChildren Then
            For Each c In ctl.Controls
                c.Size = New System.Drawing.Size(c.Size.Width * scaleX, c.Size.Height * scaleY)
                c.Location = New System.Drawing.Point(c.Left * scaleX, c.Top * scaleY)
                EnumControls(c)
            Next
        End If
    End Sub
End Module
