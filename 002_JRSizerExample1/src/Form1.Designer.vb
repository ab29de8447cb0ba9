Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents snapy As System.Windows.Forms.TextBox
    Friend WithEvents snapx As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents markerwidth As System.Windows.Forms.TextBox
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents onlycheckbox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents custtoolb6 As System.Windows.Forms.PictureBox
    Friend WithEvents custtoolb5 As System.Windows.Forms.PictureBox
    Friend WithEvents custtoolb4 As System.Windows.Forms.PictureBox
    Friend WithEvents custtoolb3 As System.Windows.Forms.PictureBox
    Friend WithEvents custtoolb2 As System.Windows.Forms.PictureBox
    Friend WithEvents custtoolb1 As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.custtoolb6 = New System.Windows.Forms.PictureBox
        Me.custtoolb5 = New System.Windows.Forms.PictureBox
        Me.custtoolb4 = New System.Windows.Forms.PictureBox
        Me.custtoolb3 = New System.Windows.Forms.PictureBox
        Me.custtoolb2 = New System.Windows.Forms.PictureBox
        Me.custtoolb1 = New System.Windows.Forms.PictureBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.onlycheckbox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.markerwidth = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.snapy = New System.Windows.Forms.TextBox
        Me.snapx = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.custtoolb6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.custtoolb5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.custtoolb4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.custtoolb3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.custtoolb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.custtoolb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(44, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 32)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(184, 207)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(96, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Text = "TextBox1"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(117, 84)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 32)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(140, 203)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(25, 24)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(44, 29)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(96, 24)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "CheckBox1"
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Location = New System.Drawing.Point(44, 207)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(72, 20)
        Me.TextBox2.TabIndex = 8
        Me.TextBox2.Text = "TextBox2"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(164, 245)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(196, 164)
        Me.PictureBox2.TabIndex = 11
        Me.PictureBox2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(366, 203)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(131, 79)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(232, 29)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(210, 100)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(389, 144)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(24, 16)
        Me.PictureBox3.TabIndex = 16
        Me.PictureBox3.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.custtoolb6)
        Me.GroupBox3.Controls.Add(Me.custtoolb5)
        Me.GroupBox3.Controls.Add(Me.custtoolb4)
        Me.GroupBox3.Controls.Add(Me.custtoolb3)
        Me.GroupBox3.Controls.Add(Me.custtoolb2)
        Me.GroupBox3.Controls.Add(Me.custtoolb1)
        Me.GroupBox3.Controls.Add(Me.CheckBox3)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.onlycheckbox1)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Controls.Add(Me.HScrollBar1)
        Me.GroupBox3.Controls.Add(Me.markerwidth)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.snapy)
        Me.GroupBox3.Controls.Add(Me.snapx)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Location = New System.Drawing.Point(524, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(392, 487)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Test Settings"
        '
        'custtoolb6
        '
        Me.custtoolb6.Image = CType(resources.GetObject("custtoolb6.Image"), System.Drawing.Image)
        Me.custtoolb6.Location = New System.Drawing.Point(321, 123)
        Me.custtoolb6.Name = "custtoolb6"
        Me.custtoolb6.Size = New System.Drawing.Size(53, 51)
        Me.custtoolb6.TabIndex = 30
        Me.custtoolb6.TabStop = False
        Me.custtoolb6.Visible = False
        '
        'custtoolb5
        '
        Me.custtoolb5.Image = CType(resources.GetObject("custtoolb5.Image"), System.Drawing.Image)
        Me.custtoolb5.Location = New System.Drawing.Point(262, 123)
        Me.custtoolb5.Name = "custtoolb5"
        Me.custtoolb5.Size = New System.Drawing.Size(53, 51)
        Me.custtoolb5.TabIndex = 29
        Me.custtoolb5.TabStop = False
        Me.custtoolb5.Visible = False
        '
        'custtoolb4
        '
        Me.custtoolb4.Image = CType(resources.GetObject("custtoolb4.Image"), System.Drawing.Image)
        Me.custtoolb4.Location = New System.Drawing.Point(203, 123)
        Me.custtoolb4.Name = "custtoolb4"
        Me.custtoolb4.Size = New System.Drawing.Size(53, 51)
        Me.custtoolb4.TabIndex = 28
        Me.custtoolb4.TabStop = False
        Me.custtoolb4.Visible = False
        '
        'custtoolb3
        '
        Me.custtoolb3.Image = CType(resources.GetObject("custtoolb3.Image"), System.Drawing.Image)
        Me.custtoolb3.Location = New System.Drawing.Point(144, 123)
        Me.custtoolb3.Name = "custtoolb3"
        Me.custtoolb3.Size = New System.Drawing.Size(53, 51)
        Me.custtoolb3.TabIndex = 27
        Me.custtoolb3.TabStop = False
        Me.custtoolb3.Visible = False
        '
        'custtoolb2
        '
        Me.custtoolb2.Image = CType(resources.GetObject("custtoolb2.Image"), System.Drawing.Image)
        Me.custtoolb2.Location = New System.Drawing.Point(85, 123)
        Me.custtoolb2.Name = "custtoolb2"
        Me.custtoolb2.Size = New System.Drawing.Size(53, 51)
        Me.custtoolb2.TabIndex = 26
        Me.custtoolb2.TabStop = False
        Me.custtoolb2.Visible = False
        '
        'custtoolb1
        '
        Me.custtoolb1.Image = CType(resources.GetObject("custtoolb1.Image"), System.Drawing.Image)
        Me.custtoolb1.Location = New System.Drawing.Point(25, 123)
        Me.custtoolb1.Name = "custtoolb1"
        Me.custtoolb1.Size = New System.Drawing.Size(53, 51)
        Me.custtoolb1.TabIndex = 25
        Me.custtoolb1.TabStop = False
        Me.custtoolb1.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(37, 372)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(160, 16)
        Me.CheckBox3.TabIndex = 24
        Me.CheckBox3.Text = "Multi select controls"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(37, 436)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "FillStyles"
        '
        'onlycheckbox1
        '
        Me.onlycheckbox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.onlycheckbox1.Location = New System.Drawing.Point(193, 11)
        Me.onlycheckbox1.Name = "onlycheckbox1"
        Me.onlycheckbox1.Size = New System.Drawing.Size(180, 16)
        Me.onlycheckbox1.TabIndex = 22
        Me.onlycheckbox1.Text = "Apply only on CheckBox1"
        '
        'CheckBox2
        '
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(37, 338)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(101, 16)
        Me.CheckBox2.TabIndex = 21
        Me.CheckBox2.Text = "Toolbox on/off"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(40, 449)
        Me.HScrollBar1.Maximum = 40
        Me.HScrollBar1.Minimum = 1
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(300, 16)
        Me.HScrollBar1.TabIndex = 20
        Me.HScrollBar1.Value = 1
        '
        'markerwidth
        '
        Me.markerwidth.Location = New System.Drawing.Point(103, 285)
        Me.markerwidth.Name = "markerwidth"
        Me.markerwidth.Size = New System.Drawing.Size(48, 20)
        Me.markerwidth.TabIndex = 16
        Me.markerwidth.Text = "1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 288)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Marker width"
        '
        'snapy
        '
        Me.snapy.Location = New System.Drawing.Point(200, 249)
        Me.snapy.Name = "snapy"
        Me.snapy.Size = New System.Drawing.Size(48, 20)
        Me.snapy.TabIndex = 14
        Me.snapy.Text = "1"
        '
        'snapx
        '
        Me.snapx.Location = New System.Drawing.Point(103, 249)
        Me.snapx.Name = "snapx"
        Me.snapx.Size = New System.Drawing.Size(48, 20)
        Me.snapx.TabIndex = 13
        Me.snapx.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(157, 249)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Snapy"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 249)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Snapx"
        '
        'Button5
        '
        Me.Button5.BackgroundImage = Global.JRSizer_Example1.My.Resources.Resources.back
        Me.Button5.Location = New System.Drawing.Point(25, 180)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(348, 27)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "create custom toolbox"
        '
        'Button4
        '
        Me.Button4.BackgroundImage = Global.JRSizer_Example1.My.Resources.Resources.back
        Me.Button4.Location = New System.Drawing.Point(25, 93)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(348, 24)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "invert marker visible state"
        '
        'Button3
        '
        Me.Button3.BackgroundImage = Global.JRSizer_Example1.My.Resources.Resources.back
        Me.Button3.Location = New System.Drawing.Point(25, 63)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(348, 24)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "Remove from size / moveable list"
        '
        'Button1
        '
        Me.Button1.BackgroundImage = Global.JRSizer_Example1.My.Resources.Resources.back
        Me.Button1.Location = New System.Drawing.Point(25, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(348, 24)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Add to size / moveable list"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(928, 511)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.custtoolb6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.custtoolb5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.custtoolb4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.custtoolb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.custtoolb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.custtoolb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
