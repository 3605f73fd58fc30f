Imports System.Drawing.Printing
Imports System.Drawing.StringFormat
Imports System.Drawing
''' <summary>
''' Small drawing helpers shared by the report classes. Every method draws onto the Graphics of the
''' page being printed.
''' </summary>
Public Class CRptFxLibrary

    ''' <summary>
    ''' Writes a bullet to the page at the specified coordinates.
    ''' </summary>
    ''' <param name="x">X-coordinate of the bullet</param>
    ''' <param name="y">Y-coordinate of the bullet</param>
    ''' <param name="e">PrintPageEventArgs from the PrintPage event.</param>
    Public Sub WriteBullet(ByVal x As Single, ByVal y As Single, ByVal e As PrintPageEventArgs)
        ' A 3×3 square drawn with a 2-wide pen, so the visible mark is slightly larger than 3
        ' units.
        Dim rect As New RectangleF(x, y, 3, 3)
        Dim printRects(1) As RectangleF
        printRects(0) = rect
        Using penBullet As New Pen(Color.Black, 2)
            e.Graphics.DrawRectangles(penBullet, printRects)
        End Using
    End Sub

    ''' <summary>
    ''' Writes a string of text to the page.
    ''' </summary>
    ''' <param name="text">Text to be printed.</param>
    ''' <param name="font">Font of the text.</param>
    ''' <param name="brush">Color of the text.</param>
    ''' <param name="format">How the text should be arranged.</param>
    ''' <param name="x">X-coordinate of the text.</param>
    ''' <param name="y">Y-coordinate of the text.</param>
    ''' <param name="width">Width of the box that the text is printed in.</param>
    ''' <param name="drawBorder">Should a border be drawn around the text box.</param>
    ''' <param name="e">PrintPageEventArgs from the PrintPage event.</param>
    ''' <returns>Height of the text that is printed.</returns>
    Public Function WriteText(ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal format As StringFormat, _
    ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal drawBorder As Boolean, ByVal e As PrintPageEventArgs) As Single

        ' The box is exactly one line of this font tall. Text is not clipped to it: a second
        ' line runs on below the box, over the next one, so longer text must be split into
        ' separate calls.
        Dim textHeight As Single = font.GetHeight(e.Graphics)
        Dim stringRect As New RectangleF(x, y, width, textHeight)

        format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoClip
        e.Graphics.DrawString(text, font, brush, stringRect, format)

        If drawBorder Then
            Dim BorderRect(1) As RectangleF
            BorderRect(0) = stringRect
            Using penBorder As New Pen(Color.Black)
                e.Graphics.DrawRectangles(penBorder, BorderRect)
            End Using
        End If

        ' The return value is one line height whatever the text, so callers can advance Y by it
        ' even for an empty string.
        Return textHeight

    End Function

    ''' <summary>
    ''' Writes a string of text to the page.
    ''' </summary>
    ''' <param name="text">Text to be printed.</param>
    ''' <param name="font">Font of the text.</param>
    ''' <param name="brush">Color of the text.</param>
    ''' <param name="format">How the text should be arranged.</param>
    ''' <param name="x">X-coordinate of the text.</param>
    ''' <param name="y">Y-coordinate of the text.</param>
    ''' <param name="width">Width of the box that the text is printed in.</param>
    ''' <param name="height">Height of the box that the text is printed in.</param>
    ''' <param name="drawBorder">Should a border be drawn around the text box.</param>
    ''' <param name="e">PrintPageEventArgs from the PrintPage event.</param>
    ''' <returns>Height of the text that is printed.</returns>
    Public Function WriteTextBox(ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal format As StringFormat, _
    ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal drawBorder As Boolean, ByVal e As PrintPageEventArgs) As Single

        ' The caller chooses the height, so the box can hold several lines of text.
        Dim stringRect As New RectangleF(x, y, width, height)

        format.FormatFlags = format.FormatFlags Or StringFormatFlags.NoClip
        e.Graphics.DrawString(text, font, brush, stringRect, format)

        If drawBorder Then
            Dim BorderRect(1) As RectangleF
            BorderRect(0) = stringRect
            Using penBorder As New Pen(Color.Black)
                e.Graphics.DrawRectangles(penBorder, BorderRect)
            End Using
        End If

        ' Returns the requested height rather than the height the text actually used.
        Return height

    End Function

End Class
