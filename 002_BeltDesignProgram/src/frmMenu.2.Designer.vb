<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenu))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optEnglish = New System.Windows.Forms.RadioButton()
        Me.optJapanse = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.optINCH = New System.Windows.Forms.RadioButton()
        Me.optMM = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.optLB = New System.Windows.Forms.RadioButton()
        Me.optN = New System.Windows.Forms.RadioButton()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.cboOther = New System.Windows.Forms.ComboBox()
        Me.optOther = New System.Windows.Forms.RadioButton()
        Me.optUSA = New System.Windows.Forms.RadioButton()
        Me.optEurope = New System.Windows.Forms.RadioButton()
        Me.optJapan = New System.Windows.Forms.RadioButton()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.optVBelt = New System.Windows.Forms.RadioButton()
        Me.optFSBelt = New System.Windows.Forms.RadioButton()
        Me.optGarneLor = New System.Windows.Forms.RadioButton()
        Me.optRBelt = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.optEnglish)
        Me.Panel1.Controls.Add(Me.optJapanse)
        Me.Panel1.Location = New System.Drawing.Point(651, 39)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(477, 37)
        Me.Panel1.TabIndex = 0
        '
        'optEnglish
        '
        Me.optEnglish.Location = New System.Drawing.Point(297, 7)
        Me.optEnglish.Name = "optEnglish"
        Me.optEnglish.Size = New System.Drawing.Size(159, 25)
        Me.optEnglish.TabIndex = 1
        Me.optEnglish.TabStop = True
        Me.optEnglish.UseVisualStyleBackColor = True
        '
        'optJapanse
        '
        Me.optJapanse.Checked = True
        Me.optJapanse.Location = New System.Drawing.Point(76, 7)
        Me.optJapanse.Name = "optJapanse"
        Me.optJapanse.Size = New System.Drawing.Size(206, 25)
        Me.optJapanse.TabIndex = 0
        Me.optJapanse.TabStop = True
        Me.optJapanse.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.optINCH)
        Me.Panel2.Controls.Add(Me.optMM)
        Me.Panel2.Location = New System.Drawing.Point(848, 516)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(304, 27)
        Me.Panel2.TabIndex = 4
        '
        'optINCH
        '
        Me.optINCH.Location = New System.Drawing.Point(128, 3)
        Me.optINCH.Name = "optINCH"
        Me.optINCH.Size = New System.Drawing.Size(54, 21)
        Me.optINCH.TabIndex = 1
        Me.optINCH.TabStop = True
        Me.optINCH.UseVisualStyleBackColor = True
        '
        'optMM
        '
        Me.optMM.Checked = True
        Me.optMM.Location = New System.Drawing.Point(15, 3)
        Me.optMM.Name = "optMM"
        Me.optMM.Size = New System.Drawing.Size(70, 21)
        Me.optMM.TabIndex = 0
        Me.optMM.TabStop = True
        Me.optMM.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.optLB)
        Me.Panel3.Controls.Add(Me.optN)
        Me.Panel3.Location = New System.Drawing.Point(848, 543)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(223, 29)
        Me.Panel3.TabIndex = 5
        '
        'optLB
        '
        Me.optLB.Location = New System.Drawing.Point(128, 0)
        Me.optLB.Name = "optLB"
        Me.optLB.Size = New System.Drawing.Size(53, 21)
        Me.optLB.TabIndex = 1
        Me.optLB.TabStop = True
        Me.optLB.UseVisualStyleBackColor = True
        '
        'optN
        '
        Me.optN.Location = New System.Drawing.Point(15, 0)
        Me.optN.Name = "optN"
        Me.optN.Size = New System.Drawing.Size(53, 21)
        Me.optN.TabIndex = 0
        Me.optN.TabStop = True
        Me.optN.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.Transparent
        Me.btnStart.BackgroundImage = CType(resources.GetObject("btnStart.BackgroundImage"), System.Drawing.Image)
        Me.btnStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnStart.FlatAppearance.BorderSize = 0
        Me.btnStart.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnStart.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStart.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStart.ForeColor = System.Drawing.Color.White
        Me.btnStart.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnStart.Location = New System.Drawing.Point(933, 580)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(158, 70)
        Me.btnStart.TabIndex = 6
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'cboOther
        '
        Me.cboOther.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOther.Enabled = False
        Me.cboOther.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboOther.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboOther.FormattingEnabled = True
        Me.cboOther.IntegralHeight = False
        Me.cboOther.Items.AddRange(New Object() {"", "JIS", "DIN", "ARPM"})
        Me.cboOther.Location = New System.Drawing.Point(439, 545)
        Me.cboOther.Name = "cboOther"
        Me.cboOther.Size = New System.Drawing.Size(101, 20)
        Me.cboOther.TabIndex = 3
        '
        'optOther
        '
        Me.optOther.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optOther.ForeColor = System.Drawing.Color.White
        Me.optOther.Location = New System.Drawing.Point(216, 40)
        Me.optOther.Name = "optOther"
        Me.optOther.Size = New System.Drawing.Size(95, 25)
        Me.optOther.TabIndex = 3
        Me.optOther.TabStop = True
        Me.optOther.UseVisualStyleBackColor = True
        '
        'optUSA
        '
        Me.optUSA.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optUSA.ForeColor = System.Drawing.Color.White
        Me.optUSA.Location = New System.Drawing.Point(14, 39)
        Me.optUSA.Name = "optUSA"
        Me.optUSA.Size = New System.Drawing.Size(196, 25)
        Me.optUSA.TabIndex = 2
        Me.optUSA.TabStop = True
        Me.optUSA.UseVisualStyleBackColor = True
        '
        'optEurope
        '
        Me.optEurope.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optEurope.ForeColor = System.Drawing.Color.White
        Me.optEurope.Location = New System.Drawing.Point(216, 12)
        Me.optEurope.Name = "optEurope"
        Me.optEurope.Size = New System.Drawing.Size(108, 25)
        Me.optEurope.TabIndex = 1
        Me.optEurope.TabStop = True
        Me.optEurope.UseVisualStyleBackColor = True
        '
        'optJapan
        '
        Me.optJapan.Checked = True
        Me.optJapan.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optJapan.ForeColor = System.Drawing.Color.White
        Me.optJapan.Location = New System.Drawing.Point(14, 12)
        Me.optJapan.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.optJapan.Name = "optJapan"
        Me.optJapan.Size = New System.Drawing.Size(102, 25)
        Me.optJapan.TabIndex = 0
        Me.optJapan.TabStop = True
        Me.optJapan.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.optJapan)
        Me.Panel5.Controls.Add(Me.optOther)
        Me.Panel5.Controls.Add(Me.optEurope)
        Me.Panel5.Controls.Add(Me.optUSA)
        Me.Panel5.Location = New System.Drawing.Point(112, 503)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(327, 69)
        Me.Panel5.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.optVBelt)
        Me.Panel4.Controls.Add(Me.optFSBelt)
        Me.Panel4.Controls.Add(Me.optGarneLor)
        Me.Panel4.Controls.Add(Me.optRBelt)
        Me.Panel4.Location = New System.Drawing.Point(109, 173)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(998, 280)
        Me.Panel4.TabIndex = 1
        '
        'optVBelt
        '
        Me.optVBelt.Checked = True
        Me.optVBelt.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optVBelt.ForeColor = System.Drawing.Color.White
        Me.optVBelt.Location = New System.Drawing.Point(38, 12)
        Me.optVBelt.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.optVBelt.Name = "optVBelt"
        Me.optVBelt.Size = New System.Drawing.Size(425, 119)
        Me.optVBelt.TabIndex = 0
        Me.optVBelt.TabStop = True
        Me.optVBelt.UseVisualStyleBackColor = True
        '
        'optFSBelt
        '
        Me.optFSBelt.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optFSBelt.ForeColor = System.Drawing.Color.White
        Me.optFSBelt.Location = New System.Drawing.Point(545, 153)
        Me.optFSBelt.Name = "optFSBelt"
        Me.optFSBelt.Size = New System.Drawing.Size(430, 119)
        Me.optFSBelt.TabIndex = 3
        Me.optFSBelt.TabStop = True
        Me.optFSBelt.UseVisualStyleBackColor = True
        '
        'optGarneLor
        '
        Me.optGarneLor.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optGarneLor.ForeColor = System.Drawing.Color.White
        Me.optGarneLor.Location = New System.Drawing.Point(545, 12)
        Me.optGarneLor.Name = "optGarneLor"
        Me.optGarneLor.Size = New System.Drawing.Size(430, 119)
        Me.optGarneLor.TabIndex = 1
        Me.optGarneLor.TabStop = True
        Me.optGarneLor.UseVisualStyleBackColor = True
        '
        'optRBelt
        '
        Me.optRBelt.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optRBelt.ForeColor = System.Drawing.Color.White
        Me.optRBelt.Location = New System.Drawing.Point(38, 150)
        Me.optRBelt.Name = "optRBelt"
        Me.optRBelt.Size = New System.Drawing.Size(425, 125)
        Me.optRBelt.TabIndex = 2
        Me.optRBelt.TabStop = True
        Me.optRBelt.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(26, 635)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(862, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "設計検討プログラムの内容はお断りなく変更する場合があります。  （Contents of belt design prog" & _
    "ram are subject to change without notice.）"
        '
        'frmMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1184, 662)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboOther)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnStart)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Belt Design Program"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
