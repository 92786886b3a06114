' Drives one or two radio transceivers over serial ports so that they follow the Doppler shift
' during a satellite pass. Timer1 reads the satellite name, range rate and elevation from registry
' settings through GetSetting. The satellite's beacon, uplink, downlink, mode and tone come from
' an INI file, and from these the form computes a corrected receive frequency (Text8) and transmit
' frequency (Text9). The CIV, FREQ and then WORK or fixed-transmit buttons become usable in that
' order, and once the current receive frequency is in mainFreq each tick sends the frequencies
' that changed. MakeData talks to the radio on SerialPort1 and MakeData2 to an optional second
' radio on SerialPort2; both share the Txdata/Rxdata buffers and the class-level counter i, and
' TrxName picks a binary-frame or a text-command protocol.
Imports System
Imports System.IO.Ports
Imports System.Diagnostics.Stopwatch


Public Class satControl
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

#Region "変数定義"
    ''' <summary>
    ''' Shared by MakeData and MakeData2 for their busy-wait delay; each call replaces it with a new
    ''' instance before starting it.
    ''' </summary>
    Dim stopWatch As System.Diagnostics.Stopwatch
    ''' <summary>
    ''' Appended to the window title by Load; the radio menu items later rewrite the title without
    ''' it.
    ''' </summary>
    Dim Version As String = "Ver 1.10"                                  'ソフトウエアバージョン
    ''' <summary>
    ''' Last uplink value the tick sent, stored as text; the tick compares it numerically with the
    ''' new Text9 only in variable-receive mode.
    ''' </summary>
    Dim oldText9 As String                                              'ひとつ前の(無線機1への)送信周波数
    ''' <summary>
    ''' Last receive frequency the tick sent; a new Text8 is sent only when it differs from this by
    ''' more than changeT.
    ''' </summary>
    Dim oldText8 As String                                              'ひとつ前の(無線機2への)送信(受信)周波数
    ''' <summary>
    ''' Threshold in Hz, set on each tick from TrxName and Mode: 0 for the binary-frame radio, so
    ''' any change of 1 Hz or more is sent, and 50 in CW/SSB or 500 otherwise for the text-command
    ''' radio.
    ''' </summary>
    Dim changeT As Integer                                              'データ転送する周波数の変化幅
    Dim offsetFlg As Boolean = False                                    'オフセット補正
    Dim flagserial1 As Boolean = False                                  'シリアルポート1の接続状態
    Dim flagserial2 As Boolean = False                                  'シリアルポート2の接続状態
    Dim eFlag As Boolean = False                                        'EXEを起動した場合Trye
    ''' <summary>
    ''' Follows whether CIVButton last opened the ports; CIVButton's error path resets it from
    ''' SerialPort1.IsOpen.
    ''' </summary>
    Dim FlgCIV As Boolean = False                                       'CIVボタン
    ''' <summary>
    ''' True while the tick computes and sends corrected frequencies; FixTxButton flips it together
    ''' with flgFixTxMode, so fixed transmit also counts as working.
    ''' </summary>
    Dim FlgWork As Boolean = False                                      'WORKボタン
    ''' <summary>
    ''' True while FREQ is on; turning it off also turns WORK and fixed transmit off.
    ''' </summary>
    Dim FlgFreq As Boolean = False                                      'FREQボタン
    Dim flgFixTxMode As Boolean = False                                 '固定送信モードフラグ
    ''' <summary>
    ''' When set, the tick keeps Text8 at mainFreq and applies Doppler only to the uplink; the
    ''' downlink is not rewritten on the radio.
    ''' </summary>
    Dim flgVarRxMode As Boolean = False                                 '変動受信モード
    Dim flagCall As Boolean = False                                     'handle或いはexe経由で呼ばれていればTrue
    Dim offset As Integer                                               '補正周波数の格納
    Dim fixModeDopdwF As Integer = 0                                    '固定送信フラグ
    Dim dataReceive As Integer = 0                                      '周波数受信件数
    Dim Freq As String                                                  'バッファー
    ''' <summary>
    ''' Class-level loop counter reused by Load, MakeData and MakeData2. FreqButton_Click declares
    ''' its own i, so a MakeData call made there does not change that local.
    ''' </summary>
    Dim i As Integer = 0
    ''' <summary>
    ''' Changing satName alone does not refresh the form: the tick copies it into Text1, and Text1's
    ''' TextChanged event then reloads the satellite data.
    ''' </summary>
    Dim satName As String = ""                                          '変数satNameは現在の衛星名
    ''' <summary>
    ''' 33-byte buffers (indexes 0 to 32); a frequency read fills indexes 0 to 16 and the frames
    ''' built for sending use at most indexes 0 to 10.
    ''' </summary>
    Dim Rxdata(32) As Byte                                              'シリアル受診データ(IC910)
    Dim Txdata(32) As Byte                                              '　　　〃　　送信データ(IC910)
    Dim RxdataC As String = ""                                          'シリアル受診データ(798)
    Dim TxdataC As String = ""                                          '　　　〃　　送信データ(798)
    ''' <summary>
    ''' Frequency as a digit string, set by every frequency read. WorkButton or FixTxButton then
    ''' rewrite it to the base frequency the tick works from.
    ''' </summary>
    Dim mainFreq As String = ""                                         '本体の周波数
    Dim Mode As String = ""                                             '現在のモード
    ''' <summary>
    ''' Holds the frame length to send first; MakeData then turns it into the byte count to read
    ''' back.
    ''' </summary>
    Dim dataNumber As Integer = 0                                       '送信データ数
    ''' <summary>
    ''' Selects the protocol branch in MakeData; only the radio menu items change it, and they close
    ''' the port first when CIV is on.
    ''' </summary>
    Dim TrxName As String = "IC-910"                                    '現在の制御無線機名
    ''' <summary>
    ''' Name of the radio on SerialPort2. Empty means there is no second radio, so ModeDataTransf
    ''' sends both sides through SerialPort1, and CIVButton leaves SerialPort2 alone.
    ''' </summary>
    Dim Trx2Name As String = ""                                         '現在の制御無線機(受信側)名
    ''' <summary>
    ''' Either REV or NOR, from the satellite's Transponder key. It sets the sign of mainFreq in the
    ''' tick's uplink formula and chooses LSB or USB for the uplink in SSB.
    ''' </summary>
    Dim modeTP As String = "REV"                                        '呼び出される衛星のデータから呼び出し
    ''' <summary>
    ''' Default INI path under the user's Documents folder; Load replaces it with a path saved by
    ''' the INI-path menu item.
    ''' </summary>
    Dim satIniPass As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\BELVIZA\TALNETIA\SatData.ini"

    Public Declare Ansi Function timeGetTime Lib "winmm.dll" () As Integer
#End Region


#Region "フォームオブジェクトとソフトの動作"

    'Dveider１　終了ボタンオペレーション
    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        'フォームオブジェクトを閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form can be closed here as well as from the menu, and both routes run
    ''' satControl_FormClosing.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object,
                               ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Saves the window position and both port names to the INI file. If the first port is open, it
    ''' then switches tone and satellite mode off on the radio before closing the ports. The file
    ''' written is satIniPass as it stands, so after a path change it is the newly chosen file.
    ''' </summary>
    Private Sub satControl_FormClosing(ByVal sender As System.Object,
                                         ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim P As System.Drawing.Point

        'フォームの位置を取得して記録
        P = Me.Location
        ' The numbers pass through the Win32 profile call as text; Load reads them back with Val
        ' and uses 50 when they are missing.
        WritePrivateProfileString("SATControl", "Lx", P.X, satIniPass)
        WritePrivateProfileString("SATControl", "Ly", P.Y, satIniPass)

        'コンボボックスの選択を記録
        WritePrivateProfileString("Sat", "ComPort2", Com2ComboBox.Text, satIniPass)
        WritePrivateProfileString("Sat", "ComPort1", ComboBox1.Text, satIniPass)

        'シリアルポートを閉じる
        If SerialPort1.IsOpen = True Then
            ' On the binary-frame radio, the SUB and MAIN selections around the off commands leave
            ' the main side selected when the port closes; the text-command branch below stops on
            ' SUB.
            If TrxName = "IC-910" Then
                MakeData("SUB")
                MakeData("ToneOFF")
                MakeData("SAToff")
                MakeData("MAIN")
            ElseIf TrxName = "TS-790" Then
                MakeData("SUB")
                MakeData("ToneOFF")
            End If

            SerialPort1.Close()
        End If

        ' Closed without sending anything to the second radio.
        If SerialPort2.IsOpen = True Then SerialPort2.Close()


    End Sub


    ''' <summary>
    ''' Prepares the form before any port is opened. It picks the INI path, fills both port lists
    ''' and reselects a saved port if it is still present, then sets the first port's serial
    ''' parameters, shows the current satellite and restores the window position. The frequency and
    ''' mode controls stay disabled until CIV is pressed, but Timer1 starts at once so the satellite
    ''' data updates.
    ''' </summary>
    Private Sub satControl_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Dim myPortName As String                            'コントロールしている科目(1)
        Dim Flagcom As Boolean = False                      '初期設定用のフラグ
        Dim P As New System.Drawing.Point                   'フォームの表示位置
        Dim savedPortName As String
        Dim com2PortName As String

        ' A path saved from the INI-path menu item takes precedence over the default under
        ' Documents.
        If My.Settings.satIniPass <> "" Then satIniPass = My.Settings.satIniPass
        '周波数中継用のRxバッファー数のセット
        savedPortName = IniFileRead("Sat", "ComPort1", "", satIniPass)
        com2PortName = ""
        i = 0
        While i <= 32
            Rxdata(i) = 0
            i = i + 1
        End While

        'シリアルポート取得
        For Each myPortName In My.Computer.Ports.SerialPortNames
            ComboBox1.Items.Add(myPortName)
            ' An empty saved name matches nothing, so the first port in sorted order is picked
            ' instead.
            If savedPortName.Length > 0 Then
                If myPortName = savedPortName Then
                    Flagcom = True                          '一致していればコントロールしている科目の初期設定は不要
                End If
            End If
        Next
        ' Sorting is switched on after the items are added, so SelectedIndex 0 below is the lowest
        ' name in sorted order.
        ComboBox1.Sorted = True
        If Flagcom Then
            SerialPort1.PortName = savedPortName
            ComboBox1.Text = savedPortName
        Else
            If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        End If

        ' These settings suit the binary-frame radio, which TrxName names by default; the
        ' text-command menu item later changes baud rate, stop bits and line ending.
        SerialPort1.Encoding = System.Text.Encoding.UTF8
        SerialPort1.BaudRate = 19200
        SerialPort1.StopBits = System.IO.Ports.StopBits.One
        SerialPort1.NewLine = &HFD

        '初期設定。変数satNameは現在の衛星名
        satName = GetSetting("SatAuthor", "CALSAT32", "Satellite", "")
        ' Text10 is the running total of Plus/Minus steps and starts at 0 for each session.
        Text10.Text = 0
        Text1.Text = satName
        Text5.Text = GetSetting("SatAuthor", "CALSAT32", "RangeRate", "")
        Text2.Text = IniFileRead(satName, "Beacon", "", satIniPass)
        Text3.Text = IniFileRead(satName, "Uplink", "", satIniPass)
        Text4.Text = IniFileRead(satName, "Downlink", "", satIniPass)
        ' 不明 marks a missing frequency; the tick, FreqButton and the Work buttons test for it
        ' before converting these boxes to numbers.
        If Text3.Text = "" Then Text3.Text = "不明"
        If Text4.Text = "" Then Text4.Text = "不明"
        ' 補正停止中 stays in Text8 and Text9 while correction is off; WorkButton and FixTxButton write
        ' it back when they are switched off.
        Text8.Text = "補正停止中"
        Text9.Text = "補正停止中"
        FreqButton.Enabled = False
        WorkButton.Enabled = False
        FixTxButton.Enabled = False
        VarRxButton.Enabled = False
        ModeComboBox.Enabled = False
        Label10.Enabled = False
        Timer1.Enabled = True
        Me.Text = "TALNETIA for " & TrxName & "          " & Version


        '２つめのシリアルポート関連
        savedPortName = IniFileRead("Sat", "ComPort2", "", satIniPass)
        Flagcom = False                         '初期設定用のフラグ
        '科目を取得
        For Each com2PortName In My.Computer.Ports.SerialPortNames
            Com2ComboBox.Items.Add(com2PortName)
            If savedPortName.Length > 0 Then
                If com2PortName = savedPortName Then
                    Flagcom = True                          '一致していればコントロールしている科目の初期設定は不要
                End If
            End If
        Next
        If Flagcom = True Then
            SerialPort2.PortName = savedPortName
            Com2ComboBox.Text = savedPortName
        Else
            If Com2ComboBox.Items.Count > 0 Then Com2ComboBox.SelectedIndex = 0
        End If

        SerialPort2.Encoding = System.Text.Encoding.UTF8
        ' The first entry, selected below, is the default second radio; StartButton copies the
        ' selection into Trx2Name.
        Trx2ComboBox.Items.Add("K-3")
        Trx2ComboBox.Items.Add("IC-756")
        Trx2ComboBox.Items.Add("IC-756PRO2")
        Trx2ComboBox.Text = Trx2ComboBox.Items(0)
        QsoButton.BackColor = Color.Salmon
        SatOnButton.Enabled = False
        QsoButton.Enabled = False


        ' Val turns a missing or non-numeric entry into 0 rather than failing, so a bad INI entry
        ' places the window at the screen edge instead of stopping Load.
        P.X = Val(IniFileRead("SATControl", "Lx", "50", satIniPass))
        P.Y = Val(IniFileRead("SATControl", "Ly", "50", satIniPass))
        Me.Location = P

        CIVButton.Focus()

    End Sub
#End Region


#Region "アクションコンディション"
    ''' <summary>
    ''' Runs on each Timer1 interval. It refreshes the satellite data from the registry and
    ''' recomputes both Doppler corrections; while WORK or fixed transmit is on, it also derives
    ''' Text8 and Text9 from mainFreq and sends them when they have moved by more than changeT.
    ''' MakeData busy-waits for more than 100 ms per command on the binary-frame radio, so a tick
    ''' that sends several commands blocks the form for that long.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Dim C As Integer = 299792458                                '光速


        'ラングレートの取得と表示
        satName = GetSetting("SatAuthor", "CALSAT32", "Satellite", "")         '衛星名の取得
        Text1.Text = satName
        Text5.Text = GetSetting("SatAuthor", "CALSAT32", "RangeRate", "")      'ラングレートの取得と表示
        ' Val makes a blank or non-numeric elevation 0.0, which shows grey like a satellite below
        ' the horizon.
        EleTextBox.Text = Format(Val(GetSetting("SatAuthor", "CALSAT32", "Elevation", "")), "0.0")
        If Val(EleTextBox.Text) > 0 Then
            EleTextBox.BackColor = Color.LightSalmon
        Else
            EleTextBox.BackColor = Color.LightGray
        End If

        '送信補正
        If Text3.Text <> "不明" Then
            ' Text6 is the uplink correction f·(sqrt((1−v/c)/(1+v/c))−1), where v is the range
            ' rate in Text5 in the units of C. Example: an uplink of 145900000 and a range rate of
            ' 5000 give v/c ≈ 0.00001668, so the shift is ≈ −2433.35 and Int floors it to −2434; a
            ' negative range rate gives a positive value. Text7 below applies the same formula to
            ' the downlink.
            Text6.Text = CStr(Int(-(CDbl(Text3.Text) - CDbl(Text3.Text) * Math.Sqrt((CDec(1 - (CDec(Text5.Text) / C)) /
                                                                      (1 + (CDec(Text5.Text) / C)))))))
        End If
        If Text4.Text <> "不明" Then
            Text7.Text = CStr(Int(-(CDbl(Text4.Text) - CDbl(Text4.Text) * Math.Sqrt((CDec(1 - (CDec(Text5.Text) / C)) /
                                                                      (1 + (CDec(Text5.Text) / C)))))))
        End If

        ' Nothing below runs until WORK or fixed transmit is on, so mainFreq has been set from a
        ' read before it is used.
        If FlgWork Then
            If Mode = "SSB" Or Mode = "CW" Then
                ' In fixed transmit, mainFreq already contains the starting Text6 (see
                ' FixTxButton), so the uplink in Text9 depends only on mainFreq and stays put
                ' while Text8 follows Text7 − Text6. Example: mainFreq 145907566, Text7 500 and
                ' Text6 −2434 give Text8 = 145910500.
                If flgFixTxMode Then
                    Text8.Text = Int(mainFreq) + Int(Text7.Text) - Int(Text6.Text)
                    ' On a REV transponder, uplink = uplink centre + downlink centre − receive, so
                    ' tuning the receive side up moves the transmit side down; NOR moves both in
                    ' the same direction.
                    If modeTP = "REV" Then
                        Text9.Text = Int(Text3.Text) + Int(Text4.Text) - Int(mainFreq)
                    ElseIf modeTP = "NOR" Then
                        Text9.Text = Int(Text3.Text) - Int(Text4.Text) + Int(mainFreq)
                    End If
                ElseIf flgVarRxMode Then
                    ' Variable receive leaves Text8 at the frequency read from the radio; only the
                    ' uplink carries the −Text6 term.
                    Text8.Text = Int(mainFreq)
                    If modeTP = "REV" Then
                        Text9.Text = Int(Text3.Text) + Int(Text4.Text) - Int(mainFreq) - Int(Text6.Text)
                    ElseIf modeTP = "NOR" Then
                        Text9.Text = Int(Text3.Text) - Int(Text4.Text) + Int(mainFreq) - Int(Text6.Text)
                    End If
                Else
                    ' Example on REV with uplink 435000000, downlink 145900000, mainFreq
                    ' 145910000, Text7 500 and Text6 −2434: Text8 = 145910500 and Text9 =
                    ' 435000000 + 145900000 − 145910000 + 2434 = 434992434. The nine-digit format
                    ' suits MakeData, which slices the text by digit positions without padding it.
                    Text8.Text = Format(Int(mainFreq) + Int(Text7.Text), "000000000")
                    If modeTP = "REV" Then
                        Text9.Text = Int(Text3.Text) + Int(Text4.Text) - Int(mainFreq) - Int(Text6.Text)
                    ElseIf modeTP = "NOR" Then
                        Text9.Text = Int(Text3.Text) - Int(Text4.Text) + Int(mainFreq) - Int(Text6.Text)
                    End If
                End If
            ElseIf Mode = "Beacon" Then
                Text8.Text = Int(Text2.Text) + Int(Text7.Text)
                Text9.Text = "-----"
            Else
                Text8.Text = Int(Text4.Text) + Int(Text7.Text)
                Text9.Text = Int(Text3.Text) - Int(Text6.Text)
            End If


            '送信の介入
            Select Case TrxName
                Case "IC-910"
                    changeT = 0
                Case "TS-790"
                    If Mode = "CW" Or Mode = "SSB" Then
                        changeT = 50
                    Else
                        changeT = 500
                    End If
            End Select

            ' Sending is gated on the receive frequency, and in variable receive, where Text8 stays
            ' at mainFreq, on the uplink as well.
            If Mode <> "Beacon" Then
                '無線機関連
                If Math.Abs(oldText8 - CInt(Text8.Text)) > changeT Or (flgVarRxMode And Math.Abs(oldText9 - CInt(Text9.Text)) > changeT) Then
                    '周波数超過
                    If Text9.Text <> "不明" Then
                        ' At or above 144000000 Hz the uplink goes to the side selected by SUB on
                        ' SerialPort1; below that it goes to the second radio through MakeData2.
                        If CInt(Text9.Text) >= 144000000 Then
                            MakeData("SUB")
                            MakeData("fSUB")
                        Else
                            MakeData2("fSUB")
                        End If
                        '表示ボックスに表示
                        oldText9 = CInt(Text9.Text)
                    End If

                    If Text8.Text <> "不明" Then
                        If CInt(Text8.Text) >= 144000000 Then
                            ' In variable receive only MAIN is selected, so the radio's receive
                            ' frequency is not written.
                            If flgVarRxMode = True Then
                                MakeData("MAIN")
                            Else
                                MakeData("MAIN")
                                MakeData("fMAIN")
                            End If
                        Else
                            ' In variable receive, a receive frequency below 144 MHz sends nothing
                            ' to the second radio.
                            If flgVarRxMode <> True Then
                                MakeData2("fMAIN")
                            End If
                        End If
                        oldText8 = CInt(Text8.Text)
                    End If
                End If
            Else
                ' Beacon mode sends on every tick without comparing against changeT, and it does
                ' not update oldText8.
                If Mode = "Beacon" Then
                    If CInt(Text8.Text) >= 144000000 Then
                        If flgVarRxMode = True Then
                            MakeData("MAIN")
                        Else
                            MakeData("MAIN")
                            MakeData("fMAIN")
                        End If
                    Else
                        If flgVarRxMode <> True Then
                            MakeData2("fMAIN")
                        End If
                    End If
                End If
            End If
        End If

        '時計表示
        Dim 日時 = Now()
        ' The clock is refreshed on every tick, even while WORK is off.
        txtDateTime.Text = Format(日時, "yyyy/MM/dd  HH:mm:ss")
    End Sub


    '衛星表示が変更された時の処理
    Private Sub SatTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        ' Reloads everything tied to the satellite after the tick writes a new name into Text1: it
        ' turns FREQ off, reloads the frequencies, chooses the port layout by downlink band and
        ' rebuilds the mode list. If the downlink is missing it stops early, keeping modeTP, the
        ' port layout and the mode list from the previous satellite.
        ToneGroupBox.Visible = False
        ' PerformClick toggles, so this turns FREQ off and, through FreqButton, WORK and fixed
        ' transmit too.
        If FlgFreq = True Then FreqButton.PerformClick()

        'biconやSSB関連表示の初期化
        Text2.Text = IniFileRead(satName, "Beacon", "", satIniPass)   'ファイル"Satdata.ini"に格納したビーコン周波数を読み込む
        Text3.Text = IniFileRead(satName, "Uplink", "", satIniPass)
        Text4.Text = IniFileRead(satName, "Downlink", "", satIniPass)
        If Text3.Text = "" Then Text3.Text = "不明"
        If Text4.Text = "" Then
            Text4.Text = "不明"
            Exit Sub
        End If

        'フラグを記録しておく
        modeTP = IniFileRead(satName, "Transponder", "", satIniPass)
        ' A satellite without a Transponder key is treated as REV.
        If modeTP = "" Then modeTP = "REV"

        'モード毎の設定
        If CInt(Text4.Text) < 144000000 Then
            If FlgCIV = True Then CIVButton.PerformClick()
            Com2GroupBox.Visible = True
            CIVButton.Enabled = False
            FreqButton.Enabled = False
        Else
            If FlgCIV = True Then CIVButton.PerformClick()
            Com2GroupBox.Visible = False
            CIVButton.Enabled = True
            ' At or above 144 MHz both sides run on the first radio, so any second radio is
            ' dropped.
            Trx2Name = ""
        End If

        '表示モードの初期化
        ModeComboBox.Items.Clear()
        Mode = IniFileRead(satName, "Mode", "", satIniPass)

        If Mode = "SSB" Then
            ModeComboBox.Text = "SSB"
            ModeComboBox.Items.Add("CW")
            ModeComboBox.Items.Add("SSB")

        ElseIf Mode = "FM" Then
            ModeComboBox.Text = "FM"
            ModeComboBox.Items.Add("FM")
            If IniFileRead(satName, "SatOn", "", satIniPass) <> "" Then
                ' Tone values are stored in tenths of a hertz, so 885 is shown as 88.5Hz.
                ToneGroupBox.Text = Format(CInt(IniFileRead(satName, "Tone", "", satIniPass)) / 10, "###.0") & "Hz"
                ToneGroupBox.Visible = True
            End If

        End If

        ModeComboBox.Text = Mode
        ' Mode is used as scratch space for the next two reads and is restored from the combo box
        ' text at the end.
        Mode = IniFileRead(satName, "Mode2", "", satIniPass)        'データファイルからサブメニューを取得
        If Mode <> "" Then ModeComboBox.Items.Add(Mode)
        Mode = IniFileRead(satName, "Beacon", "", satIniPass)       'データファイルのビーコン表記に一致
        If Mode <> "" Then ModeComboBox.Items.Add("Beacon")

        Mode = ModeComboBox.Text
    End Sub


    ''' <summary>
    ''' Applies a new mode choice. FM2 loads the alternative frequency pair, and FM reloads the main
    ''' pair with the Plus/Minus total added to the downlink. For FM, FM2 or Beacon it also turns
    ''' FREQ off, so the radio is retuned when FREQ is pressed again. The new mode is sent at once
    ''' when the first port is open.
    ''' </summary>
    Private Sub ModeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeComboBox.SelectedIndexChanged
        Dim oldMode As String

        oldMode = Mode
        Mode = ModeComboBox.Text
        If Mode = "FM2" Then
            Text3.Text = IniFileRead(satName, "Uplink2", "", satIniPass)
            Text4.Text = IniFileRead(satName, "Downlink2", "", satIniPass)
            If FlgFreq = True Then FreqButton.PerformClick()
        ElseIf Mode = "FM" Then
            ' FM adds the Plus/Minus total in Text10 to the downlink, which Plus/Minus step in FM.
            Text3.Text = Int(IniFileRead(satName, "Uplink", "", satIniPass))
            Text4.Text = Int(IniFileRead(satName, "Downlink", "", satIniPass)) + Int(Text10.Text)
            If FlgFreq = True Then FreqButton.PerformClick()
        End If

        ' An FM2 satellite without Uplink2 or Downlink2 keys ends up marked 不明 here.
        If Text3.Text = "" Then Text3.Text = "不明"
        If Text4.Text = "" Then Text4.Text = "不明"

        If FlgFreq = True Then
            If Mode = "Beacon" Then
                FreqButton.PerformClick()
            End If
        End If

        ' Sent immediately while the port is open; with the port closed, the mode is sent when
        ' FREQ is turned on.
        If SerialPort1.IsOpen = True Then ModeDataTransf()

    End Sub

    ''' <summary>
    ''' Sends the operating mode to both sides with Timer1 held off meanwhile. No value is assigned
    ''' to its result, so it returns 0.
    ''' </summary>
    Private Function ModeDataTransf() As Integer
        Timer1.Enabled = False

        Select Case Mode
            Case "CW"
                MakeData("SUB")
                MakeData("CW")
                If Trx2Name = "" Then
                    MakeData("MAIN")
                    MakeData("CW")
                Else
                    MakeData2("CW")
                End If
            ' The uplink sideband follows the transponder, LSB on REV and USB on NOR, while the
            ' downlink is USB in both cases.
            Case "SSB"
                MakeData("SUB")
                If modeTP = "REV" Then
                    MakeData("LSB")
                Else
                    MakeData("USB")
                End If
                If Trx2Name = "" Then
                    MakeData("MAIN")
                    MakeData("USB")
                Else
                    MakeData2("USB")
                End If
            ' For FM the INI Tone value is also sent to the uplink side when the satellite has
            ' one.
            Case "FM", "FM2"
                MakeData("SUB")
                MakeData("FM")
                If Trx2Name = "" Then
                    MakeData("MAIN")
                    MakeData("FM")
                Else
                    MakeData2("FM")
                End If

                'トーンの設定
                Freq = IniFileRead(satName, "Tone", "", satIniPass)
                If Freq <> "" Then
                    ' Only the text-command branch selects MAIN again after the tone commands; the
                    ' binary branch is left on SUB.
                    If TrxName = "TS-790" Then
                        MakeData("SUB")
                        MakeData("ToneON")
                        MakeData("Tone")
                        MakeData("MAIN")
                    Else
                        MakeData("SUB")
                        MakeData("ToneON")
                        MakeData("Tone")
                    End If
                End If
            ' Beacon sets only the receive side, to CW.
            Case "Beacon"
                If Trx2Name = "" Then
                    MakeData("MAIN")
                    MakeData("CW")
                Else
                    MakeData2("CW")
                End If
        End Select

        ' MakeData has already re-enabled Timer1 after each command; this line matters when no
        ' case matched and nothing was sent.
        Timer1.Enabled = True

    End Function

    ''' <summary>
    ''' Turns fixed-transmit correction on or off. When on, it reads the receive radio's frequency
    ''' and stores in mainFreq the read value minus Text7 plus Text6, the base the tick uses for
    ''' fixed transmit; Plus and Minus become enabled only after a successful read. When off, it
    ''' resets the correction boxes, turns variable receive off and re-enables WORK. In Beacon mode
    ''' it returns as soon as the flags are set, without reading.
    ''' </summary>
    Private Sub FixTxButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixTxButton.Click
        ' Both flags flip together, so the tick's FlgWork test also covers fixed transmit.
        flgFixTxMode = Not flgFixTxMode
        FlgWork = Not FlgWork
        Timer1.Enabled = False
        If flgFixTxMode = True Then
            WorkButton.Enabled = False
            FixTxButton.BackColor = Color.LightSalmon
            ModeComboBox.Enabled = False
            If Mode = "CW" Or Mode = "SSB" Then
                VarRxButton.Enabled = True
            End If

            If Mode = "Beacon" Then
                Timer1.Enabled = True
                Exit Sub
            ElseIf Mode = "FM" Or Mode = "FM2" Then
            Else
            End If
        Else
            FixTxButton.BackColor = Color.GreenYellow
            Text8.Text = "補正停止中"
            Text9.Text = "補正停止中"
            ModeComboBox.Enabled = True
            If flgVarRxMode = True Then
                VarRxButton.PerformClick()
            End If
            VarRxButton.Enabled = False
            WorkButton.Enabled = True
            Timer1.Enabled = True
            Exit Sub
        End If

        ' Nothing is read when the downlink is unknown, so mainFreq keeps whatever it held before.
        If Text4.Text <> "不明" Then
            If CInt(Text4.Text) >= 144000000 Then
                MakeData("MAIN")
                ' A nonzero result means the read failed, so mainFreq is not rebuilt and
                ' Plus/Minus stay disabled.
                If MakeData("RFREQ") Then
                    Timer1.Enabled = True
                    Exit Sub
                End If
                ' Subtracting gives a number, Str turns it back into text, and adding Int(Text6)
                ' to that text is numeric again. Example: a read of 145910500 with Text7 500 and
                ' Text6 −2434 gives 145907566.
                mainFreq = Trim(Str(Int(mainFreq) - Int(Text7.Text))) + Int(Text6.Text)
            Else
                If MakeData2("RFREQ") Then
                    Timer1.Enabled = True
                    Exit Sub
                End If
                mainFreq = Trim(Str(Int(mainFreq) - Int(Text7.Text))) + Int(Text6.Text)
            End If
        End If

        Timer1.Enabled = True

        PulusButton.Enabled = True
        MinusButton.Enabled = True
        Label11.Enabled = True
        Text10.Enabled = True
    End Sub

    ''' <summary>
    ''' Turns WORK on or off in the same way as FixTxButton, except that the base stored in mainFreq
    ''' is the read frequency minus Text7, which is the nominal downlink the operator is tuned to.
    ''' </summary>
    Private Sub WorkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkButton.Click
        Timer1.Enabled = False
        FlgWork = Not FlgWork
        If FlgWork = True Then
            FixTxButton.Enabled = False
            WorkButton.BackColor = Color.LightSalmon
            ModeComboBox.Enabled = False
            If Mode = "CW" Or Mode = "SSB" Then
                VarRxButton.Enabled = True
            End If

            If Mode = "Beacon" Then
                Timer1.Enabled = True
                Exit Sub
            ElseIf Mode = "FM" Or Mode = "FM2" Then   'ノーマル処理系
            Else
            End If
        Else
            WorkButton.BackColor = Color.GreenYellow
            Text8.Text = "補正停止中"
            Text9.Text = "補正停止中"
            ModeComboBox.Enabled = True
            If flgVarRxMode = True Then
                VarRxButton.PerformClick()
            End If
            VarRxButton.Enabled = False
            FixTxButton.Enabled = True
            Timer1.Enabled = True
            Exit Sub
        End If

        If Text4.Text <> "不明" Then
            If CInt(Text4.Text) >= 144000000 Then
                MakeData("MAIN")
                If MakeData("RFREQ") Then
                    Timer1.Enabled = True
                    Exit Sub
                End If
                ' A read of 145910500 with Text7 500 leaves mainFreq = 145910000; the tick turns
                ' it back into a receive frequency by adding the current Text7.
                mainFreq = Trim(Str(Int(mainFreq) - Int(Text7.Text)))
            Else
                If MakeData2("RFREQ") Then
                    Timer1.Enabled = True
                    Exit Sub
                End If
                mainFreq = Trim(Str(Int(mainFreq) - Int(Text7.Text)))
            End If
        End If

        Timer1.Enabled = True

        PulusButton.Enabled = True
        MinusButton.Enabled = True
        Label11.Enabled = True
        Text10.Enabled = True
    End Sub

    ''' <summary>
    ''' Turns frequency control on or off. When on, it enables WORK, fixed transmit (SSB/CW only)
    ''' and the tone buttons, switches the binary-frame radio into satellite mode, reads each side's
    ''' current frequency, sends the mode and then tunes both sides to the INI centre frequencies or
    ''' the beacon. When off, it first turns WORK and fixed transmit off, then switches tone and
    ''' satellite mode off.
    ''' </summary>
    Private Sub FreqButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqButton.Click
        Dim i As Integer        '繰り返し変数

        FlgFreq = Not FlgFreq
        Timer1.Enabled = False
        If FlgFreq = True Then

            FreqButton.BackColor = Color.LightSalmon
            WorkButton.Enabled = True
            If Mode = "SSB" Or Mode = "CW" Then
                FixTxButton.Enabled = True
            End If
            SatOnButton.Enabled = True
            QsoButton.Enabled = True
        Else                'データ出力をストップ
            ' These PerformClick calls toggle, so each one runs only when its flag is on.
            If FlgWork = True Then WorkButton.PerformClick()
            If flgFixTxMode = True Then FixTxButton.PerformClick()
            FreqButton.BackColor = Color.GreenYellow
            WorkButton.Enabled = False
            FixTxButton.Enabled = False
            SatOnButton.Enabled = False
            QsoButton.Enabled = False

            ' These commands go to the first radio only, whether or not a second radio is
            ' attached.
            MakeData("MAIN")
            MakeData("ToneOFF")
            If TrxName = "IC-910" Then
                MakeData("SAToff")
            End If
            Timer1.Enabled = True
            Exit Sub
        End If


        If TrxName = "IC-910" Then
            ' If the satellite-mode command fails, the handler returns before any frequency is
            ' read.
            If MakeData("SAT") Then
                Timer1.Enabled = True
                Exit Sub
            End If
        End If


        Mode = ModeComboBox.Text

        '無線機のモードが変更された場合、送信周波数階を取得する
        If Text4.Text <> "不明" Then
            If CInt(Text4.Text) >= 144000000 Then
                If TrxName = "IC-910" Then
                    MakeData("MAIN")
                    i = MakeData("RFREQ")
                    If i > 0 Then
                        FlgFreq = Not FlgFreq
                        FreqButton.PerformClick()
                        Exit Sub
                    End If
                    ' Compares the first two digits of the frequency read with those of the
                    ' target. A mismatch, such as 43 from a 435 MHz read against 14 for 145 MHz,
                    ' sends the MS command.
                    If Int(Strings.Left(mainFreq, 2)) <> Int(Strings.Left(CStr(CInt(Text4.Text)), 2)) Then
                        MakeData("MS")
                    End If
                End If
            Else
                i = MakeData2("RFREQ")
                If i > 0 Then
                    FlgFreq = Not FlgFreq
                    FreqButton.PerformClick()
                    Exit Sub
                Else
                End If
            End If
        End If

        If Text3.Text <> "不明" Then
            If CInt(Text3.Text) >= 144000000 Then
                If TrxName = "IC-910" Then
                    MakeData("SUB")
                    i = MakeData("RFREQ")
                    If i > 0 Then
                        FlgFreq = Not FlgFreq
                        FreqButton.PerformClick()
                        Exit Sub
                    End If
                    If Int(Strings.Left(mainFreq, 2)) <> Int(Strings.Left(CStr(CInt(Text3.Text)), 2)) Then
                        MakeData("MS")
                    End If
                End If
            Else
                i = MakeData2("RFREQ")
                If i > 0 Then
                    FlgFreq = Not FlgFreq
                    FreqButton.PerformClick()
                    Exit Sub
                Else
                End If
            End If
        End If

        ' The mode is sent after the reads and before the frequencies, and Mode was refreshed from
        ' the combo box just above.
        ModeDataTransf()

        '送信周波数の設定
        If Text3.Text <> "不明" Then
            If CInt(Text3.Text) >= 144000000 Then
                MakeData("SUB")
                If Mode = "FM2" Then
                    MakeData("SUBFREQ2")
                Else
                    MakeData("SUBFREQ")
                End If
            End If
        End If

        If Text4.Text <> "不明" Then
            If CInt(Text4.Text) >= 144000000 Then
                MakeData("MAIN")
                If Mode = "FM2" Then
                    MakeData("MAINFREQ2")
                Else
                    MakeData("MAINFREQ")
                End If
                ' Beacon replaces the downlink just set with the beacon frequency and skips the
                ' check below.
                If Mode = "Beacon" Then
                    MakeData("Beacon")
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Else
                MakeData2("MAIN")
                If Mode = "FM2" Then
                    MakeData2("MAINFREQ2")
                Else
                    MakeData2("MAINFREQ")
                End If
                If Mode = "Beacon" Then
                    MakeData2("Beacon")
                    Timer1.Enabled = True
                    Exit Sub
                End If
            End If

        End If

        ' Without both frequencies the tick cannot compute Text8 and Text9, so WORK and fixed
        ' transmit stay disabled.
        If Text3.Text = "不明" Or Text4.Text = "不明" Then
            WorkButton.Enabled = False
            FixTxButton.Enabled = False
            Timer1.Enabled = True
            Exit Sub
        End If

        Timer1.Enabled = True

    End Sub


    ''' <summary>
    ''' Opens or closes the serial ports. SerialPort2 is opened only when Trx2Name is set, so
    ''' StartButton has to run before CIV for a second radio. Turning CIV off turns FREQ off first.
    ''' </summary>
    Private Sub CIVButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CIVButton.Click
        FlgCIV = Not FlgCIV
        Try
            If FlgCIV = True Then
                SerialPort1.Open()
                CIVButton.BackColor = Color.LightSalmon
                ComboBox1.Enabled = False
                FreqButton.Enabled = True
                If Not (Trx2Name = "") Then SerialPort2.Open()
                ModeComboBox.Enabled = True
                Label10.Enabled = True
            Else
                If FlgFreq = True Then FreqButton.PerformClick()
                CIVButton.BackColor = Color.GreenYellow
                ComboBox1.Enabled = True
                SerialPort1.Close()
                FreqButton.Enabled = False
                ModeComboBox.Enabled = False
                Label10.Enabled = False
                If Not (Trx2Name = "") Then SerialPort2.Close()
            End If
        Catch ex As Exception
            MsgBox("ポートが開けません", vbCritical)
            ' After a failure the flag is set from SerialPort1's actual state, so the next press
            ' acts on that state.
            FlgCIV = SerialPort1.IsOpen
        End Try
    End Sub
#End Region


#Region "トランシーバーのコントロールルーチン"
    '第一のシリアルポートによるデータ送受信
    ' Txdata⁽²⁾～送信データ配列②
    ' Rxdata⁽ ⁾～受信データ配列
    '　①ＣＩＶ（５～ＦＤ）＋22H | 27H （[22,27]＋[66,67]+[01,00]） | [xx,xx] | [FD] 'TS-790はぷらす

    Private Function MakeData(ByVal Command As String) As Integer
        ' Builds and sends one command to the radio on SerialPort1; for RFREQ it also reads the
        ' frequency back into mainFreq. It returns 0 on success, 1 when the port buffers cannot be
        ' cleared and 2 when writing or reading fails, and callers treat any nonzero value as
        ' failure. It blocks the form during its delay and, on the success path, leaves Timer1
        ' enabled whatever the caller had set.
        Dim cmd As String = ""
        Dim frameLength As Integer
        Dim j As Integer

        If TrxName = "IC-910" Then
            ' Each frame starts with these four fixed bytes. Rxdata and Txdata from index 4 up to
            ' 16 are cleared before the command bytes are filled in.
            Txdata(0) = &HFE
            Txdata(1) = &HFE
            Txdata(2) = &H60
            Txdata(3) = &HE0

            'Rxdataの処理
            i = 0
            Do While i <= 16
                Rxdata(i) = 0
                i = i + 1
            Loop
            i = 4
            Do While i <= 16
                Txdata(i) = &H0
                i = i + 1
            Loop

            ' Fixed commands fill bytes from index 4 onward and end with &HFD, and dataNumber is
            ' the frame length. Commands that carry a value only set cmd here and are framed
            ' below.
            Select Case Command
                Case "MS"           'メーカー設定
                    Txdata(4) = &H7
                    Txdata(5) = &HB0
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "RFREQ"        '送信データはFを読み込みBにセット、送信データ数は６、受信データ数は11
                    Txdata(4) = &H3
                    Txdata(5) = &HFD
                    dataNumber = 6
                Case "MAIN"
                    Txdata(4) = &H7
                    Txdata(5) = &HD0
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "SUB"
                    Txdata(4) = &H7
                    Txdata(5) = &HD1
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "CW"
                    Txdata(4) = &H6
                    Txdata(5) = &H3
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "USB"
                    Txdata(4) = &H6
                    Txdata(5) = &H1
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "LSB"
                    Txdata(4) = &H6
                    Txdata(5) = &H0
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "FM"
                    Txdata(4) = &H6
                    Txdata(5) = &H5
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "SAT"
                    Txdata(4) = &H1A
                    Txdata(5) = &H7             'データ番号
                    Txdata(6) = &H1             'データ
                    Txdata(7) = &HFD
                    dataNumber = 8
                Case "SAToff"
                    Txdata(4) = &H1A
                    Txdata(5) = &H7             'データ番号
                    Txdata(6) = &H0             'データ
                    Txdata(7) = &HFD
                    dataNumber = 8
                Case "ToneON"
                    Txdata(4) = &H16
                    Txdata(5) = &H42             'データ番号
                    Txdata(6) = &H1             'データ
                    Txdata(7) = &HFD
                    dataNumber = 8
                Case "ToneOFF"
                    Txdata(4) = &H16
                    Txdata(5) = &H42             'データ番号
                    Txdata(6) = &H0             'データ
                    Txdata(7) = &HFD
                    dataNumber = 8
                Case "Tone"
                    ' On this branch the tone value is split as two pairs of digits, so a
                    ' four-digit value such as 0885 gives the bytes &H08 and &H85.
                    cmd = IniFileRead(satName, "Tone", "", satIniPass)
                Case "chTone"
                    cmd = IniFileRead(satName, "SatOn", "", satIniPass)
                Case "MAINFREQ"
                    cmd = IniFileRead(satName, "Downlink", "", satIniPass)
                Case "SUBFREQ"
                    cmd = IniFileRead(satName, "Uplink", "", satIniPass)
                Case "MAINFREQ2"
                    cmd = IniFileRead(satName, "Downlink2", "", satIniPass)
                Case "SUBFREQ2"
                    cmd = IniFileRead(satName, "Uplink2", "", satIniPass)
                Case "Beacon"
                    cmd = IniFileRead(satName, "Beacon", "", satIniPass)
                Case "fMAIN"
                    cmd = Text8.Text
                Case "fSUB"
                    cmd = Text9.Text
            End Select


            ' Frequencies go out as packed decimal, two digits per byte with the lowest digits
            ' first, and cmd is sliced as nine digits. For example, 435812345 gives &H45 &H23 &H81
            ' &H35 &H04. The &H prefix makes each digit pair parse as hexadecimal when it is
            ' stored in the Byte.
            If Command = "MAINFREQ" Or Command = "SUBFREQ" Or Command = "Beacon" Or Command = "SUBFREQ2" _
              Or Command = "MAINFREQ2" Or Command = "fMAIN" Or Command = "fSUB" Then
                Txdata(4) = &H5
                Txdata(5) = "&H" & CByte(Mid(cmd, 8, 2))
                Txdata(6) = "&H" & CByte(Mid(cmd, 6, 2))
                Txdata(7) = "&H" & CByte(Mid(cmd, 4, 2))
                Txdata(8) = "&H" & CByte(Mid(cmd, 2, 2))
                Txdata(9) = "&H" & CByte(Mid(cmd, 1, 1))
                Txdata(10) = &HFD
                dataNumber = 11
            ElseIf Command = "Tone" Or Command = "chTone" Then
                Txdata(4) = &H1B
                Txdata(5) = &H0
                Txdata(6) = "&H" & CByte(Mid(cmd, 1, 2))
                Txdata(7) = "&H" & CByte(Mid(cmd, 3, 2))
                Txdata(8) = &HFD
                dataNumber = 9
            End If


            ' Clearing the buffers throws when the port is not open, which ends the call with 1
            ' and Timer1 off.
            Try
                SerialPort1.DiscardInBuffer()
                SerialPort1.DiscardOutBuffer()
            Catch ex As Exception
                MsgBox("シリアルポートが見つかりません。", vbCritical)
                Timer1.Enabled = False

                Return 1
            End Try

            ' frameLength keeps the outgoing frame's length before dataNumber becomes the read
            ' length. Only the &H3 frame reads a reply, so the +6 on the other frames is never
            ' used for a read.
            frameLength = dataNumber
            If Txdata(4) = &H3 Then
                dataNumber = dataNumber + 11
            Else
                dataNumber = dataNumber + 6
            End If

            '送信処理 
            Timer1.Enabled = False
            Try
                If SerialPort1.IsOpen Then
                    For i = 0 To frameLength - 1
                        ' Writes one byte per call. When the port is closed nothing is written,
                        ' and the call still goes on to the delay and returns 0.
                        SerialPort1.Write(Txdata, i, 1)
                    Next i
                End If
            Catch ex As Exception
                MsgBox("IC-910の設定が出来ません。", vbCritical)
                Return 2
            End Try

            'コントロール設定
            '0.1秒の遅延
            Timer2.Enabled = True
            ' Spins until more than 100 ms have passed; the form processes no events during the
            ' wait.
            stopWatch = New Stopwatch()
            stopWatch.Start()
            Do
                If stopWatch.ElapsedMilliseconds > 100 Then Exit Do
            Loop
            stopWatch.Stop()
            Timer2.Enabled = False

            Timer1.Enabled = True


            '受信処理
            Try
                If Txdata(4) = &H3 Then
                    dataReceive = 0
                    ' Reads 17 bytes: the 6 of the request plus 11 more. The frequency comes from
                    ' indexes 15 down to 11, two hex digits each, so bytes 45 23 81 35 04 at
                    ' indexes 11 to 15 read back as 0435812345.
                    SerialPort1.Read(Rxdata, 0, dataNumber)
                    dataReceive = dataNumber
                    mainFreq = ""

                    For i = 15 To 11 Step -1
                        If Len(Hex(Rxdata(i))) < 2 Then
                            mainFreq = mainFreq & "0" & Hex(Rxdata(i))
                        Else
                            mainFreq = mainFreq & Hex(Rxdata(i))
                        End If
                    Next
                    ' CInt drops the leading zero, giving 435812345, and the result is stored back
                    ' as text.
                    mainFreq = CInt(mainFreq)

                End If
            Catch ex As Exception
                MsgBox("受信周波数が取得できません。", vbCritical)
                ' PerformClick toggles FREQ, so a failed read also changes the frequency-control
                ' state.
                FreqButton.PerformClick()
                Return 2
            End Try

            '第1のポートにより送受信:TS-790
        ElseIf TrxName = "TS-790" Then
            ' In the text-command branch, each command is a short string sent with WriteLine,
            ' which appends SerialPort1.NewLine.
            Select Case Command
                Case "RFREQ"        'A1C
                    TxdataC = "FA"
                Case "MAIN"
                    TxdataC = "DC1"
                Case "SUB"
                    TxdataC = "DC0"
                Case "CW"
                    TxdataC = "MD3"
                Case "USB"
                    TxdataC = "MD2"
                Case "LSB"
                    TxdataC = "MD1"
                Case "FM"
                    TxdataC = "MD4"
                Case "ToneON"
                    TxdataC = "TO1"
                Case "ToneOFF"
                    TxdataC = "TO0"
                Case "Tone", "chTone"                    'TS-790のトーン設定
                    ' The tone goes out as a two-digit position in ListBox1: the first item
                    ' starting with the integer tone text gives its index plus one, so the fourth
                    ' item becomes TN04, and no match falls back to 01.
                    cmd = IniFileRead(satName, If(Command = "chTone", "SatOn", "Tone"), "", satIniPass)
                    cmd = Int(cmd)
                    j = ListBox1.FindString(cmd)
                    If j <> -1 Then
                        cmd = Format(j + 1, "00")
                    Else
                        cmd = "01"
                    End If
                    TxdataC = "TN" & cmd
                Case "MAINFREQ"
                    cmd = IniFileRead(satName, "Downlink", "", satIniPass)
                Case "SUBFREQ"
                    cmd = IniFileRead(satName, "Uplink", "", satIniPass)
                Case "MAINFREQ2"
                    cmd = IniFileRead(satName, "Downlink2", "", satIniPass)
                Case "SUBFREQ2"
                    cmd = IniFileRead(satName, "Uplink2", "", satIniPass)
                Case "Beacon"
                    cmd = IniFileRead(satName, "Beacon", "", satIniPass)
                Case "fMAIN"
                    cmd = Text8.Text
                Case "fSUB"
                    cmd = Text9.Text

            End Select

            If Command = "MAINFREQ" Or Command = "SUBFREQ" Or Command = "Beacon" Or Command = "SUBFREQ2" _
               Or Command = "MAINFREQ2" Or Command = "fMAIN" Or Command = "fSUB" Then
                ' FA00 followed by the nine-digit frequency makes an eleven-digit field, so
                ' 435812345 becomes FA00435812345.
                TxdataC = "FA00" & cmd
            End If

            Try
                SerialPort1.DiscardInBuffer()
                SerialPort1.DiscardOutBuffer()
            Catch ex As Exception
                MsgBox("シリアルポートが見つかりません。", vbCritical)
                FreqButton.PerformClick()
                Return 1
            End Try

            Timer1.Enabled = False
            '送信処理
            Try
                If SerialPort1.IsOpen Then SerialPort1.WriteLine(TxdataC)
            Catch ex As Exception
                MsgBox("TS-790の設定が出来ません。", vbCritical)
                Return 2
            End Try

            'コントロール設定
            '0.01秒の遅延
            Timer2.Enabled = True
            ' Spins for just over 10 ms, a much shorter wait than in the binary branch.
            stopWatch = New System.Diagnostics.Stopwatch()
            stopWatch.Start()
            Do
                If stopWatch.ElapsedMilliseconds > 10 Then Exit Do
            Loop
            stopWatch.Stop()
            Timer2.Enabled = False

            Timer1.Enabled = True
            '受信処理
            Try
                ' Only the FA query reads a reply. ReadLine waits for the NewLine text, and
                ' characters 3 to 13 hold the frequency, so a reply of FA00435812345 gives
                ' 435812345.
                If TxdataC = "FA" Then
                    RxdataC = SerialPort1.ReadLine()
                    mainFreq = ""
                    mainFreq = CInt(Mid(RxdataC, 3, 11))
                End If
            Catch ex As Exception
                MsgBox("受信周波数が取得できません。", vbCritical)
                FreqButton.PerformClick()
                Return 2
            End Try

        End If
        ' A TrxName that matches neither branch sends nothing and still returns 0.
        Return 0
    End Function

    '第2のシリアルポートによるデータ送受信
    Private Function MakeData2(ByVal Command As String) As Integer
        ' Counterpart of MakeData for the second radio on SerialPort2, chosen by Trx2Name. Names
        ' whose first two letters pass the test below use the binary frame with a model-specific
        ' byte 2, two other names use text commands, and any other name sends nothing and returns
        ' 0. It has no SUB command, it writes the read frequency into the same mainFreq, and its
        ' return codes and timing match MakeData's.
        Dim cmd As String = ""
        Dim frameLength As Integer


        If Strings.Left(Trx2Name, 2) = "IC" Then
            ' A name not listed here leaves byte 2 at whatever the last MakeData or MakeData2 call
            ' stored in the shared Txdata.
            Select Case Trx2Name
                Case "IC-756"
                    Txdata(2) = &H50
                Case "IC-756PRO"
                    Txdata(2) = &H5C
                Case "IC-756PRO2"
                    Txdata(2) = &H64
            End Select

            Txdata(0) = &HFE
            Txdata(1) = &HFE
            Txdata(3) = &HE0

            'Rxdataの処理
            i = 0
            Do While i <= 16
                Rxdata(i) = 0
                i = i + 1
            Loop
            i = 4
            Do While i <= 16
                Txdata(i) = &H0
                i = i + 1
            Loop

            Select Case Command
                Case "RFREQ"        '送信データはFを読み込みBにセット、送信データ数は６、受信データ数は11
                    Txdata(4) = &H3
                    Txdata(5) = &HFD
                    dataNumber = 6
                Case "MAIN"
                    Txdata(4) = &H7
                    Txdata(5) = &HD0
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "CW"
                    Txdata(4) = &H6
                    Txdata(5) = &H3
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "USB"
                    Txdata(4) = &H6
                    Txdata(5) = &H1
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "LSB"
                    Txdata(4) = &H6
                    Txdata(5) = &H0
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "FM"
                    Txdata(4) = &H6
                    Txdata(5) = &H5
                    Txdata(6) = &HFD
                    dataNumber = 7
                Case "MAINFREQ"
                    cmd = IniFileRead(satName, "Downlink", "", satIniPass)
                Case "MAINFREQ2"
                    cmd = IniFileRead(satName, "Downlink2", "", satIniPass)
                Case "Beacon"
                    cmd = IniFileRead(satName, "Beacon", "", satIniPass)
                Case "fMAIN"
                    cmd = Text8.Text
                Case "fSUB"
                    cmd = Text9.Text
            End Select


            If Command = "MAINFREQ" Or Command = "Beacon" Or Command = "MAINFREQ2" Or Command = "fMAIN" Or Command = "fSUB" Then
                ' Unlike MakeData, this pads the value to nine digits first, so 7030000 becomes
                ' 007030000 and the top byte is &H00.
                cmd = Format(CLng(cmd), "000000000")
                Txdata(4) = &H5
                Txdata(5) = "&H" & CByte(Mid(cmd, 8, 2))
                Txdata(6) = "&H" & CByte(Mid(cmd, 6, 2))
                Txdata(7) = "&H" & CByte(Mid(cmd, 4, 2))
                Txdata(8) = "&H" & CByte(Mid(cmd, 2, 2))
                Txdata(9) = "&H" & CByte(Mid(cmd, 1, 1))
                Txdata(10) = &HFD
                dataNumber = 11
            ElseIf Command = "Tone" Or Command = "chTone" Then
                Txdata(4) = &H1B
                Txdata(5) = &H0
                Txdata(6) = "&H" & CByte(Mid(cmd, 1, 2))
                Txdata(7) = "&H" & CByte(Mid(cmd, 3, 2))
                Txdata(8) = &HFD
                dataNumber = 9
            End If


            Try
                SerialPort2.DiscardInBuffer()
                SerialPort2.DiscardOutBuffer()
            Catch ex As Exception
                MsgBox("シリアルポートが見つかりません。", vbCritical)
                Timer1.Enabled = False

                Return 1
            End Try

            frameLength = dataNumber
            If Txdata(4) = &H3 Then
                dataNumber = dataNumber + 11
            Else
                dataNumber = dataNumber + 6
            End If

            '送信処理 
            Timer1.Enabled = False
            Try
                If SerialPort2.IsOpen Then
                    For i = 0 To frameLength - 1
                        SerialPort2.Write(Txdata, i, 1)
                    Next i
                End If
            Catch ex As Exception
                MsgBox("無線機の設定が出来ません。", vbCritical)
                Return 2
            End Try

            'コントロール設定
            '0.1秒の遅延
            Timer2.Enabled = True
            stopWatch = New Stopwatch()
            stopWatch.Start()
            Do
                If stopWatch.ElapsedMilliseconds > 100 Then Exit Do
            Loop
            stopWatch.Stop()
            Timer2.Enabled = False

            Timer1.Enabled = True


            '受信処理
            Try
                If Txdata(4) = &H3 Then
                    dataReceive = 0
                    ' Same read layout as MakeData: 17 bytes, with the frequency at indexes 11 to
                    ' 15 and the highest digits at 15.
                    SerialPort2.Read(Rxdata, 0, dataNumber)
                    dataReceive = dataNumber
                    mainFreq = ""

                    For i = 15 To 11 Step -1
                        If Len(Hex(Rxdata(i))) < 2 Then
                            mainFreq = mainFreq & "0" & Hex(Rxdata(i))
                        Else
                            mainFreq = mainFreq & Hex(Rxdata(i))
                        End If
                    Next
                    mainFreq = CInt(mainFreq)
                End If
            Catch ex As Exception
                MsgBox("受信周波数が取得できません。", vbCritical)
                FreqButton.PerformClick()
                Return 2
            End Try

            '第2のポートにより送受信:
        ElseIf Trx2Name = "K-3" Or Trx2Name = "TS-940" Then
            ' The text branch has no MAIN or tone commands, so those calls fall through with
            ' TxdataC left at its previous value.
            Select Case Command
                Case "RFREQ"        'A1C
                    TxdataC = "FA"
                Case "CW"
                    TxdataC = "MD3"
                Case "USB"
                    TxdataC = "MD2"
                Case "LSB"
                    TxdataC = "MD1"
                Case "FM"
                    TxdataC = "MD4"
                Case "MAINFREQ"
                    cmd = IniFileRead(satName, "Downlink", "", satIniPass)
                Case "MAINFREQ2"
                    cmd = IniFileRead(satName, "Downlink2", "", satIniPass)
                Case "Beacon"
                    cmd = IniFileRead(satName, "Beacon", "", satIniPass)
                Case "fMAIN"
                    cmd = Text8.Text
                Case "fSUB"
                    cmd = Text9.Text

            End Select

            If Command = "MAINFREQ" Or Command = "Beacon" Or Command = "MAINFREQ2" Or Command = "fMAIN" Or Command = "fSUB" Then
                ' The value is padded to nine digits after FA00, so 7030000 goes out as
                ' FA00007030000.
                TxdataC = "FA00" & Format(CLng(cmd), "000000000")
            End If

            Try
                SerialPort2.DiscardInBuffer()
                SerialPort2.DiscardOutBuffer()
            Catch ex As Exception
                MsgBox("シリアルポートが見つかりません。", vbCritical)
                FreqButton.PerformClick()
                Return 1
            End Try

            Timer1.Enabled = False
            '送信処理
            Try
                If SerialPort2.IsOpen Then SerialPort2.WriteLine(TxdataC)
            Catch ex As Exception
                MsgBox("無線機の設定が出来ません。", vbCritical)
                Return 2
            End Try

            'コントロール設定
            '0.01秒の遅延
            Timer2.Enabled = True
            stopWatch = New System.Diagnostics.Stopwatch()
            stopWatch.Start()
            Do
                If stopWatch.ElapsedMilliseconds > 10 Then Exit Do
            Loop
            stopWatch.Stop()
            Timer2.Enabled = False

            Timer1.Enabled = True
            '受信処理
            Try
                If TxdataC = "FA" Then
                    RxdataC = SerialPort2.ReadLine()
                    mainFreq = ""
                    mainFreq = Mid(RxdataC, 3, 11)
                    mainFreq = CInt(mainFreq)
                End If
                ' Clears whatever the radio sent back after each command on this branch, whether
                ' or not a reply was read.
                SerialPort2.DiscardInBuffer()
            Catch ex As Exception
                MsgBox("受信周波数が取得できません。", vbCritical)
                FreqButton.PerformClick()
                Return 2
            End Try

        End If
        ' A Trx2Name that matches neither branch sends nothing and still returns 0.
        Return 0
    End Function


    ''' <summary>
    ''' SerialPort refuses a new name while it is open, which ends in the message asking to
    ''' disconnect first.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            'シリアルポートを変更
            SerialPort1.PortName = ComboBox1.Text
        Catch ex As Exception
            MsgBox("COMポートを切断後、変更して下さい。", vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Only toggles the flag and the colour; the tick reads flgVarRxMode on its next run.
    ''' WorkButton and FixTxButton enable this button for CW/SSB and click it off when they stop.
    ''' </summary>
    Private Sub VarRxButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VarRxButton.Click
        flgVarRxMode = Not flgVarRxMode
        If flgVarRxMode = True Then
            VarRxButton.BackColor = Color.LightSalmon
        Else
            VarRxButton.BackColor = Color.GreenYellow
        End If
    End Sub

    ''' <summary>
    ''' Reads one INI value through the Win32 profile call. The call fills a 255-space buffer and
    ''' ends the value with a null character, and only the text before the first null is returned,
    ''' so longer values are cut.
    ''' </summary>
    Private Function IniFileRead(ByVal SecName As String, ByVal KeyName As String, ByVal DefValue As String, ByVal Filename As String) As String

        Dim Param As String

        Param = Space(255)
        GetPrivateProfileString(SecName, KeyName, DefValue, Param, Len(Param), Filename)
        IniFileRead = Strings.Left(Param, InStr(Param, vbNullChar) - 1)
    End Function

    Private Sub PulusButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PulusButton.Click
        If Mode = "FM" Or Mode = "FM2" Then
            ' FM steps the downlink by 1 kHz; other modes step the uplink by 100 Hz. Text10 keeps
            ' the running total, which the FM choice adds to the downlink when reselected.
            Text10.Text = Int(Text10.Text) + 1000
            ' The changed centre frequency in Text3 or Text4 feeds the tick's formulas on its next
            ' run.
            Text4.Text = Int(Text4.Text) + 1000
        Else
            Text10.Text = Int(Text10.Text) + 100
            Text3.Text = Int(Text3.Text) + 100
        End If
    End Sub

    ''' <summary>
    ''' Mirror of PulusButton_Click with the signs reversed: −1000 Hz on the downlink in FM and FM2,
    ''' −100 Hz on the uplink otherwise.
    ''' </summary>
    Private Sub MinusButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinusButton.Click
        If Mode = "FM" Or Mode = "FM2" Then
            Text10.Text = Int(Text10.Text) - 1000
            Text4.Text = Int(Text4.Text) - 1000
        Else
            Text10.Text = Int(Text10.Text) - 100
            Text3.Text = Int(Text3.Text) - 100
        End If
    End Sub


    ''Fキー操作の無線機コントロール
    Protected Overrides Function ProcessCmdKey _
        (ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' F1 to F4 act as the fixed-transmit, WORK, FREQ and CIV buttons. Returning True keeps the
        ' key from going further, and any other key takes the normal path.
        Select Case (keyData)
            Case Keys.F1
                FixTxButton.PerformClick()
                Return True
            Case Keys.F2
                WorkButton.PerformClick()
                Return True
            Case Keys.F3
                FreqButton.PerformClick()
                Return True
            Case Keys.F4
                CIVButton.PerformClick()
                Return True

        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    ''' <summary>
    ''' Attaches the second radio. It refuses the port already set for SerialPort1, copies the
    ''' choice into Trx2Name and sets the port's speed, stop bits and line ending for that model. An
    ''' open CIV session is closed, so the next CIV press opens both ports with the new settings.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        '第2のシリアルポートの設定:IC-756
        If SerialPort1.PortName = Com2ComboBox.Text Then
            MsgBox(Com2ComboBox.Text & "は使用中です。", vbCritical)
            Exit Sub
        End If

        Trx2Name = Trx2ComboBox.Text
        SerialPort2.PortName = Com2ComboBox.Text
        Select Case Trx2Name
            ' A name that matches none of these cases keeps the port's previous settings.
            Case "IC-756", "IC-756PRO", "IC-756PRO2"
                SerialPort2.BaudRate = 19200
                SerialPort2.StopBits = System.IO.Ports.StopBits.One
                SerialPort2.NewLine = &HFD
            Case "K-3"
                SerialPort2.BaudRate = 38400
                SerialPort2.StopBits = System.IO.Ports.StopBits.One
                SerialPort2.NewLine = ";"
            Case "TS940"
                SerialPort2.BaudRate = 4800
                SerialPort2.StopBits = System.IO.Ports.StopBits.Two
                SerialPort2.NewLine = ";"
        End Select

        Com2GroupBox.Visible = False

        If FlgCIV Then CIVButton.PerformClick()
        CIVButton.Enabled = True
        FreqButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Hides the second-radio group after confirmation; Trx2Name and the ports are left as they
    ''' are.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If MsgBox(satName & "のコントロールを中止しますか？", vbYesNo) = vbNo Then Exit Sub
        Com2GroupBox.Visible = False
    End Sub

    ''' <summary>
    ''' Opens a status web page for a fixed set of satellite names; any other name does nothing.
    ''' </summary>
    Private Sub HpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HpButton.Click
        Dim HP As String = ""

        'サイトは１件だけを設定。
        Select Case satName
            Case "AO-51" : HP = "http://www.amsat.org/amsat-new/echo/CTNews.php"
            Case "SO-67" : HP = "http://www.amsatsa.org.za/"
            Case "FO-29" : HP = "http://www.amsat.org/amsat-new/satellites/status.php"
            Case "VO-52" : HP = "http://www.amsat.org/amsat-new/satellites/status.php"
            Case "SO-50" : HP = "http://www.amsat.org/amsat-new/satellites/status.php"
            Case "HO-68" : HP = "http://www.amsat.org/amsat-new/satellites/status.php"
            Case "AO-27" : HP = "http://www.ao27.org/AO27/index.shtml"
            Case "AO-07" : HP = "http://www.sat-status.example/ao7/main.php"
            Case "ARISSat-1" : HP = " http://www.amsat.org/amsat-new/satellites/satInfo.php?satID=136&retURL=/satellites/status.php"
            Case "AO-16" : HP = "http://www.amsat.org/amsat-new/satellites/satInfo.php?satID=11&retURL=/satellites/status.php"
        End Select

        ' Process.Start passes the address to the system's default handler.
        If HP <> "" Then Process.Start(HP)

    End Sub

#Region "INIファイル格納パスの変更"
    ''' <summary>
    ''' Lets the user choose another INI file, stores its path in the application settings and
    ''' closes the form, because Load is where the saved path is read. Closing runs FormClosing,
    ''' which writes the window position and port names into the newly chosen file. Cancelling at
    ''' either step leaves satIniPass unchanged.
    ''' </summary>
    Private Sub INIファイルのパスの変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles INIファイルのパスの変更ToolStripMenuItem.Click
        Dim pflg As Integer
        Dim ret As MsgBoxResult
        Dim openFileDialog1 = New OpenFileDialog()

        pflg = 0

        ret = MsgBox("INIファイルの格納ホルダーが変更出来ます。" & vbNewLine &
                     "メッセージに従って作業して下さい。。", _
           vbOKCancel Or vbInformation)

        If ret = vbOK Then
            '最初のパスを指定
            openFileDialog1.FileName = "*.ini"
            '「開く」ダイアログを表示する
            If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                '選択されたファイル名を設定する
                satIniPass = openFileDialog1.FileName
                ' Save keeps the path for the next start, when Load reads it.
                My.Settings.satIniPass = satIniPass
                My.Settings.Save() 'ユーザー設定の保存
                pflg = 1
            Else
                MsgBox("INIファイル名が未入力です。" & vbNewLine &
                       "作業を中止します。", vbCritical)
            End If
        Else
            MsgBox("INIファイルのパス変更を中止します。", vbCritical)
        End If

        If pflg <> 0 Then
            MsgBox("表示を更新するために一旦終了します。" & vbNewLine &
                   "再度、立ち上げて下さい。", vbInformation)
            Me.Close()
        End If


    End Sub
#End Region

    Private Sub IC910911ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TrxName = "IC-910"
        Me.Text = "BOT SAT for " & TrxName
        If FlgCIV Then CIVButton.PerformClick()
        SerialPort1.BaudRate = 19200
        SerialPort1.StopBits = System.IO.Ports.StopBits.One
        SerialPort1.NewLine = &HFD
    End Sub

    Private Sub TS790ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TrxName = "TS-790"
        Me.Text = "BOT SAT for " & TrxName
        If FlgCIV Then CIVButton.PerformClick()
        SerialPort1.BaudRate = 4800
        SerialPort1.StopBits = System.IO.Ports.StopBits.Two
        SerialPort1.NewLine = ";"
    End Sub

    ''' <summary>
    ''' Switches the uplink tone to the SatOn value: it selects SUB, turns the tone on, sends the
    ''' value and returns to MAIN. It then shows the value in hertz (885 as 88.5Hz) and swaps the
    ''' two buttons' colours so the active choice shows in salmon.
    ''' </summary>
    Private Sub SatOnButton_Click(sender As Object, e As EventArgs) Handles SatOnButton.Click
        MakeData("SUB")
        MakeData("ToneON")
        MakeData("chTone")
        MakeData("MAIN")
        ToneGroupBox.Text = Format(CInt(IniFileRead(satName, "SatOn", "", satIniPass)) / 10, "###.0") & "Hz"
        QsoButton.BackColor = Color.GreenYellow
        SatOnButton.BackColor = Color.Salmon

    End Sub

    ''' <summary>
    ''' Same sequence as SatOnButton_Click, using the satellite's Tone value instead of SatOn.
    ''' </summary>
    Private Sub QsoButton_Click(sender As Object, e As EventArgs) Handles QsoButton.Click
        MakeData("SUB")
        MakeData("ToneON")
        MakeData("Tone")
        MakeData("MAIN")
        ToneGroupBox.Text = Format(CInt(IniFileRead(satName, "Tone", "", satIniPass)) / 10, "###.0") & "Hz"
        SatOnButton.BackColor = Color.GreenYellow
        QsoButton.BackColor = Color.Salmon
    End Sub


    Private Sub ContentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContentsToolStripMenuItem.Click
        Help.ShowHelp(Me, "TalneTiaHelp.chm")
    End Sub

    ''' <summary>
    ''' Selects the binary-frame radio on SerialPort1: closes an open CIV session first and sets
    ''' 19200 baud with one stop bit. The variable-receive button is hidden for this radio.
    ''' </summary>
    Private Sub IC910ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IC910ToolStripMenuItem.Click
        VarRxButton.Visible = False

        TrxName = "IC-910"
        Me.Text = "BOT SAT for " & TrxName
        If FlgCIV Then CIVButton.PerformClick()
        SerialPort1.BaudRate = 19200
        SerialPort1.StopBits = System.IO.Ports.StopBits.One
        SerialPort1.NewLine = &HFD

    End Sub

    ''' <summary>
    ''' Selects the text-command radio: closes an open CIV session, sets 4800 baud, two stop bits
    ''' and ';' as the line ending that WriteLine and ReadLine use, and shows the variable-receive
    ''' button.
    ''' </summary>
    Private Sub TS790ToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles TS790ToolStripMenuItem.Click
        TrxName = "TS-790"
        Me.Text = "BOT SAT for " & TrxName
        If FlgCIV Then CIVButton.PerformClick()
        SerialPort1.BaudRate = 4800
        SerialPort1.StopBits = System.IO.Ports.StopBits.Two
        SerialPort1.NewLine = ";"
        VarRxButton.Visible = True
    End Sub

    ''' <summary>
    ''' Writes one key and returns "-1" whatever the Win32 call reported.
    ''' </summary>
    Function IniFileWrite(ByVal SecName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String) As String
        WritePrivateProfileString(SecName, KeyName, Param, Filename)
        Return "-1"
    End Function
#End Region
End Class
