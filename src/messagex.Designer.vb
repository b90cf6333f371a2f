<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class messagex
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents image_box As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(messagex))
        Me.image_box = New System.Windows.Forms.PictureBox
        Me.pbtevet = New System.Windows.Forms.PictureBox
        Me.pbthayir = New System.Windows.Forms.PictureBox
        Me.pbttmm = New System.Windows.Forms.PictureBox
        Me.label1 = New System.Windows.Forms.Label
        Me.buttonPanel = New System.Windows.Forms.Panel
        Me.pictureBox2 = New System.Windows.Forms.PictureBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.buttonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'image_box
        '
        Me.image_box.Location = New System.Drawing.Point(12, 12)
        Me.image_box.Name = "image_box"
        Me.image_box.Size = New System.Drawing.Size(32, 32)
        Me.image_box.TabIndex = 23
        Me.image_box.TabStop = False
        '
        'pbtevet
        '
        Me.pbtevet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbtevet.Image = CType(resources.GetObject("pbtevet.Image"), System.Drawing.Image)
        Me.pbtevet.Location = New System.Drawing.Point(96, 40)
        Me.pbtevet.Name = "pbtevet"
        Me.pbtevet.Size = New System.Drawing.Size(54, 28)
        Me.pbtevet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbtevet.TabIndex = 22
        Me.pbtevet.TabStop = False
        Me.pbtevet.Visible = False
        '
        'pbthayir
        '
        Me.pbthayir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbthayir.Image = CType(resources.GetObject("pbthayir.Image"), System.Drawing.Image)
        Me.pbthayir.Location = New System.Drawing.Point(152, 40)
        Me.pbthayir.Name = "pbthayir"
        Me.pbthayir.Size = New System.Drawing.Size(54, 28)
        Me.pbthayir.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbthayir.TabIndex = 20
        Me.pbthayir.TabStop = False
        Me.pbthayir.Visible = False
        '
        'pbttmm
        '
        Me.pbttmm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbttmm.Image = CType(resources.GetObject("pbttmm.Image"), System.Drawing.Image)
        Me.pbttmm.Location = New System.Drawing.Point(152, 40)
        Me.pbttmm.Name = "pbttmm"
        Me.pbttmm.Size = New System.Drawing.Size(54, 28)
        Me.pbttmm.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbttmm.TabIndex = 21
        Me.pbttmm.TabStop = False
        Me.pbttmm.Visible = False
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.label1.Location = New System.Drawing.Point(52, 12)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(0, 18)
        Me.label1.TabIndex = 24
        Me.label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'buttonPanel
        '
        Me.buttonPanel.Controls.Add(Me.pbttmm)
        Me.buttonPanel.Controls.Add(Me.pbtevet)
        Me.buttonPanel.Controls.Add(Me.pbthayir)
        Me.buttonPanel.Location = New System.Drawing.Point(6, 6)
        Me.buttonPanel.Name = "buttonPanel"
        Me.buttonPanel.Size = New System.Drawing.Size(214, 74)
        Me.buttonPanel.TabIndex = 25
        '
        'pictureBox2
        '
        Me.pictureBox2.BackColor = System.Drawing.Color.SteelBlue
        Me.pictureBox2.Location = New System.Drawing.Point(4, 4)
        Me.pictureBox2.Name = "pictureBox2"
        Me.pictureBox2.Size = New System.Drawing.Size(120, 88)
        Me.pictureBox2.TabIndex = 26
        Me.pictureBox2.TabStop = False
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.Location = New System.Drawing.Point(304, 240)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 32)
        Me.Button1.TabIndex = 27
        Me.Button1.Text = "Do Not Remove!"
        '
        'messagex
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(366, 276)
        Me.ControlBox = False
        Me.Controls.Add(Me.image_box)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.buttonPanel)
        Me.Controls.Add(Me.pictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(256, 120)
        Me.Name = "messagex"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "messagex"
        Me.buttonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbtevet As System.Windows.Forms.PictureBox
    Friend WithEvents pbttmm As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents buttonPanel As System.Windows.Forms.Panel
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents pbthayir As System.Windows.Forms.PictureBox
    Friend WithEvents pictureBox2 As System.Windows.Forms.PictureBox
End Class
