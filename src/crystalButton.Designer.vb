Partial Public Class crystalButton
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents vstrip As System.Windows.Forms.PictureBox
    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(crystalButton))
        Me.vstrip = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'vstrip
        '
        Me.vstrip.Image = CType(resources.GetObject("vstrip.Image"), System.Drawing.Image)
        Me.vstrip.Location = New System.Drawing.Point(38, -23)
        Me.vstrip.Name = "vstrip"
        Me.vstrip.Size = New System.Drawing.Size(5, 70)
        Me.vstrip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.vstrip.TabIndex = 1
        Me.vstrip.TabStop = False
        Me.vstrip.Visible = False
        '
        'crystalButton
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.vstrip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "crystalButton"
        Me.Size = New System.Drawing.Size(80, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
