<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class star
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(star))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.hk1 = New System.Windows.Forms.ListBox()
        Me.hk2 = New System.Windows.Forms.ListBox()
        Me.aksi = New System.Windows.Forms.ListBox()
        Me.nama = New System.Windows.Forms.ListBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.aspam1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.k1 = New System.Windows.Forms.ListBox()
        Me.k2 = New System.Windows.Forms.ListBox()
        Me.k3 = New System.Windows.Forms.ListBox()
        Me.k4 = New System.Windows.Forms.ListBox()
        Me.k5 = New System.Windows.Forms.ListBox()
        Me.namas = New System.Windows.Forms.ListBox()
        Me.b1 = New System.Windows.Forms.Timer(Me.components)
        Me.b2 = New System.Windows.Forms.Timer(Me.components)
        Me.b3 = New System.Windows.Forms.Timer(Me.components)
        Me.b4 = New System.Windows.Forms.Timer(Me.components)
        Me.b5 = New System.Windows.Forms.Timer(Me.components)
        Me.separ = New System.Windows.Forms.Timer(Me.components)
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        Me.aks = New System.Windows.Forms.ListBox()
        Me.detector = New System.Windows.Forms.Timer(Me.components)
        Me.Timer9 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer10 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer11 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(97, 155)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Alleza-Keystrike"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(97, 178)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Version 1.1.1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(36, 201)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(253, 44)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "info @ mail.example " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " www.appsite.example"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'hk1
        '
        Me.hk1.FormattingEnabled = True
        Me.hk1.Location = New System.Drawing.Point(300, 29)
        Me.hk1.Name = "hk1"
        Me.hk1.Size = New System.Drawing.Size(39, 30)
        Me.hk1.TabIndex = 4
        Me.hk1.Visible = False
        '
        'hk2
        '
        Me.hk2.FormattingEnabled = True
        Me.hk2.Location = New System.Drawing.Point(345, 29)
        Me.hk2.Name = "hk2"
        Me.hk2.Size = New System.Drawing.Size(36, 30)
        Me.hk2.TabIndex = 5
        Me.hk2.Visible = False
        '
        'aksi
        '
        Me.aksi.FormattingEnabled = True
        Me.aksi.Location = New System.Drawing.Point(387, 29)
        Me.aksi.Name = "aksi"
        Me.aksi.Size = New System.Drawing.Size(39, 30)
        Me.aksi.TabIndex = 6
        Me.aksi.Visible = False
        '
        'nama
        '
        Me.nama.FormattingEnabled = True
        Me.nama.Location = New System.Drawing.Point(432, 29)
        Me.nama.Name = "nama"
        Me.nama.Size = New System.Drawing.Size(39, 30)
        Me.nama.TabIndex = 7
        Me.nama.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 1
        '
        'Timer3
        '
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 200
        '
        'Timer4
        '
        '
        'Timer5
        '
        Me.Timer5.Enabled = True
        Me.Timer5.Interval = 1
        '
        'Timer6
        '
        Me.Timer6.Interval = 1
        '
        'aspam1
        '
        '
        'Timer7
        '
        Me.Timer7.Interval = 4000
        '
        'k1
        '
        Me.k1.FormattingEnabled = True
        Me.k1.Location = New System.Drawing.Point(300, 74)
        Me.k1.Name = "k1"
        Me.k1.Size = New System.Drawing.Size(39, 147)
        Me.k1.TabIndex = 8
        Me.k1.Visible = False
        '
        'k2
        '
        Me.k2.FormattingEnabled = True
        Me.k2.Location = New System.Drawing.Point(345, 74)
        Me.k2.Name = "k2"
        Me.k2.Size = New System.Drawing.Size(39, 147)
        Me.k2.TabIndex = 9
        '
        'k3
        '
        Me.k3.FormattingEnabled = True
        Me.k3.Location = New System.Drawing.Point(390, 74)
        Me.k3.Name = "k3"
        Me.k3.Size = New System.Drawing.Size(39, 147)
        Me.k3.TabIndex = 10
        '
        'k4
        '
        Me.k4.FormattingEnabled = True
        Me.k4.Location = New System.Drawing.Point(435, 74)
        Me.k4.Name = "k4"
        Me.k4.Size = New System.Drawing.Size(39, 147)
        Me.k4.TabIndex = 11
        '
        'k5
        '
        Me.k5.FormattingEnabled = True
        Me.k5.Location = New System.Drawing.Point(480, 74)
        Me.k5.Name = "k5"
        Me.k5.Size = New System.Drawing.Size(39, 147)
        Me.k5.TabIndex = 12
        '
        'namas
        '
        Me.namas.FormattingEnabled = True
        Me.namas.Location = New System.Drawing.Point(579, 74)
        Me.namas.Name = "namas"
        Me.namas.Size = New System.Drawing.Size(72, 147)
        Me.namas.TabIndex = 13
        Me.namas.Visible = False
        '
        'b1
        '
        Me.b1.Enabled = True
        Me.b1.Interval = 80
        '
        'b2
        '
        Me.b2.Interval = 80
        '
        'b3
        '
        Me.b3.Interval = 80
        '
        'b4
        '
        Me.b4.Interval = 80
        '
        'b5
        '
        Me.b5.Interval = 80
        '
        'separ
        '
        Me.separ.Interval = 500
        '
        'Timer8
        '
        Me.Timer8.Interval = 1
        '
        'aks
        '
        Me.aks.FormattingEnabled = True
        Me.aks.Location = New System.Drawing.Point(534, 74)
        Me.aks.Name = "aks"
        Me.aks.Size = New System.Drawing.Size(39, 147)
        Me.aks.TabIndex = 14
        Me.aks.Visible = False
        '
        'detector
        '
        '
        'Timer9
        '
        '
        'Timer10
        '
        Me.Timer10.Enabled = True
        '
        'Timer11
        '
        Me.Timer11.Interval = 6000
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources._short
        Me.PictureBox1.Location = New System.Drawing.Point(84, 29)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(155, 149)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'star
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ClientSize = New System.Drawing.Size(323, 271)
        Me.Controls.Add(Me.aks)
        Me.Controls.Add(Me.namas)
        Me.Controls.Add(Me.k5)
        Me.Controls.Add(Me.k4)
        Me.Controls.Add(Me.k3)
        Me.Controls.Add(Me.k2)
        Me.Controls.Add(Me.k1)
        Me.Controls.Add(Me.nama)
        Me.Controls.Add(Me.aksi)
        Me.Controls.Add(Me.hk2)
        Me.Controls.Add(Me.hk1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "star"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "C"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents hk1 As System.Windows.Forms.ListBox
    Friend WithEvents hk2 As System.Windows.Forms.ListBox
    Friend WithEvents aksi As System.Windows.Forms.ListBox
    Friend WithEvents nama As System.Windows.Forms.ListBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents aspam1 As System.Windows.Forms.Timer
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    Friend WithEvents k1 As System.Windows.Forms.ListBox
    Friend WithEvents k2 As System.Windows.Forms.ListBox
    Friend WithEvents k3 As System.Windows.Forms.ListBox
    Friend WithEvents k4 As System.Windows.Forms.ListBox
    Friend WithEvents k5 As System.Windows.Forms.ListBox
    Friend WithEvents namas As System.Windows.Forms.ListBox
    Friend WithEvents b1 As System.Windows.Forms.Timer
    Friend WithEvents b2 As System.Windows.Forms.Timer
    Friend WithEvents b3 As System.Windows.Forms.Timer
    Friend WithEvents b5 As System.Windows.Forms.Timer
    Friend WithEvents separ As System.Windows.Forms.Timer
    Friend WithEvents Timer8 As System.Windows.Forms.Timer
    Friend WithEvents aks As System.Windows.Forms.ListBox
    Friend WithEvents detector As System.Windows.Forms.Timer
    Friend WithEvents b4 As System.Windows.Forms.Timer
    Friend WithEvents Timer9 As System.Windows.Forms.Timer
    Friend WithEvents Timer10 As System.Windows.Forms.Timer
    Friend WithEvents Timer11 As System.Windows.Forms.Timer
End Class
