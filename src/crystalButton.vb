' Draws a custom-painted button whose look follows the mouse: the four mouse handlers set a
' private state value and call Invalidate, and the Paint handler reads that state to pick one of
' three looks. Every look starts by tiling the image from vstrip across the control, then adds a
' rounded outline and a centred caption. Setting CaptionText, resizing or moving the control also
' triggers a repaint. Gradient colours can be overridden by the blends in velnedexColors when they
' are set.
Partial Public Class crystalButton

    ''' <summary>
    ''' Only the Paint handler reads these values, and only the mouse handlers assign them.
    ''' </summary>
    Private Const State_Normal As Integer = 0
    Private Const State_MouseDown As Integer = 1
    Private Const State_MouseOver As Integer = 2
    Private Caption As String = "Okay"

    ''' <summary>
    ''' The control starts in the normal look; MouseUp returns to normal even while the pointer is
    ''' still inside, so the hover look returns only after the pointer leaves and re-enters.
    ''' </summary>
    Private state As Integer = State_Normal
    Private mx As Integer
    Private my As Integer
    Public BubbleText As String = ""
    Public ShortCutKey As String = ""

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Together with UserPaint, the crystalButton_Paint handler does all the drawing into a
        ' buffer, which avoids flicker on the frequent invalidations.
        Me.SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)
        ' This style lets BackColor carry an alpha value; Paint clears to BackColor before drawing
        ' anything.
        Me.SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)

    End Sub

    Public Property CaptionText() As String
        Get
            Return Caption
        End Get
        Set(ByVal Value As String)
            Caption = Value
            ' A repaint is requested so the new text shows without waiting for another event.
            Invalidate()
        End Set
    End Property

    Private Sub crystalButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Any exception raised while painting is caught and ignored, so a failed paint leaves
        ' whatever was drawn up to that point.
        Try
            ' A gradient brush cannot be built on an empty rectangle, so zero-size controls are
            ' skipped before any brush is created.
            If Me.Width <= 0 Or Me.Height <= 0 Then Exit Sub
            With e
                Dim g As Graphics = e.Graphics
                Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
                ' An angle of 90 runs each gradient from top to bottom.
                Dim mb As New Drawing2D.LinearGradientBrush(rect, Color.FromArgb(255, 255, 255), Color.FromArgb(0, 0, 0), 90)
                Dim lbOver As New Drawing2D.LinearGradientBrush(rect, Color.FromArgb(255, 255, 255), Color.FromArgb(100, 120, 250), 90)
                Dim lbDown As New Drawing2D.LinearGradientBrush(rect, Color.FromArgb(100, 120, 250), Color.FromArgb(255, 255, 255), 90)
                ' All three blends are replaced together, but only when the normal blend has
                ' colours, so a partly set palette never mixes with the defaults.
                If Not velnedexColors.cbButtonNormal.Colors Is Nothing Then
                    mb.InterpolationColors = velnedexColors.cbButtonNormal
                    lbOver.InterpolationColors = velnedexColors.cbButtonMouseOver
                    lbDown.InterpolationColors = velnedexColors.cbButtonMouseDown
                End If

                ' The path is inset one pixel, e.g. for an 80x24 button it spans x 1 to 79 and y 1
                ' to 22, with corner arcs in 4x4 boxes (radius 2).
                Dim roundness As Integer = 2
                Dim width As Integer = Me.Width - 2
                Dim Height As Integer = Me.Height - 3
                Dim x As Integer = 1
                Dim y As Integer = 1
                Dim path As New Drawing2D.GraphicsPath()

                ' Edges and corners are added clockwise from the top left; each arc's start angle
                ' (270, 0, 90, 180) matches the corner it turns.
                path.AddLine(x + roundness, y, x + width - (roundness * 2), y)
                path.AddArc(x + width - (roundness * 2), y, roundness * 2, roundness * 2, 270, 90)
                path.AddLine(x + width, y + roundness, x + width, y + Height - (roundness * 2))
                path.AddArc(x + width - (roundness * 2), y + Height - (roundness * 2), roundness * 2, roundness * 2, 0, 90)
                path.AddLine(x + width - (roundness * 2), y + Height, x + roundness, y + Height)
                path.AddArc(x, y + Height - (roundness * 2), roundness * 2, roundness * 2, 90, 90)
                path.AddLine(x, y + Height - (roundness * 2), x, y + roundness)
                path.AddArc(x, y, roundness * 2, roundness * 2, 180, 90)
                path.CloseFigure()

                g.Clear(BackColor)

                Dim alpha As Single = 255
                Select Case state
                    Case State_Normal
                        Dim i As Integer
                        ' Tiles start at 0 and step by the strip width, e.g. width 80 with a
                        ' 30-pixel strip draws at 0, 30 and 60, and the last tile is clipped at
                        ' the edge.
                        For i = 0 To Me.Width Step vstrip.Width
                            g.DrawImage(vstrip.Image, i, 0, vstrip.Width, Me.Height)
                        Next
                        ' Only the normal look uses 250; the other looks keep 255 for the caption
                        ' brushes below.
                        alpha = 250
                    Case State_MouseDown
                        Using attributes As New Imaging.ImageAttributes()
                            ' The pressed look draws the same tiles through a gamma of 1.6,
                            ' stretching the whole source image into each tile.
                            attributes.SetGamma(1.6F)
                            Dim j As Integer
                            For j = 0 To Me.Width Step vstrip.Width
                                g.DrawImage(vstrip.Image, New Rectangle(j, 0, vstrip.Width, Me.Height), 0, 0, vstrip.Width, vstrip.Height, GraphicsUnit.Pixel, attributes)
                            Next
                        End Using
                    Case State_MouseOver
                        Dim z As Integer
                        For z = 0 To Me.Width Step vstrip.Width
                            g.DrawImage(vstrip.Image, z, 0, vstrip.Width, Me.Height)
                        Next
                        ' Hover adds the gradient fill inside the rounded path on top of the
                        ' tiles.
                        g.FillPath(lbOver, path)
                End Select
                g.DrawPath(Pens.DimGray, path)
                ' These two lines darken the bottom row and right column to give the edge a
                ' shadow.
                g.DrawLine(Pens.DimGray, 0, Me.Height - 1, Me.Width, Me.Height - 1)
                g.DrawLine(Pens.DimGray, Me.Width - 1, 0, Me.Width - 1, Me.Height - 1)

                If state = State_MouseDown Then
                    Dim drawformat As New StringFormat
                    ' The pressed caption is one black layer at the base font size, so it appears
                    ' to sink compared with the raised two-layer caption.
                    Dim newRect As New RectangleF(1.0F, 1.0F, Me.Width - 2, Me.Height - 2 + 1)
                    Dim brush As New Drawing2D.LinearGradientBrush(newRect, Color.Black, Color.Black, 90.0F)
                    Dim font As New Font(Me.Font.Name, Me.Font.Size, FontStyle.Bold)
                    drawformat.Alignment = StringAlignment.Center
                    drawformat.LineAlignment = StringAlignment.Center
                    g.DrawString(Caption, font, brush, newRect, drawformat)
                Else
                    Dim drawformat As New StringFormat
                    ' The black layer is drawn at (3,1) and the coloured layer at (2,0), one pixel
                    ' up and left, so the black shows as a drop shadow; both use the font one
                    ' point larger.
                    Dim newRect As New RectangleF(3.0F, 1.0F, Me.Width - 2 + 1, Me.Height - 2 + 1)
                    Dim shift As New RectangleF(2.0F, 0.0F, Me.Width - 2, Me.Height - 2)
                    Dim brush As New Drawing2D.LinearGradientBrush(newRect, Color.FromArgb(CInt(alpha), Color.Black), Color.FromArgb(CInt(alpha), Color.Black), 90.0F)
                    Dim bshift As New Drawing2D.LinearGradientBrush(shift, Color.FromArgb(CInt(alpha), velnedexColors.ButtonTextColor), Color.FromArgb(CInt(alpha), velnedexColors.ButtonTextColor), 90.0F)
                    ' A disabled button keeps the black shadow layer but draws its top layer in
                    ' DimGray.
                    If Me.Enabled = False Then
                        bshift = New Drawing2D.LinearGradientBrush(shift, Color.FromArgb(CInt(alpha), Color.DimGray), Color.FromArgb(CInt(alpha), Color.DimGray), 90.0F)
                    End If

                    Dim font As New Font(Me.Font.Name, Me.Font.Size + 1, FontStyle.Bold)
                    Dim font2 As New Font(Me.Font.Name, Me.Font.Size + 1, FontStyle.Bold)
                    drawformat.Alignment = StringAlignment.Center
                    drawformat.LineAlignment = StringAlignment.Center
                    g.DrawString(Caption, font, brush, newRect, drawformat)
                    g.DrawString(Caption, font2, bshift, shift, drawformat)

                End If

                path.Dispose()
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub crystalButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Invalidate()
    End Sub

    Private Sub crystalButton_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        ' Moving the control also repaints it.
        Invalidate()
    End Sub

    Private Sub crystalButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        state = State_MouseDown
        Invalidate()
    End Sub

    Private Sub crystalButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        state = State_Normal
        Invalidate()
    End Sub

    Private Sub crystalButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        state = State_MouseOver
        Invalidate()
    End Sub

    Private Sub crystalButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        state = State_Normal
        Invalidate()
    End Sub

End Class
