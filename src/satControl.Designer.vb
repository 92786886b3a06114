<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class satControl
#Region "Windows フォーム デザイナによって生成されたコード "
	'フォームは Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents txtDateTime As System.Windows.Forms.TextBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(satControl))
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtDateTime = New System.Windows.Forms.TextBox
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CIVButton = New System.Windows.Forms.Button
        Me.WorkButton = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.FreqButton = New System.Windows.Forms.Button
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.ModeComboBox = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.PulusButton = New System.Windows.Forms.Button
        Me.MinusButton = New System.Windows.Forms.Button
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.FixTxButton = New System.Windows.Forms.Button
        Me.EleTextBox = New System.Windows.Forms.TextBox
        Me.VarRxButton = New System.Windows.Forms.Button
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.HpButton = New System.Windows.Forms.Button
        Me.Com2GroupBox = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.StartButton = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Trx2ComboBox = New System.Windows.Forms.ComboBox
        Me.Com2ComboBox = New System.Windows.Forms.ComboBox
        Me.SerialPort2 = New System.IO.Ports.SerialPort(Me.components)
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ToneGroupBox = New System.Windows.Forms.GroupBox
        Me.QsoButton = New System.Windows.Forms.Button
        Me.SatOnButton = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.INIファイルのパスの変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.無線機選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IC910ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TS790ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Com2GroupBox.SuspendLayout()
        Me.ToneGroupBox.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text4, "Text4")
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Name = "Text4"
        Me.Text4.ShortcutsEnabled = False
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text3, "Text3")
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Name = "Text3"
        Me.Text3.ShortcutsEnabled = False
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text2, "Text2")
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Name = "Text2"
        Me.Text2.ShortcutsEnabled = False
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text5, "Text5")
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Name = "Text5"
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Control
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text1, "Text1")
        Me.Text1.ForeColor = System.Drawing.Color.DarkRed
        Me.Text1.Name = "Text1"
        Me.Text1.TabStop = False
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.SystemColors.Window
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.Text6, "Text6")
        Me.Text6.Name = "Text6"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Command1, "Command1")
        Me.Command1.ForeColor = System.Drawing.Color.Black
        Me.Command1.Name = "Command1"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'txtDateTime
        '
        Me.txtDateTime.BackColor = System.Drawing.SystemColors.Control
        Me.txtDateTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDateTime.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtDateTime, "txtDateTime")
        Me.txtDateTime.ForeColor = System.Drawing.Color.Black
        Me.txtDateTime.Name = "txtDateTime"
        Me.txtDateTime.TabStop = False
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 19200
        Me.SerialPort1.DtrEnable = True
        Me.SerialPort1.PortName = "Com4"
        Me.SerialPort1.ReadTimeout = 2000
        Me.SerialPort1.RtsEnable = True
        Me.SerialPort1.WriteTimeout = 2000
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.Name = "ComboBox1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'CIVButton
        '
        Me.CIVButton.BackColor = System.Drawing.Color.GreenYellow
        Me.CIVButton.FlatAppearance.BorderSize = 3
        Me.CIVButton.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.CIVButton, "CIVButton")
        Me.CIVButton.Name = "CIVButton"
        Me.CIVButton.UseMnemonic = False
        Me.CIVButton.UseVisualStyleBackColor = False
        '
        'WorkButton
        '
        Me.WorkButton.BackColor = System.Drawing.Color.GreenYellow
        Me.WorkButton.FlatAppearance.BorderSize = 3
        Me.WorkButton.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.WorkButton, "WorkButton")
        Me.WorkButton.Name = "WorkButton"
        Me.WorkButton.UseMnemonic = False
        Me.WorkButton.UseVisualStyleBackColor = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.Text7, "Text7")
        Me.Text7.Name = "Text7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'FreqButton
        '
        Me.FreqButton.BackColor = System.Drawing.Color.GreenYellow
        Me.FreqButton.FlatAppearance.BorderSize = 3
        Me.FreqButton.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.FreqButton, "FreqButton")
        Me.FreqButton.Name = "FreqButton"
        Me.FreqButton.UseMnemonic = False
        Me.FreqButton.UseVisualStyleBackColor = False
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text8, "Text8")
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Name = "Text8"
        Me.Text8.ShortcutsEnabled = False
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text9, "Text9")
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Name = "Text9"
        Me.Text9.ShortcutsEnabled = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'ModeComboBox
        '
        Me.ModeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ModeComboBox, "ModeComboBox")
        Me.ModeComboBox.FormattingEnabled = True
        Me.ModeComboBox.Name = "ModeComboBox"
        Me.ModeComboBox.Sorted = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'PulusButton
        '
        Me.PulusButton.BackColor = System.Drawing.Color.GreenYellow
        Me.PulusButton.FlatAppearance.BorderSize = 3
        Me.PulusButton.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.PulusButton, "PulusButton")
        Me.PulusButton.Name = "PulusButton"
        Me.PulusButton.UseMnemonic = False
        Me.PulusButton.UseVisualStyleBackColor = False
        '
        'MinusButton
        '
        Me.MinusButton.BackColor = System.Drawing.Color.GreenYellow
        Me.MinusButton.FlatAppearance.BorderSize = 3
        Me.MinusButton.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.MinusButton, "MinusButton")
        Me.MinusButton.Name = "MinusButton"
        Me.MinusButton.UseMnemonic = False
        Me.MinusButton.UseVisualStyleBackColor = False
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.Text10, "Text10")
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Name = "Text10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'FixTxButton
        '
        Me.FixTxButton.BackColor = System.Drawing.Color.GreenYellow
        Me.FixTxButton.FlatAppearance.BorderSize = 3
        Me.FixTxButton.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.FixTxButton, "FixTxButton")
        Me.FixTxButton.Name = "FixTxButton"
        Me.FixTxButton.UseMnemonic = False
        Me.FixTxButton.UseVisualStyleBackColor = False
        '
        'EleTextBox
        '
        Me.EleTextBox.AcceptsReturn = True
        Me.EleTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.EleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.EleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.EleTextBox, "EleTextBox")
        Me.EleTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.EleTextBox.Name = "EleTextBox"
        Me.EleTextBox.TabStop = False
        '
        'VarRxButton
        '
        Me.VarRxButton.BackColor = System.Drawing.Color.GreenYellow
        Me.VarRxButton.FlatAppearance.BorderSize = 3
        Me.VarRxButton.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.VarRxButton, "VarRxButton")
        Me.VarRxButton.Name = "VarRxButton"
        Me.VarRxButton.UseMnemonic = False
        Me.VarRxButton.UseVisualStyleBackColor = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 7
        '
        'HpButton
        '
        Me.HpButton.BackColor = System.Drawing.SystemColors.Control
        Me.HpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.HpButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.HpButton, "HpButton")
        Me.HpButton.ForeColor = System.Drawing.Color.Black
        Me.HpButton.Name = "HpButton"
        Me.HpButton.UseVisualStyleBackColor = False
        '
        'Com2GroupBox
        '
        Me.Com2GroupBox.BackColor = System.Drawing.Color.DarkKhaki
        Me.Com2GroupBox.Controls.Add(Me.Button1)
        Me.Com2GroupBox.Controls.Add(Me.StartButton)
        Me.Com2GroupBox.Controls.Add(Me.Label15)
        Me.Com2GroupBox.Controls.Add(Me.Label13)
        Me.Com2GroupBox.Controls.Add(Me.Trx2ComboBox)
        Me.Com2GroupBox.Controls.Add(Me.Com2ComboBox)
        resources.ApplyResources(Me.Com2GroupBox, "Com2GroupBox")
        Me.Com2GroupBox.Name = "Com2GroupBox"
        Me.Com2GroupBox.TabStop = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'StartButton
        '
        Me.StartButton.BackColor = System.Drawing.SystemColors.Control
        Me.StartButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.StartButton, "StartButton")
        Me.StartButton.ForeColor = System.Drawing.Color.Black
        Me.StartButton.Name = "StartButton"
        Me.StartButton.UseVisualStyleBackColor = False
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Trx2ComboBox
        '
        Me.Trx2ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Trx2ComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.Trx2ComboBox, "Trx2ComboBox")
        Me.Trx2ComboBox.Name = "Trx2ComboBox"
        '
        'Com2ComboBox
        '
        Me.Com2ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Com2ComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.Com2ComboBox, "Com2ComboBox")
        Me.Com2ComboBox.Name = "Com2ComboBox"
        '
        'SerialPort2
        '
        Me.SerialPort2.DtrEnable = True
        Me.SerialPort2.ReadTimeout = 2000
        Me.SerialPort2.RtsEnable = True
        Me.SerialPort2.WriteTimeout = 2000
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.Items.AddRange(New Object() {resources.GetString("ListBox1.Items"), resources.GetString("ListBox1.Items1"), resources.GetString("ListBox1.Items2"), resources.GetString("ListBox1.Items3"), resources.GetString("ListBox1.Items4"), resources.GetString("ListBox1.Items5"), resources.GetString("ListBox1.Items6"), resources.GetString("ListBox1.Items7"), resources.GetString("ListBox1.Items8"), resources.GetString("ListBox1.Items9"), resources.GetString("ListBox1.Items10"), resources.GetString("ListBox1.Items11"), resources.GetString("ListBox1.Items12"), resources.GetString("ListBox1.Items13"), resources.GetString("ListBox1.Items14"), resources.GetString("ListBox1.Items15"), resources.GetString("ListBox1.Items16"), resources.GetString("ListBox1.Items17"), resources.GetString("ListBox1.Items18"), resources.GetString("ListBox1.Items19"), resources.GetString("ListBox1.Items20"), resources.GetString("ListBox1.Items21"), resources.GetString("ListBox1.Items22"), resources.GetString("ListBox1.Items23"), resources.GetString("ListBox1.Items24"), resources.GetString("ListBox1.Items25"), resources.GetString("ListBox1.Items26"), resources.GetString("ListBox1.Items27"), resources.GetString("ListBox1.Items28"), resources.GetString("ListBox1.Items29"), resources.GetString("ListBox1.Items30"), resources.GetString("ListBox1.Items31"), resources.GetString("ListBox1.Items32"), resources.GetString("ListBox1.Items33"), resources.GetString("ListBox1.Items34"), resources.GetString("ListBox1.Items35"), resources.GetString("ListBox1.Items36"), resources.GetString("ListBox1.Items37")})
        Me.ListBox1.Name = "ListBox1"
        '
        'ToneGroupBox
        '
        Me.ToneGroupBox.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ToneGroupBox.Controls.Add(Me.QsoButton)
        Me.ToneGroupBox.Controls.Add(Me.SatOnButton)
        resources.ApplyResources(Me.ToneGroupBox, "ToneGroupBox")
        Me.ToneGroupBox.Name = "ToneGroupBox"
        Me.ToneGroupBox.TabStop = False
        '
        'QsoButton
        '
        resources.ApplyResources(Me.QsoButton, "QsoButton")
        Me.QsoButton.BackColor = System.Drawing.Color.GreenYellow
        Me.QsoButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.QsoButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.QsoButton.ForeColor = System.Drawing.Color.Black
        Me.QsoButton.Name = "QsoButton"
        Me.QsoButton.UseVisualStyleBackColor = False
        '
        'SatOnButton
        '
        resources.ApplyResources(Me.SatOnButton, "SatOnButton")
        Me.SatOnButton.BackColor = System.Drawing.Color.GreenYellow
        Me.SatOnButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SatOnButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.SatOnButton.ForeColor = System.Drawing.Color.Black
        Me.SatOnButton.Name = "SatOnButton"
        Me.SatOnButton.UseVisualStyleBackColor = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.無線機選択ToolStripMenuItem, Me.HelpToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.INIファイルのパスの変更ToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        resources.ApplyResources(Me.ファイルToolStripMenuItem, "ファイルToolStripMenuItem")
        '
        'INIファイルのパスの変更ToolStripMenuItem
        '
        Me.INIファイルのパスの変更ToolStripMenuItem.Name = "INIファイルのパスの変更ToolStripMenuItem"
        resources.ApplyResources(Me.INIファイルのパスの変更ToolStripMenuItem, "INIファイルのパスの変更ToolStripMenuItem")
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        resources.ApplyResources(Me.終了ToolStripMenuItem, "終了ToolStripMenuItem")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        resources.ApplyResources(Me.ContentsToolStripMenuItem, "ContentsToolStripMenuItem")
        '
        '無線機選択ToolStripMenuItem
        '
        Me.無線機選択ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IC910ToolStripMenuItem, Me.TS790ToolStripMenuItem})
        Me.無線機選択ToolStripMenuItem.Name = "無線機選択ToolStripMenuItem"
        resources.ApplyResources(Me.無線機選択ToolStripMenuItem, "無線機選択ToolStripMenuItem")
        '
        'IC910ToolStripMenuItem
        '
        Me.IC910ToolStripMenuItem.Name = "IC910ToolStripMenuItem"
        resources.ApplyResources(Me.IC910ToolStripMenuItem, "IC910ToolStripMenuItem")
        '
        'TS790ToolStripMenuItem
        '
        Me.TS790ToolStripMenuItem.Name = "TS790ToolStripMenuItem"
        resources.ApplyResources(Me.TS790ToolStripMenuItem, "TS790ToolStripMenuItem")
        '
        'satControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command1
        Me.Controls.Add(Me.Com2GroupBox)
        Me.Controls.Add(Me.ToneGroupBox)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.HpButton)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.VarRxButton)
        Me.Controls.Add(Me.EleTextBox)
        Me.Controls.Add(Me.FixTxButton)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.MinusButton)
        Me.Controls.Add(Me.PulusButton)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ModeComboBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.FreqButton)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.WorkButton)
        Me.Controls.Add(Me.CIVButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.txtDateTime)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "satControl"
        Me.Com2GroupBox.ResumeLayout(False)
        Me.Com2GroupBox.PerformLayout()
        Me.ToneGroupBox.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CIVButton As System.Windows.Forms.Button
    Friend WithEvents WorkButton As System.Windows.Forms.Button
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FreqButton As System.Windows.Forms.Button
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PulusButton As System.Windows.Forms.Button
    Friend WithEvents MinusButton As System.Windows.Forms.Button
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents FixTxButton As System.Windows.Forms.Button
    Public WithEvents EleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VarRxButton As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents HpButton As System.Windows.Forms.Button
    Friend WithEvents Com2GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Com2ComboBox As System.Windows.Forms.ComboBox
    Public WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents SerialPort2 As System.IO.Ports.SerialPort
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Trx2ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToneGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents QsoButton As System.Windows.Forms.Button
    Public WithEvents SatOnButton As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents INIファイルのパスの変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 無線機選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IC910ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS790ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
