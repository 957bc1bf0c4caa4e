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
    Private components As System.ComponentModel.IContainer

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
        Me.Panel1.SuspendLayout
        Me.Panel2.SuspendLayout
        Me.Panel3.SuspendLayout
        Me.Panel5.SuspendLayout
        Me.Panel4.SuspendLayout
        Me.SuspendLayout
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.optEnglish)
        Me.Panel1.Controls.Add(Me.optJapanse)
        Me.Panel1.Location = New System.Drawing.Point(601, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(551, 33)
        Me.Panel1.TabIndex = 0
        '
        'optEnglish
        '
        Me.optEnglish.Location = New System.Drawing.Point(389, 3)
        Me.optEnglish.Name = "optEnglish"
        Me.optEnglish.Size = New System.Drawing.Size(142, 25)
        Me.optEnglish.TabIndex = 1
        Me.optEnglish.TabStop = true
        Me.optEnglish.UseVisualStyleBackColor = true
        '
        'optJapanse
        '
        Me.optJapanse.Checked = true
        Me.optJapanse.Location = New System.Drawing.Point(185, 3)
        Me.optJapanse.Name = "optJapanse"
        Me.optJapanse.Size = New System.Drawing.Size(198, 25)
        Me.optJapanse.TabIndex = 0
        Me.optJapanse.TabStop = true
        Me.optJapanse.UseVisualStyleBackColor = true
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.optINCH)
        Me.Panel2.Controls.Add(Me.optMM)
        Me.Panel2.Location = New System.Drawing.Point(731, 423)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(304, 27)
        Me.Panel2.TabIndex = 4
        '
        'optINCH
        '
        Me.optINCH.Location = New System.Drawing.Point(108, 3)
        Me.optINCH.Name = "optINCH"
        Me.optINCH.Size = New System.Drawing.Size(63, 21)
        Me.optINCH.TabIndex = 1
        Me.optINCH.TabStop = true
        Me.optINCH.UseVisualStyleBackColor = true
        '
        'optMM
        '
        Me.optMM.Checked = true
        Me.optMM.Location = New System.Drawing.Point(5, 3)
        Me.optMM.Name = "optMM"
        Me.optMM.Size = New System.Drawing.Size(70, 21)
        Me.optMM.TabIndex = 0
        Me.optMM.TabStop = true
        Me.optMM.UseVisualStyleBackColor = true
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.optLB)
        Me.Panel3.Controls.Add(Me.optN)
        Me.Panel3.Location = New System.Drawing.Point(731, 453)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(223, 27)
        Me.Panel3.TabIndex = 5
        '
        'optLB
        '
        Me.optLB.Location = New System.Drawing.Point(108, 3)
        Me.optLB.Name = "optLB"
        Me.optLB.Size = New System.Drawing.Size(53, 18)
        Me.optLB.TabIndex = 1
        Me.optLB.TabStop = true
        Me.optLB.UseVisualStyleBackColor = true
        '
        'optN
        '
        Me.optN.Location = New System.Drawing.Point(5, 3)
        Me.optN.Name = "optN"
        Me.optN.Size = New System.Drawing.Size(53, 18)
        Me.optN.TabIndex = 0
        Me.optN.TabStop = true
        Me.optN.UseVisualStyleBackColor = true
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.Transparent
        Me.btnStart.BackgroundImage = CType(resources.GetObject("btnStart.BackgroundImage"),System.Drawing.Image)
        Me.btnStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnStart.FlatAppearance.BorderSize = 0
        Me.btnStart.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnStart.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStart.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnStart.ForeColor = System.Drawing.Color.White
        Me.btnStart.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnStart.Location = New System.Drawing.Point(883, 532)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(228, 62)
        Me.btnStart.TabIndex = 6
        Me.btnStart.UseVisualStyleBackColor = false
        '
        'cboOther
        '
        Me.cboOther.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOther.Enabled = false
        Me.cboOther.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboOther.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.cboOther.FormattingEnabled = true
        Me.cboOther.IntegralHeight = false
        Me.cboOther.Items.AddRange(New Object() {"", "JIS", "DIN", "ARPM"})
        Me.cboOther.Location = New System.Drawing.Point(316, 35)
        Me.cboOther.Name = "cboOther"
        Me.cboOther.Size = New System.Drawing.Size(101, 20)
        Me.cboOther.TabIndex = 3
        '
        'optOther
        '
        Me.optOther.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.optOther.ForeColor = System.Drawing.Color.White
        Me.optOther.Location = New System.Drawing.Point(222, 35)
        Me.optOther.Name = "optOther"
        Me.optOther.Size = New System.Drawing.Size(105, 25)
        Me.optOther.TabIndex = 3
        Me.optOther.TabStop = true
        Me.optOther.UseVisualStyleBackColor = true
        '
        'optUSA
        '
        Me.optUSA.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.optUSA.ForeColor = System.Drawing.Color.White
        Me.optUSA.Location = New System.Drawing.Point(5, 35)
        Me.optUSA.Name = "optUSA"
        Me.optUSA.Size = New System.Drawing.Size(191, 25)
        Me.optUSA.TabIndex = 2
        Me.optUSA.TabStop = true
        Me.optUSA.UseVisualStyleBackColor = true
        '
        'optEurope
        '
        Me.optEurope.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.optEurope.ForeColor = System.Drawing.Color.White
        Me.optEurope.Location = New System.Drawing.Point(222, 8)
        Me.optEurope.Name = "optEurope"
        Me.optEurope.Size = New System.Drawing.Size(118, 25)
        Me.optEurope.TabIndex = 1
        Me.optEurope.TabStop = true
        Me.optEurope.UseVisualStyleBackColor = true
        '
        'optJapan
        '
        Me.optJapan.Checked = true
        Me.optJapan.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.optJapan.ForeColor = System.Drawing.Color.White
        Me.optJapan.Location = New System.Drawing.Point(5, 8)
        Me.optJapan.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.optJapan.Name = "optJapan"
        Me.optJapan.Size = New System.Drawing.Size(97, 25)
        Me.optJapan.TabIndex = 0
        Me.optJapan.TabStop = true
        Me.optJapan.UseVisualStyleBackColor = true
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.cboOther)
        Me.Panel5.Controls.Add(Me.optJapan)
        Me.Panel5.Controls.Add(Me.optOther)
        Me.Panel5.Controls.Add(Me.optEurope)
        Me.Panel5.Controls.Add(Me.optUSA)
        Me.Panel5.Location = New System.Drawing.Point(731, 244)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(421, 69)
        Me.Panel5.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.optVBelt)
        Me.Panel4.Controls.Add(Me.optFSBelt)
        Me.Panel4.Controls.Add(Me.optGarneLor)
        Me.Panel4.Controls.Add(Me.optRBelt)
        Me.Panel4.Location = New System.Drawing.Point(82, 195)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(568, 397)
        Me.Panel4.TabIndex = 1
        '
        'optVBelt
        '
        Me.optVBelt.Checked = true
        Me.optVBelt.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.optVBelt.ForeColor = System.Drawing.Color.White
        Me.optVBelt.Location = New System.Drawing.Point(23, 135)
        Me.optVBelt.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.optVBelt.Name = "optVBelt"
        Me.optVBelt.Size = New System.Drawing.Size(186, 41)
        Me.optVBelt.TabIndex = 0
        Me.optVBelt.TabStop = true
        Me.optVBelt.UseVisualStyleBackColor = true
        '
        'optFSBelt
        '
        Me.optFSBelt.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.optFSBelt.ForeColor = System.Drawing.Color.White
        Me.optFSBelt.Location = New System.Drawing.Point(314, 327)
        Me.optFSBelt.Name = "optFSBelt"
        Me.optFSBelt.Size = New System.Drawing.Size(245, 59)
        Me.optFSBelt.TabIndex = 3
        Me.optFSBelt.TabStop = true
        Me.optFSBelt.UseVisualStyleBackColor = true
        '
        'optGarneLor
        '
        Me.optGarneLor.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.optGarneLor.ForeColor = System.Drawing.Color.White
        Me.optGarneLor.Location = New System.Drawing.Point(314, 135)
        Me.optGarneLor.Name = "optGarneLor"
        Me.optGarneLor.Size = New System.Drawing.Size(200, 41)
        Me.optGarneLor.TabIndex = 1
        Me.optGarneLor.TabStop = true
        Me.optGarneLor.UseVisualStyleBackColor = true
        '
        'optRBelt
        '
        Me.optRBelt.Font = New System.Drawing.Font("MS UI Gothic", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.optRBelt.ForeColor = System.Drawing.Color.White
        Me.optRBelt.Location = New System.Drawing.Point(23, 337)
        Me.optRBelt.Name = "optRBelt"
        Me.optRBelt.Size = New System.Drawing.Size(210, 46)
        Me.optRBelt.TabIndex = 2
        Me.optRBelt.TabStop = true
        Me.optRBelt.UseVisualStyleBackColor = true
        '
        'frmMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"),System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1184, 662)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnStart)
        Me.DoubleBuffered = true
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.Name = "frmMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Belt Design Program"
        Me.Panel1.ResumeLayout(false)
        Me.Panel2.ResumeLayout(false)
        Me.Panel3.ResumeLayout(false)
        Me.Panel5.ResumeLayout(false)
        Me.Panel4.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents optEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents optJapanse As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents optINCH As System.Windows.Forms.RadioButton
    Friend WithEvents optMM As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents optLB As System.Windows.Forms.RadioButton
    Friend WithEvents optN As System.Windows.Forms.RadioButton
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents cboOther As System.Windows.Forms.ComboBox
    Friend WithEvents optOther As System.Windows.Forms.RadioButton
    Friend WithEvents optUSA As System.Windows.Forms.RadioButton
    Friend WithEvents optEurope As System.Windows.Forms.RadioButton
    Friend WithEvents optJapan As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents optVBelt As System.Windows.Forms.RadioButton
    Friend WithEvents optFSBelt As System.Windows.Forms.RadioButton
    Friend WithEvents optGarneLor As System.Windows.Forms.RadioButton
    Friend WithEvents optRBelt As System.Windows.Forms.RadioButton

End Class
