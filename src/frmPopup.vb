Imports System.Drawing.Imaging
Public Class frmPopup
    ''' <summary>
    ''' Owner form that the click handlers restore; it must be set before the popup is clicked,
    ''' since both handlers dereference it.
    ''' </summary>
    Public fOwner As frmDevotionHour
    Private bg As Bitmap

	Public Sub New()
		MyBase.New()
         Me.InitializeComponent()
         ' Loaded once per popup from the application folder, so construction fails if the file is
         ' absent.
         bg = New Bitmap(IO.Path.Combine(Application.StartupPath, "background.jpg"))

	End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ''this will close the popup
        Me.Dispose()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub frmPopup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmPopup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ' Hides the owner's notification, then shows and un-minimizes the owner before the popup
        ' disposes itself.
        fOwner.HideNotif()
        fOwner.Visible = True
        fOwner.WindowState = FormWindowState.Normal
        Me.Dispose()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmPopup_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Skips drawing while the form has no area.
        If Me.Width > 0 And Me.Height > 0 Then
            Using ia As New ImageAttributes

                ia.SetGamma(0.4)
                ' Stretches the whole bitmap across the form's full size, with the gamma setting
                ' applied.
                e.Graphics.DrawImage(bg, New Rectangle(0, 0, Me.Width, Me.Height), 0, 0, bg.Width, bg.Height, GraphicsUnit.Pixel, ia)
            End Using
        End If
    End Sub

    Private Sub RichTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CrystalButton1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton1.Load


    End Sub

    ''' <summary>
    ''' Same restore sequence as clicking the form itself.
    ''' </summary>
    Private Sub CrystalButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton1.Click
        fOwner.HideNotif()
        fOwner.Visible = True
        fOwner.WindowState = FormWindowState.Normal
        Me.Dispose()
    End Sub

    Private Sub Timer2_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Slides the popup up 10 pixels per tick until its top is at or above the working-area
        ' height minus its own height; with a working area 1040 high and a form 200 high, it stops
        ' once Top is 840 or less.
        If Me.Top > SystemInformation.WorkingArea.Height - Me.Height Then
            Me.Top = Me.Top - 10
            ' Repaints the form and the button so the stretched background follows the move.
            Me.Invalidate()
            CrystalButton1.Invalidate()
        End If
    End Sub
End Class
