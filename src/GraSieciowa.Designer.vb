<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraSieciowa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GraSieciowa))
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.DoubleBufferPanel8 = New Statki.DoubleBufferPanel()
        Me.DoubleBufferPanel7 = New Statki.DoubleBufferPanel()
        Me.DoubleBufferPanel6 = New Statki.DoubleBufferPanel()
        Me.DoubleBufferPanel5 = New Statki.DoubleBufferPanel()
        Me.DoubleBufferPanel4 = New Statki.DoubleBufferPanel()
        Me.DoubleBufferPanel3 = New Statki.DoubleBufferPanel()
        Me.DoubleBufferPanel1 = New Statki.DoubleBufferPanel()
        Me.DoubleBufferPanel2 = New Statki.DoubleBufferPanel()
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.gracz1_wstega2
        Me.PictureBox2.Location = New System.Drawing.Point(140, 267)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox2.TabIndex = 60
        Me.PictureBox2.TabStop = False
        '
        'Timer7
        '
        Me.Timer7.Interval = 10
        '
        'Timer1
        '
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(517, 388)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(130, 74)
        Me.Button3.TabIndex = 56
        Me.Button3.Text = "Gracz gotowy"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 10
        '
        'Timer3
        '
        Me.Timer3.Interval = 10
        '
        'Timer4
        '
        Me.Timer4.Interval = 10
        '
        'Timer5
        '
        Me.Timer5.Interval = 10
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.gracz1_wstega3
        Me.PictureBox3.Location = New System.Drawing.Point(140, 378)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox3.TabIndex = 61
        Me.PictureBox3.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.gracz1_wstega1
        Me.PictureBox1.Location = New System.Drawing.Point(140, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox1.TabIndex = 59
        Me.PictureBox1.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.gracz2_wstega2
        Me.PictureBox4.Location = New System.Drawing.Point(672, 267)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox4.TabIndex = 63
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.gracz2_wstega3
        Me.PictureBox5.Location = New System.Drawing.Point(672, 378)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox5.TabIndex = 64
        Me.PictureBox5.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = My.Resources.Resources.gracz2_wstega1
        Me.PictureBox6.Location = New System.Drawing.Point(672, 16)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox6.TabIndex = 62
        Me.PictureBox6.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = My.Resources.Resources.gracz1_wstega4
        Me.PictureBox7.Location = New System.Drawing.Point(140, 156)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox7.TabIndex = 65
        Me.PictureBox7.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = My.Resources.Resources.gracz2_wstega4
        Me.PictureBox8.Location = New System.Drawing.Point(672, 156)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox8.TabIndex = 66
        Me.PictureBox8.TabStop = False
        '
        'Timer6
        '
        Me.Timer6.Interval = 10
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(592, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 23)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "X 4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(517, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 23)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "X 3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(517, 352)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 23)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "X 2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(592, 352)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 23)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "X 1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(143, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.TextBox3)
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Location = New System.Drawing.Point(435, 495)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(288, 223)
        Me.Panel4.TabIndex = 67
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(274, 40)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Poddaj się"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(6, 186)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(178, 26)
        Me.TextBox3.TabIndex = 9
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(190, 186)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 26)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Wyślij"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(167, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(6, 50)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.Size = New System.Drawing.Size(274, 130)
        Me.TextBox2.TabIndex = 11
        '
        'DoubleBufferPanel8
        '
        Me.DoubleBufferPanel8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel8.Location = New System.Drawing.Point(729, 495)
        Me.DoubleBufferPanel8.Name = "DoubleBufferPanel8"
        Me.DoubleBufferPanel8.Size = New System.Drawing.Size(416, 214)
        Me.DoubleBufferPanel8.TabIndex = 58
        '
        'DoubleBufferPanel7
        '
        Me.DoubleBufferPanel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel7.Location = New System.Drawing.Point(14, 495)
        Me.DoubleBufferPanel7.Name = "DoubleBufferPanel7"
        Me.DoubleBufferPanel7.Size = New System.Drawing.Size(415, 214)
        Me.DoubleBufferPanel7.TabIndex = 57
        '
        'DoubleBufferPanel6
        '
        Me.DoubleBufferPanel6.BackColor = System.Drawing.Color.White
        Me.DoubleBufferPanel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel6.Enabled = False
        Me.DoubleBufferPanel6.Location = New System.Drawing.Point(672, 11)
        Me.DoubleBufferPanel6.Name = "DoubleBufferPanel6"
        Me.DoubleBufferPanel6.Size = New System.Drawing.Size(473, 478)
        Me.DoubleBufferPanel6.TabIndex = 51
        '
        'DoubleBufferPanel5
        '
        Me.DoubleBufferPanel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DoubleBufferPanel5.BackgroundImage = My.Resources.Resources.statek4
        Me.DoubleBufferPanel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel5.Location = New System.Drawing.Point(592, 112)
        Me.DoubleBufferPanel5.Name = "DoubleBufferPanel5"
        Me.DoubleBufferPanel5.Size = New System.Drawing.Size(58, 237)
        Me.DoubleBufferPanel5.TabIndex = 50
        '
        'DoubleBufferPanel4
        '
        Me.DoubleBufferPanel4.BackgroundImage = My.Resources.Resources.statek3
        Me.DoubleBufferPanel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel4.Location = New System.Drawing.Point(517, 152)
        Me.DoubleBufferPanel4.Name = "DoubleBufferPanel4"
        Me.DoubleBufferPanel4.Size = New System.Drawing.Size(58, 197)
        Me.DoubleBufferPanel4.TabIndex = 49
        '
        'DoubleBufferPanel3
        '
        Me.DoubleBufferPanel3.BackgroundImage = My.Resources.Resources.statek1
        Me.DoubleBufferPanel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel3.Location = New System.Drawing.Point(592, 11)
        Me.DoubleBufferPanel3.Name = "DoubleBufferPanel3"
        Me.DoubleBufferPanel3.Size = New System.Drawing.Size(58, 61)
        Me.DoubleBufferPanel3.TabIndex = 48
        '
        'DoubleBufferPanel1
        '
        Me.DoubleBufferPanel1.BackColor = System.Drawing.Color.White
        Me.DoubleBufferPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel1.Location = New System.Drawing.Point(14, 11)
        Me.DoubleBufferPanel1.Name = "DoubleBufferPanel1"
        Me.DoubleBufferPanel1.Size = New System.Drawing.Size(478, 478)
        Me.DoubleBufferPanel1.TabIndex = 46
        '
        'DoubleBufferPanel2
        '
        Me.DoubleBufferPanel2.BackgroundImage = My.Resources.Resources.STATEK2
        Me.DoubleBufferPanel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel2.Location = New System.Drawing.Point(517, 11)
        Me.DoubleBufferPanel2.Name = "DoubleBufferPanel2"
        Me.DoubleBufferPanel2.Size = New System.Drawing.Size(58, 109)
        Me.DoubleBufferPanel2.TabIndex = 47
        '
        'Timer8
        '
        Me.Timer8.Interval = 150
        '
        'GraSieciowa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(93, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1159, 721)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.DoubleBufferPanel8)
        Me.Controls.Add(Me.DoubleBufferPanel7)
        Me.Controls.Add(Me.DoubleBufferPanel6)
        Me.Controls.Add(Me.DoubleBufferPanel5)
        Me.Controls.Add(Me.DoubleBufferPanel4)
        Me.Controls.Add(Me.DoubleBufferPanel3)
        Me.Controls.Add(Me.DoubleBufferPanel1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DoubleBufferPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GraSieciowa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GraSieciowa"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DoubleBufferPanel8 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel7 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel6 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel5 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel4 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel3 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel1 As DoubleBufferPanel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DoubleBufferPanel2 As DoubleBufferPanel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Timer8 As System.Windows.Forms.Timer
End Class
