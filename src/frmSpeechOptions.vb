''' <summary>
''' Dialog for editing the speech settings held by the shared zSpeakHelper.speechobj. On
''' construction, UpdateControls fills the device, quality and voice lists from that object and
''' selects its current values. OK and Test both call UpdateOptions to write the control values
''' back. Test then speaks the status label text with those settings, so a later Cancel does not
''' undo them.
''' </summary>
Public Class frmSpeechOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are filled once, when the dialog is built, so they show the settings in effect
    ''' when it opens.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        UpdateControls()

    End Sub

#Region "Click Events"

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Update Options
        UpdateOptions()

        ' Setting DialogResult closes the modal dialog and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Test Settings

        UpdateOptions()

        ' The settings were just written back, so this speaks the status text with the values
        ' currently shown.
        Call zSpeakHelper.speechobj.StartSpeech(Label6.Text)

    End Sub

#End Region

    Private Sub frmSpeechOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub frmSpeechOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Update our background
        Dim r As New Rectangle(0, 0, Me.Width, Me.Height)
        ' The brush spans the whole form at 45 degrees. Using disposes it after each paint.
        Using lg As New Drawing2D.LinearGradientBrush(r, Color.LightSteelBlue, Color.Azure, 45)
            e.Graphics.FillRectangle(lg, r)
        End Using
    End Sub

    ''' <summary>
    ''' Each list is filled before its index is set, so a stored setting must be a valid index into
    ''' the list that speechobj builds. The pace box shows the rate plus 10, so a rate of 0 shows as
    ''' 10.
    ''' </summary>
    Sub UpdateControls()

        ' Update devices
        zSpeakHelper.speechobj.ListDevices(lstDevices)
        lstDevices.SelectedIndex = zSpeakHelper.speechobj.SpeechOutputDevice

        ' Update quality
        zSpeakHelper.speechobj.ListQuality(lstQuality)
        lstQuality.SelectedIndex = zSpeakHelper.speechobj.SpeechQuality

        ' Update personalities
        zSpeakHelper.speechobj.ListVoices(lstVoice)
        lstVoice.SelectedIndex = zSpeakHelper.speechobj.SpeechVoice

        ' Update speed and volume
        Me.numPace.Value = zSpeakHelper.speechobj.SpeechRate + 10
        Me.numVolume.Value = zSpeakHelper.speechobj.SpeechVolume

        ' This label also supplies the text that the Test button speaks.
        If zSpeakHelper.speechobj.IsSpeechEnabled Then

            ' Update status
            Label6.BackColor = Color.PaleGreen
            Label6.Text = "This computer supports Microsoft Text To Speech."

        Else
            ' Update status
            Label6.BackColor = Color.LightPink
            Label6.Text = "This computer does not support Microsoft Text To Speech."

        End If

    End Sub

    ''' <summary>
    ''' This reverses UpdateControls: list indexes go straight into the settings, and 10 is
    ''' subtracted from pace, so a pace of 15 stores a rate of 5.
    ''' </summary>
    Sub UpdateOptions()

        ' Output devices
        zSpeakHelper.speechobj.SpeechOutputDevice = lstDevices.SelectedIndex

        ' Speech quality
        zSpeakHelper.speechobj.SpeechQuality = lstQuality.SelectedIndex

        ' Personalities
        zSpeakHelper.speechobj.SpeechVoice = lstVoice.SelectedIndex

        ' Rate and volume
        zSpeakHelper.speechobj.SpeechRate = Me.numPace.Value - 10
        zSpeakHelper.speechobj.SpeechVolume = Me.numVolume.Value

    End Sub

End Class
