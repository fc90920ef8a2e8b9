Namespace bookreader

    ''' <summary>
    ''' Reader panel. SetText takes words separated by spaces, with the token "\n" as a line break,
    ''' wraps them to the width beside vScrollBar1, and draws them from the line that
    ''' vScrollBar1.Value names.
    ''' </summary>
    Public Class ZBookReader
        Inherits System.Windows.Forms.UserControl

        Public WithEvents vScrollBar1 As New VScrollBar
        Private words() As String = {}
        Private lines As New ArrayList

        Public Sub New()
            MyBase.New()
            vScrollBar1.Dock = DockStyle.Right
            Me.Controls.Add(vScrollBar1)

            ' The whole face is redrawn on each scroll, so double buffering keeps it from flickering.
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Public Sub SetText(ByVal text As String)
            words = text.Split(" "c)
            WrapText()
        End Sub

        ''' <summary>
        ''' Rebuilds the lines for the current width, and sets the scroll bar so that its last value
        ''' shows the last line at the bottom.
        ''' </summary>
        Private Sub WrapText()
            lines.Clear()
            Dim width As Integer = Me.ClientSize.Width - vScrollBar1.Width - 8
            Dim line As String = ""
            Using b As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(b)
                For Each word As String In words
                    If word = "\n" Then
                        lines.Add(line)
                        line = ""
                    ElseIf word <> "" Then
                        If line <> "" AndAlso g.MeasureString(line & " " & word, Me.Font).Width > width Then
                            lines.Add(line)
                            line = ""
                        End If
                        line = (line & " " & word).TrimStart()
                    End If
                Next
            End Using
            If line <> "" Then lines.Add(line)

            vScrollBar1.LargeChange = Math.Max(1, Me.ClientSize.Height \ Me.Font.Height)
            vScrollBar1.Maximum = Math.Max(0, lines.Count - 1)
            Me.Invalidate()
        End Sub

        Private Sub ZBookReader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
            Dim r As New Rectangle(0, 0, Me.ClientSize.Width - vScrollBar1.Width, Me.ClientSize.Height)
            e.Graphics.Clear(Me.BackColor)
            If r.Width <= 0 Or r.Height <= 0 Then Exit Sub
            velnedexColors.DrawBG(r, e.Graphics, Me.BackColor)

            ' Each line is drawn black one pixel down and right, then in ForeColor, so that light
            ' text keeps a shadow on a light face.
            Dim fore As New SolidBrush(Me.ForeColor)
            Dim y As Integer = 0
            For i As Integer = vScrollBar1.Value To lines.Count - 1
                If y > r.Height Then Exit For
                e.Graphics.DrawString(lines(i), Me.Font, Brushes.Black, 5, y + 1)
                e.Graphics.DrawString(lines(i), Me.Font, fore, 4, y)
                y += Me.Font.Height
            Next
        End Sub

        Private Sub vScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vScrollBar1.ValueChanged
            Me.Invalidate()
        End Sub

        Private Sub ZBookReader_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
            WrapText()
        End Sub

    End Class

End Namespace
