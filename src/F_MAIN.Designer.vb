<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_MAIN
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_MAIN))
        Me.T_V_JPN = New System.Windows.Forms.TextBox
        Me.T_V_ENG = New System.Windows.Forms.TextBox
        Me.T_V_JPN_ID = New System.Windows.Forms.TextBox
        Me.T_V_ENG_ID = New System.Windows.Forms.TextBox
        Me.T_SPEECH = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.B_JPN_SELECT = New System.Windows.Forms.Button
        Me.B_ENG_SELECT = New System.Windows.Forms.Button
        Me.C_V_JPN_RATE = New System.Windows.Forms.ComboBox
        Me.C_V_ENG_RATE = New System.Windows.Forms.ComboBox
        Me.C_V_VOL = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.C_V_LIST = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.L_LNG = New System.Windows.Forms.Label
        Me.MO = New System.Windows.Forms.PictureBox
        Me.MOSTART = New System.Windows.Forms.PictureBox
        Me.MOSPEAK = New System.Windows.Forms.PictureBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.B_PAUSE = New System.Windows.Forms.Button
        Me.B_RESTART = New System.Windows.Forms.Button
        Me.B_STOP = New System.Windows.Forms.Button
        CType(Me.MO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MOSTART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MOSPEAK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'T_V_JPN
        '
        Me.T_V_JPN.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.T_V_JPN.BackColor = System.Drawing.Color.White
        Me.T_V_JPN.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.T_V_JPN.ForeColor = System.Drawing.Color.Black
        Me.T_V_JPN.Location = New System.Drawing.Point(203, 24)
        Me.T_V_JPN.Name = "T_V_JPN"
        Me.T_V_JPN.ReadOnly = True
        Me.T_V_JPN.Size = New System.Drawing.Size(140, 19)
        Me.T_V_JPN.TabIndex = 1
        Me.T_V_JPN.TabStop = False
        Me.ToolTip1.SetToolTip(Me.T_V_JPN, "現在設定されている日本語用スピーチエンジンです。")
        '
        'T_V_ENG
        '
        Me.T_V_ENG.BackColor = System.Drawing.Color.White
        Me.T_V_ENG.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.T_V_ENG.ForeColor = System.Drawing.Color.Black
        Me.T_V_ENG.Location = New System.Drawing.Point(203, 93)
        Me.T_V_ENG.Name = "T_V_ENG"
        Me.T_V_ENG.ReadOnly = True
        Me.T_V_ENG.Size = New System.Drawing.Size(140, 19)
        Me.T_V_ENG.TabIndex = 2
        Me.T_V_ENG.TabStop = False
        Me.ToolTip1.SetToolTip(Me.T_V_ENG, "現在設定されている英語用スピーチエンジンです。")
        '
        'T_V_JPN_ID
        '
        Me.T_V_JPN_ID.Location = New System.Drawing.Point(71, -4)
        Me.T_V_JPN_ID.Multiline = True
        Me.T_V_JPN_ID.Name = "T_V_JPN_ID"
        Me.T_V_JPN_ID.Size = New System.Drawing.Size(18, 10)
        Me.T_V_JPN_ID.TabIndex = 4
        Me.T_V_JPN_ID.Visible = False
        '
        'T_V_ENG_ID
        '
        Me.T_V_ENG_ID.Location = New System.Drawing.Point(45, -4)
        Me.T_V_ENG_ID.Multiline = True
        Me.T_V_ENG_ID.Name = "T_V_ENG_ID"
        Me.T_V_ENG_ID.Size = New System.Drawing.Size(18, 10)
        Me.T_V_ENG_ID.TabIndex = 5
        Me.T_V_ENG_ID.Visible = False
        '
        'T_SPEECH
        '
        Me.T_SPEECH.Location = New System.Drawing.Point(0, 0)
        Me.T_SPEECH.Multiline = True
        Me.T_SPEECH.Name = "T_SPEECH"
        Me.T_SPEECH.Size = New System.Drawing.Size(17, 10)
        Me.T_SPEECH.TabIndex = 6
        Me.T_SPEECH.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'B_JPN_SELECT
        '
        Me.B_JPN_SELECT.BackColor = System.Drawing.SystemColors.Control
        Me.B_JPN_SELECT.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.B_JPN_SELECT.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpString(Me.B_JPN_SELECT, "日本語用スピーチエンジンを設定します。")
        Me.B_JPN_SELECT.Image = My.Resources.Resources.arrowr
        Me.B_JPN_SELECT.Location = New System.Drawing.Point(167, 19)
        Me.B_JPN_SELECT.Name = "B_JPN_SELECT"
        Me.HelpProvider1.SetShowHelp(Me.B_JPN_SELECT, True)
        Me.B_JPN_SELECT.Size = New System.Drawing.Size(30, 25)
        Me.B_JPN_SELECT.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.B_JPN_SELECT, "日本語用スピーチエンジンを設定します。")
        Me.B_JPN_SELECT.UseVisualStyleBackColor = False
        '
        'B_ENG_SELECT
        '
        Me.B_ENG_SELECT.BackColor = System.Drawing.SystemColors.Control
        Me.B_ENG_SELECT.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.B_ENG_SELECT.ForeColor = System.Drawing.Color.Black
        Me.HelpProvider1.SetHelpString(Me.B_ENG_SELECT, "英語用スピーチエンジンを設定します。")
        Me.B_ENG_SELECT.Image = My.Resources.Resources.arrowr
        Me.B_ENG_SELECT.Location = New System.Drawing.Point(167, 89)
        Me.B_ENG_SELECT.Name = "B_ENG_SELECT"
        Me.HelpProvider1.SetShowHelp(Me.B_ENG_SELECT, True)
        Me.B_ENG_SELECT.Size = New System.Drawing.Size(30, 25)
        Me.B_ENG_SELECT.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.B_ENG_SELECT, "英語用スピーチエンジンを設定します。")
        Me.B_ENG_SELECT.UseVisualStyleBackColor = False
        '
        'C_V_JPN_RATE
        '
        Me.C_V_JPN_RATE.BackColor = System.Drawing.Color.White
        Me.C_V_JPN_RATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_V_JPN_RATE.ForeColor = System.Drawing.Color.Black
        Me.C_V_JPN_RATE.FormattingEnabled = True
        Me.HelpProvider1.SetHelpString(Me.C_V_JPN_RATE, "日本語の読み上げ速度を設定します。")
        Me.C_V_JPN_RATE.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.C_V_JPN_RATE.Location = New System.Drawing.Point(292, 47)
        Me.C_V_JPN_RATE.Name = "C_V_JPN_RATE"
        Me.HelpProvider1.SetShowHelp(Me.C_V_JPN_RATE, True)
        Me.C_V_JPN_RATE.Size = New System.Drawing.Size(50, 20)
        Me.C_V_JPN_RATE.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.C_V_JPN_RATE, "日本語の読み上げ速度を設定します。")
        '
        'C_V_ENG_RATE
        '
        Me.C_V_ENG_RATE.BackColor = System.Drawing.Color.White
        Me.C_V_ENG_RATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_V_ENG_RATE.ForeColor = System.Drawing.Color.Black
        Me.C_V_ENG_RATE.FormattingEnabled = True
        Me.HelpProvider1.SetHelpString(Me.C_V_ENG_RATE, "英語の読み上げ速度を設定します。")
        Me.C_V_ENG_RATE.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.C_V_ENG_RATE.Location = New System.Drawing.Point(293, 115)
        Me.C_V_ENG_RATE.Margin = New System.Windows.Forms.Padding(0)
        Me.C_V_ENG_RATE.Name = "C_V_ENG_RATE"
        Me.HelpProvider1.SetShowHelp(Me.C_V_ENG_RATE, True)
        Me.C_V_ENG_RATE.Size = New System.Drawing.Size(50, 20)
        Me.C_V_ENG_RATE.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.C_V_ENG_RATE, "英語の読み上げ速度を設定します。")
        '
        'C_V_VOL
        '
        Me.C_V_VOL.BackColor = System.Drawing.Color.White
        Me.C_V_VOL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_V_VOL.ForeColor = System.Drawing.Color.Black
        Me.C_V_VOL.FormattingEnabled = True
        Me.HelpProvider1.SetHelpString(Me.C_V_VOL, "音量を設定します。")
        Me.C_V_VOL.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.C_V_VOL.Location = New System.Drawing.Point(94, 102)
        Me.C_V_VOL.Name = "C_V_VOL"
        Me.HelpProvider1.SetShowHelp(Me.C_V_VOL, True)
        Me.C_V_VOL.Size = New System.Drawing.Size(50, 20)
        Me.C_V_VOL.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.C_V_VOL, "音量を設定します。")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(24, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Volume"
        '
        'C_V_LIST
        '
        Me.C_V_LIST.BackColor = System.Drawing.Color.White
        Me.C_V_LIST.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C_V_LIST.ForeColor = System.Drawing.Color.Black
        Me.C_V_LIST.FormattingEnabled = True
        Me.HelpProvider1.SetHelpString(Me.C_V_LIST, "スピーチエンジンを設定します。ここで選択して、右上のボタンを押せば日本語用に、右下のボタン" & _
                "を押せば英語用に設定されます。")
        Me.C_V_LIST.Location = New System.Drawing.Point(26, 54)
        Me.C_V_LIST.Name = "C_V_LIST"
        Me.HelpProvider1.SetShowHelp(Me.C_V_LIST, True)
        Me.C_V_LIST.Size = New System.Drawing.Size(130, 20)
        Me.C_V_LIST.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.C_V_LIST, "スピーチエンジンを設定します。ここで選択して、右上のボタンを押せば日本語用に、右下のボタ" & _
                "ンを押せば英語用に設定されます。")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(18, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(133, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Speech Engine List"
        '
        'L_LNG
        '
        Me.L_LNG.AutoSize = True
        Me.L_LNG.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_LNG.ForeColor = System.Drawing.Color.Black
        Me.L_LNG.Location = New System.Drawing.Point(34, 19)
        Me.L_LNG.Name = "L_LNG"
        Me.L_LNG.Size = New System.Drawing.Size(14, 11)
        Me.L_LNG.TabIndex = 23
        Me.L_LNG.Text = "   "
        Me.L_LNG.Visible = False
        '
        'MO
        '
        Me.MO.Image = CType(resources.GetObject("MO.Image"), System.Drawing.Image)
        Me.MO.Location = New System.Drawing.Point(0, 0)
        Me.MO.Name = "MO"
        Me.MO.Size = New System.Drawing.Size(32, 32)
        Me.MO.TabIndex = 24
        Me.MO.TabStop = False
        '
        'MOSTART
        '
        Me.MOSTART.Image = CType(resources.GetObject("MOSTART.Image"), System.Drawing.Image)
        Me.MOSTART.Location = New System.Drawing.Point(0, 0)
        Me.MOSTART.Name = "MOSTART"
        Me.MOSTART.Size = New System.Drawing.Size(32, 32)
        Me.MOSTART.TabIndex = 25
        Me.MOSTART.TabStop = False
        '
        'MOSPEAK
        '
        Me.MOSPEAK.Image = CType(resources.GetObject("MOSPEAK.Image"), System.Drawing.Image)
        Me.MOSPEAK.Location = New System.Drawing.Point(0, 0)
        Me.MOSPEAK.Name = "MOSPEAK"
        Me.MOSPEAK.Size = New System.Drawing.Size(32, 32)
        Me.MOSPEAK.TabIndex = 26
        Me.MOSPEAK.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(202, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 12)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Japanese"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(202, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 12)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "English"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(240, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Rate"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(240, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Rate"
        '
        'B_PAUSE
        '
        Me.B_PAUSE.Image = CType(resources.GetObject("B_PAUSE.Image"), System.Drawing.Image)
        Me.B_PAUSE.Location = New System.Drawing.Point(61, 0)
        Me.B_PAUSE.Name = "B_PAUSE"
        Me.B_PAUSE.Size = New System.Drawing.Size(30, 17)
        Me.B_PAUSE.TabIndex = 39
        Me.B_PAUSE.UseVisualStyleBackColor = True
        '
        'B_RESTART
        '
        Me.B_RESTART.Image = CType(resources.GetObject("B_RESTART.Image"), System.Drawing.Image)
        Me.B_RESTART.Location = New System.Drawing.Point(61, 0)
        Me.B_RESTART.Margin = New System.Windows.Forms.Padding(0)
        Me.B_RESTART.Name = "B_RESTART"
        Me.B_RESTART.Size = New System.Drawing.Size(30, 17)
        Me.B_RESTART.TabIndex = 40
        Me.B_RESTART.UseVisualStyleBackColor = True
        '
        'B_STOP
        '
        Me.B_STOP.Image = CType(resources.GetObject("B_STOP.Image"), System.Drawing.Image)
        Me.B_STOP.Location = New System.Drawing.Point(32, 0)
        Me.B_STOP.Margin = New System.Windows.Forms.Padding(0)
        Me.B_STOP.Name = "B_STOP"
        Me.B_STOP.Size = New System.Drawing.Size(30, 17)
        Me.B_STOP.TabIndex = 41
        Me.B_STOP.UseVisualStyleBackColor = True
        '
        'F_MAIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(354, 148)
        Me.Controls.Add(Me.B_STOP)
        Me.Controls.Add(Me.B_RESTART)
        Me.Controls.Add(Me.B_PAUSE)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MOSPEAK)
        Me.Controls.Add(Me.MOSTART)
        Me.Controls.Add(Me.MO)
        Me.Controls.Add(Me.L_LNG)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.C_V_LIST)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.C_V_VOL)
        Me.Controls.Add(Me.C_V_ENG_RATE)
        Me.Controls.Add(Me.C_V_JPN_RATE)
        Me.Controls.Add(Me.B_ENG_SELECT)
        Me.Controls.Add(Me.B_JPN_SELECT)
        Me.Controls.Add(Me.T_SPEECH)
        Me.Controls.Add(Me.T_V_ENG_ID)
        Me.Controls.Add(Me.T_V_JPN_ID)
        Me.Controls.Add(Me.T_V_ENG)
        Me.Controls.Add(Me.T_V_JPN)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "F_MAIN"
        Me.Text = "MOSpeech107"
        CType(Me.MO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MOSTART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MOSPEAK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T_V_JPN As System.Windows.Forms.TextBox
    Friend WithEvents T_V_ENG As System.Windows.Forms.TextBox
    Friend WithEvents T_V_JPN_ID As System.Windows.Forms.TextBox
    Friend WithEvents T_V_ENG_ID As System.Windows.Forms.TextBox
    Friend WithEvents T_SPEECH As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents B_JPN_SELECT As System.Windows.Forms.Button
    Friend WithEvents B_ENG_SELECT As System.Windows.Forms.Button
    Friend WithEvents C_V_JPN_RATE As System.Windows.Forms.ComboBox
    Friend WithEvents C_V_ENG_RATE As System.Windows.Forms.ComboBox
    Friend WithEvents C_V_VOL As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents C_V_LIST As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents L_LNG As System.Windows.Forms.Label
    Friend WithEvents MO As System.Windows.Forms.PictureBox
    Friend WithEvents MOSTART As System.Windows.Forms.PictureBox
    Friend WithEvents MOSPEAK As System.Windows.Forms.PictureBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents B_PAUSE As System.Windows.Forms.Button
    Friend WithEvents B_RESTART As System.Windows.Forms.Button
    Friend WithEvents B_STOP As System.Windows.Forms.Button
End Class
