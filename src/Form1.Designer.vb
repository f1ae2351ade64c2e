<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.DoubleBufferPanel8 = New DoubleBufferPanel()
        Me.DoubleBufferPanel7 = New DoubleBufferPanel()
        Me.DoubleBufferPanel6 = New DoubleBufferPanel()
        Me.DoubleBufferPanel5 = New DoubleBufferPanel()
        Me.DoubleBufferPanel4 = New DoubleBufferPanel()
        Me.DoubleBufferPanel3 = New DoubleBufferPanel()
        Me.DoubleBufferPanel2 = New DoubleBufferPanel()
        Me.DoubleBufferPanel1 = New DoubleBufferPanel()
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(516, 380)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(58, 111)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Gracz 1 gotowy!"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(591, 354)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 23)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "X 1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(516, 354)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 23)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "X 2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(516, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 23)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "X 3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(591, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 23)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "X 4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(591, 380)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 111)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "Gracz 2 gotowy!"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(516, 511)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(130, 74)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Zacznij grę!!"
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
        'Timer6
        '
        Me.Timer6.Interval = 10
        '
        'Timer7
        '
        Me.Timer7.Interval = 10
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImage = My.Resources.Resources.gracz1_wstega2
        Me.PictureBox2.Location = New System.Drawing.Point(139, 269)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox2.TabIndex = 16
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = My.Resources.Resources.gracz1_wstega3
        Me.PictureBox3.Location = New System.Drawing.Point(139, 380)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox3.TabIndex = 17
        Me.PictureBox3.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.gracz1_wstega1
        Me.PictureBox1.Location = New System.Drawing.Point(139, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackgroundImage = My.Resources.Resources.gracz2_wstega2
        Me.PictureBox4.Location = New System.Drawing.Point(671, 269)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox4.TabIndex = 19
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = My.Resources.Resources.gracz2_wstega3
        Me.PictureBox5.Location = New System.Drawing.Point(671, 380)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox5.TabIndex = 20
        Me.PictureBox5.TabStop = False
        '
        'PictureBox6
        '
        Me.PictureBox6.BackgroundImage = My.Resources.Resources.gracz2_wstega1
        Me.PictureBox6.Location = New System.Drawing.Point(671, 18)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox6.TabIndex = 18
        Me.PictureBox6.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.BackgroundImage = My.Resources.Resources.gracz1_wstega4
        Me.PictureBox7.Location = New System.Drawing.Point(139, 158)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox7.TabIndex = 21
        Me.PictureBox7.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.BackgroundImage = My.Resources.Resources.gracz2_wstega4
        Me.PictureBox8.Location = New System.Drawing.Point(671, 158)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(346, 105)
        Me.PictureBox8.TabIndex = 22
        Me.PictureBox8.TabStop = False
        '
        'DoubleBufferPanel8
        '
        Me.DoubleBufferPanel8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel8.Location = New System.Drawing.Point(666, 497)
        Me.DoubleBufferPanel8.Name = "DoubleBufferPanel8"
        Me.DoubleBufferPanel8.Size = New System.Drawing.Size(478, 93)
        Me.DoubleBufferPanel8.TabIndex = 14
        '
        'DoubleBufferPanel7
        '
        Me.DoubleBufferPanel7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel7.Location = New System.Drawing.Point(13, 497)
        Me.DoubleBufferPanel7.Name = "DoubleBufferPanel7"
        Me.DoubleBufferPanel7.Size = New System.Drawing.Size(478, 93)
        Me.DoubleBufferPanel7.TabIndex = 13
        '
        'DoubleBufferPanel6
        '
        Me.DoubleBufferPanel6.BackColor = System.Drawing.Color.White
        Me.DoubleBufferPanel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel6.Enabled = False
        Me.DoubleBufferPanel6.Location = New System.Drawing.Point(666, 13)
        Me.DoubleBufferPanel6.Name = "DoubleBufferPanel6"
        Me.DoubleBufferPanel6.Size = New System.Drawing.Size(478, 478)
        Me.DoubleBufferPanel6.TabIndex = 6
        '
        'DoubleBufferPanel5
        '
        Me.DoubleBufferPanel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DoubleBufferPanel5.BackgroundImage = My.Resources.Resources.statek4
        Me.DoubleBufferPanel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel5.Location = New System.Drawing.Point(591, 114)
        Me.DoubleBufferPanel5.Name = "DoubleBufferPanel5"
        Me.DoubleBufferPanel5.Size = New System.Drawing.Size(58, 237)
        Me.DoubleBufferPanel5.TabIndex = 4
        '
        'DoubleBufferPanel4
        '
        Me.DoubleBufferPanel4.BackgroundImage = My.Resources.Resources.statek3
        Me.DoubleBufferPanel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel4.Location = New System.Drawing.Point(516, 154)
        Me.DoubleBufferPanel4.Name = "DoubleBufferPanel4"
        Me.DoubleBufferPanel4.Size = New System.Drawing.Size(58, 197)
        Me.DoubleBufferPanel4.TabIndex = 3
        '
        'DoubleBufferPanel3
        '
        Me.DoubleBufferPanel3.BackgroundImage = My.Resources.Resources.statek1
        Me.DoubleBufferPanel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel3.Location = New System.Drawing.Point(591, 13)
        Me.DoubleBufferPanel3.Name = "DoubleBufferPanel3"
        Me.DoubleBufferPanel3.Size = New System.Drawing.Size(58, 61)
        Me.DoubleBufferPanel3.TabIndex = 2
        '
        'DoubleBufferPanel2
        '
        Me.DoubleBufferPanel2.BackgroundImage = My.Resources.Resources.STATEK2
        Me.DoubleBufferPanel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.DoubleBufferPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBufferPanel2.Location = New System.Drawing.Point(516, 13)
        Me.DoubleBufferPanel2.Name = "DoubleBufferPanel2"
        Me.DoubleBufferPanel2.Size = New System.Drawing.Size(58, 109)
        Me.DoubleBufferPanel2.TabIndex = 1
        '
        'DoubleBufferPanel1
        '
        Me.DoubleBufferPanel1.BackColor = System.Drawing.Color.White
        Me.DoubleBufferPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DoubleBufferPanel1.Location = New System.Drawing.Point(13, 13)
        Me.DoubleBufferPanel1.Name = "DoubleBufferPanel1"
        Me.DoubleBufferPanel1.Size = New System.Drawing.Size(478, 478)
        Me.DoubleBufferPanel1.TabIndex = 0
        '
        'Timer8
        '
        Me.Timer8.Interval = 150
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(93, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1159, 598)
        Me.Controls.Add(Me.DoubleBufferPanel8)
        Me.Controls.Add(Me.DoubleBufferPanel7)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DoubleBufferPanel6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DoubleBufferPanel5)
        Me.Controls.Add(Me.DoubleBufferPanel4)
        Me.Controls.Add(Me.DoubleBufferPanel3)
        Me.Controls.Add(Me.DoubleBufferPanel2)
        Me.Controls.Add(Me.DoubleBufferPanel1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.PictureBox7)
        Me.Controls.Add(Me.PictureBox8)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gra lokalna"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DoubleBufferPanel1 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel2 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel3 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel4 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel5 As DoubleBufferPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DoubleBufferPanel6 As DoubleBufferPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DoubleBufferPanel7 As DoubleBufferPanel
    Friend WithEvents DoubleBufferPanel8 As DoubleBufferPanel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    Friend WithEvents Timer8 As System.Windows.Forms.Timer

End Class
