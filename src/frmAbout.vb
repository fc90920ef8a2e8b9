' An about box that fills its product name and version labels from the running application's
' metadata when constructed. Its link labels open web pages through the shell, and a button closes
' it with an OK result. Failures to launch a page are swallowed, so a click simply does nothing.
Option Strict On
Option Explicit On 

Partial Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        lblProduct.Text = Application.ProductName
        ' Both values are read from the entry assembly's attributes, so they change only when the
        ' build's assembly information changes.
        lblVersion.Text = Application.ProductVersion

    End Sub

    Private Sub button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Dispose()
    End Sub

    Private Sub linkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkLabel1.LinkClicked
        ' Process.Start with a URL hands it to the default handler. The empty Catch stops any
        ' failure to launch, such as no registered browser, from raising an error in the dialog.
        Try
            Process.Start("http://www.famfamfam.com/lab/icons/silk/")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub linkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkLabel2.LinkClicked
        Try
            Process.Start("http://www.zahnchallenge.example")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub linkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            Process.Start("http://www.ccel.org/")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Try
            Process.Start("http://www.zahnchallenge.example/donate")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub CrystalButton1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles CrystalButton1.Load

    End Sub

    Private Sub CrystalButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalButton1.Click
        ' On a form shown with ShowDialog, setting DialogResult hides the form and returns OK to
        ' the caller, so no explicit Close call is needed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
