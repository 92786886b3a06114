'無線機のスタンドインを相手にした、無線機制御のテスト
Public Class RadioTests

    ''' <summary>
    ''' This sends a WM_KEYDOWN (&amp;H100) for the key through PreProcessMessage, so the form's
    ''' function-key handling runs as for a real key press.
    ''' </summary>
    Private Shared Sub Press(ByVal f As satControl, ByVal key As Keys)
        Dim m As Message = Message.Create(f.Handle, &H100, New IntPtr(CInt(key)), IntPtr.Zero)
        f.PreProcessMessage(m)
    End Sub

    <Fact>
    Public Sub CivOpensAndClosesThePortAndSaysWhenItCannot()
        Using h As New Harness("FO-29")
            Dim r As Global.Radio.Radio = h.Radio("IC-910", "/dev/ttyUSB0", 435850000, 145950000)
            Dim f As satControl = h.Open()
            f.CIVButton.PerformClick()
            Assert.True(f.SerialPort1.IsOpen)
            Assert.True(f.FreqButton.Enabled And f.ModeComboBox.Enabled)
            f.FreqButton.PerformClick()
            f.CIVButton.PerformClick()
            Assert.False(f.SerialPort1.IsOpen)
            Assert.False(f.FreqButton.Enabled Or f.ModeComboBox.Enabled)
            ' 1A 07 00 clears the radio's satellite mode, so turning CI-V off must switch it off.
            Assert.Equal("1A 07 00", Harness.Commands(r).FindLast(Function(c) c.StartsWith("1A")))

            ' Stopping the radio removes its link, so the next open fails with exactly one
            ' message.
            r.Stop()
            f.CIVButton.PerformClick()
            Assert.Equal({"ポートが開けません"}, h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FreqSetsSatelliteModeBandsModesAndFrequenciesThenSwitchesOff()
        Using h As New Harness("FO-29")
            Dim r As Global.Radio.Radio = h.Radio("IC-910", "/dev/ttyUSB0", 145000000, 435000000)
            Dim f As satControl = h.Open()
            Press(f, Keys.F4)
            Press(f, Keys.F3)
            ' The radio started with MAIN 145000000 and SUB 435000000. After the 07 B0 exchange
            ' and tuning, MAIN holds the downlink 435850000 in USB and SUB holds the uplink
            ' 145950000 in LSB.
            Assert.Contains("07 B0", Harness.Commands(r))
            Assert.True(r.Sat)
            Assert.Equal({435850000L, 145950000L}, r.Freq)
            Assert.Equal({"USB", "LSB"}, r.Mode)

            f.FreqButton.PerformClick()
            ' Pressing FREQ again must end with MAIN selected (07 D0), tone off (16 42 00) and
            ' satellite mode off (1A 07 00). Commands has one entry per Log line, so Log.Count - 3
            ' starts the last three.
            Assert.Equal({"07 D0", "16 42 00", "1A 07 00"}, Harness.Commands(r).GetRange(r.Log.Count - 3, 3))
            Assert.False(r.Sat)
            Assert.Empty(h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ModeListSendsModesAndToneAndFm2SwitchesFrequencies()
        Using h As New Harness("AO-27")
            Dim r As Global.Radio.Radio = h.Radio("IC-910", "/dev/ttyUSB0", 436795000, 145850000)
            Dim f As satControl = h.Open()
            f.CIVButton.PerformClick()
            f.ModeComboBox.SelectedItem = "FM2"
            ' FM2 changes the shown uplink and downlink. After FREQ the radio gets them with MAIN
            ' on the downlink and SUB on the uplink.
            Assert.Equal({"145860000", "436800000"}, {f.Text3.Text, f.Text4.Text})
            Assert.Equal({"FM", "FM"}, r.Mode)
            ' The stub keeps the two tone bytes as hex digits, so 0885 reads as 88.5 Hz, just as
            ' 0670 goes with 67.0Hz.
            Assert.Equal("0885", r.Tone(1))
            Assert.True(r.ToneOn(1))

            f.FreqButton.PerformClick()
            Assert.Equal({436800000L, 145860000L}, r.Freq)
        End Using
    End Sub

    <Fact>
    Public Sub WorkRetunesBothSidesForDopplerOnTheInvertingTransponder()
        Using h As New Harness("FO-29")
            Dim r As Global.Radio.Radio = h.Radio("IC-910", "/dev/ttyUSB0", 435850000, 145950000)
            Dim f As satControl = h.OpenTuned()
            Press(f, Keys.F2)
            Assert.Equal(Color.LightSalmon, f.WorkButton.BackColor)
            ' A negative range rate makes Text6 and Text7 positive, about 1460 and 4360 at -3000
            ' m/s. On this inverting transponder MAIN rises by Text7 and SUB falls by Text6.
            h.Track("FO-29", "-3000", "10")
            h.Wait(1500)
            Assert.Equal(435850000 + CLng(f.Text7.Text), r.Freq(0))
            Assert.Equal(145950000 - CLng(f.Text6.Text), r.Freq(1))
            Assert.True(CLng(f.Text7.Text) > 0)

            ' PLUS adds 100 Hz to the offset and to the uplink, and the next tick retunes SUB from
            ' the new uplink.
            f.PulusButton.PerformClick()
            Assert.Equal({"100", "145950100"}, {f.Text10.Text, f.Text3.Text})
            h.Track("FO-29", "-2000", "10")
            h.Wait(1500)
            Assert.Equal(145950100 - CLng(f.Text6.Text), r.Freq(1))
        End Using
    End Sub

    <Fact>
    Public Sub FixTxKeepsTheUplinkAndGivesBothShiftsToTheReceiver()
        Using h As New Harness("FO-29")
            Dim r As Global.Radio.Radio = h.Radio("IC-910", "/dev/ttyUSB0", 435850000, 145950000)
            Dim f As satControl = h.OpenTuned()
            ' F1 presses FIX TX, which disables WORK. SUB keeps the uplink, while MAIN takes
            ' downlink + Text7 - Text6, so the receiver carries both shifts.
            Press(f, Keys.F1)
            Assert.False(f.WorkButton.Enabled)
            h.Track("FO-29", "-3000", "10")
            h.Wait(1500)
            Assert.Equal(435850000 + CLng(f.Text7.Text) - CLng(f.Text6.Text), r.Freq(0))
            Assert.Equal(145950000L, r.Freq(1))
        End Using
    End Sub

    <Fact>
    Public Sub MinusStepsTheDownlinkByOneKilohertzInFm()
        Using h As New Harness("AO-27")
            h.Radio("IC-910", "/dev/ttyUSB0", 436795000, 145850000)
            Dim f As satControl = h.OpenTuned()
            f.WorkButton.PerformClick()
            ' In FM one MINUS step is 1000 Hz on the downlink only: 436795000 becomes 436794000
            ' and the uplink stays 145850000.
            f.MinusButton.PerformClick()
            Assert.Equal({"-1000", "145850000", "436794000"}, {f.Text10.Text, f.Text3.Text, f.Text4.Text})
        End Using
    End Sub

    <Fact>
    Public Sub RadioMenuSwitchesPortSettingsAndTitle()
        Using h As New Harness("FO-29")
            Dim f As satControl = h.Open()
            f.TS790ToolStripMenuItem.PerformClick()
            ' TS-790 means 4800 baud, two stop bits, ";" as NewLine and VAR RX shown. IC-910 means
            ' 19200 baud, one stop bit and VAR RX hidden.
            Assert.Equal({"BOT SAT for TS-790", "4800", "Two", ";", "True"}, {f.Text, CStr(f.SerialPort1.BaudRate), f.SerialPort1.StopBits.ToString(), f.SerialPort1.NewLine, CStr(f.VarRxButton.Visible)})
            f.IC910ToolStripMenuItem.PerformClick()
            Assert.Equal({"BOT SAT for IC-910", "19200", "One", "False"}, {f.Text, CStr(f.SerialPort1.BaudRate), f.SerialPort1.StopBits.ToString(), CStr(f.VarRxButton.Visible)})
        End Using
    End Sub

    <Fact>
    Public Sub VarRxOnTs790MovesOnlyTheUplink()
        Using h As New Harness("FO-29")
            Dim r As Global.Radio.Radio = h.Radio("TS-790", "/dev/ttyUSB0", 435850000, 145950000)
            Dim f As satControl = h.Open()
            f.TS790ToolStripMenuItem.PerformClick()
            f.CIVButton.PerformClick()
            f.FreqButton.PerformClick()
            Assert.Equal({"USB", "LSB"}, r.Mode)
            f.WorkButton.PerformClick()
            ' With VAR RX, MAIN stays at 435850000 for both rates and only SUB follows the uplink
            ' Doppler. The stub maps DC1 to MAIN, so MAIN is left selected.
            f.VarRxButton.PerformClick()
            For Each rate As String In {"-3000", "-2000"}
                h.Track("FO-29", rate, "10")
                h.Wait(1500)
                Assert.Equal(435850000L, r.Freq(0))
                Assert.Equal(145950000 - CLng(f.Text6.Text), r.Freq(1))
            Next
            Assert.Equal("DC1;", Harness.Commands(r).FindLast(Function(c) c.StartsWith("DC")))
            Assert.Empty(h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SecondRadioTakesTheDownlinkBelow144MHz()
        Using h As New Harness("AO-07")
            Dim r1 As Global.Radio.Radio = h.Radio("IC-910", "/dev/ttyUSB0", 145900000, 435000000)
            Dim r2 As Global.Radio.Radio = h.Radio("IC-756", "/dev/ttyUSB1", 28000000, 0)
            Dim f As satControl = h.Open()
            ' The second radio may not take the first radio's port.
            f.Com2ComboBox.SelectedItem = "/dev/ttyUSB0"
            f.StartButton.PerformClick()
            Assert.Equal({"/dev/ttyUSB0は使用中です。"}, h.Messages)

            f.Trx2ComboBox.SelectedItem = "IC-756"
            f.Com2ComboBox.SelectedItem = "/dev/ttyUSB1"
            f.StartButton.PerformClick()
            Assert.False(f.Com2GroupBox.Visible)
            f.CIVButton.PerformClick()
            Assert.True(f.SerialPort2.IsOpen)
            f.ModeComboBox.SelectedItem = "CW"
            Assert.Equal("CW", r2.Mode(0))
            f.ModeComboBox.SelectedItem = "SSB"
            f.FreqButton.PerformClick()
            ' After FREQ the IC-910's SUB holds the uplink 145900000, and the second radio's MAIN
            ' holds the downlink 29450000 in USB.
            Assert.Equal({145900000L, 29450000L}, {r1.Freq(1), r2.Freq(0)})
            Assert.Equal("USB", r2.Mode(0))

            f.WorkButton.PerformClick()
            h.Track("AO-07", "-3000", "10")
            h.Wait(1500)
            ' WORK lowers the uplink by Text6 and raises the downlink by Text7, as with one radio.
            Assert.Equal({145900000 - CLng(f.Text6.Text), 29450000 + CLng(f.Text7.Text)}, {r1.Freq(1), r2.Freq(0)})
            f.WorkButton.PerformClick()
            f.FixTxButton.PerformClick()
            h.Track("AO-07", "-1000", "10")
            h.Wait(1500)
            ' With FIX TX both shifts land on the downlink, which must stay within 10 kHz of
            ' 29450000.
            Assert.InRange(r2.Freq(0), 29440000L, 29460000L)
            ' Messages(0) is the busy-port message, and nothing may follow it.
            Assert.Empty(h.Messages.GetRange(1, h.Messages.Count - 1))

            ' Answering Yes to Button1's question hides the second radio's box again.
            h.Answers.Enqueue(DialogResult.Yes)
            f.Com2GroupBox.Visible = True
            f.Button1.PerformClick()
            Assert.False(f.Com2GroupBox.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SecondRadioTakesPlainHfFrequenciesAndTheUplinkBelow144MHz()
        ' The appended RS-12 section puts both the uplink 21210000 and the downlink 29410000 below
        ' 144 MHz.
        Using h As New Harness("RS-12", vbCrLf & "[RS-12]" & vbCrLf & "Uplink=21210000" & vbCrLf & "Downlink=29410000" & vbCrLf & "Mode=SSB" & vbCrLf & "Transponder=NOR" & vbCrLf)
            h.Radio("IC-910", "/dev/ttyUSB0", 145900000, 435000000)
            Dim r2 As Global.Radio.Radio = h.Radio("IC-756", "/dev/ttyUSB1", 29400000, 0)
            Dim f As satControl = h.Open()
            f.Trx2ComboBox.SelectedItem = "IC-756"
            f.StartButton.PerformClick()
            f.CIVButton.PerformClick()
            f.FreqButton.PerformClick()
            Assert.Equal(29410000L, r2.Freq(0))
            f.WorkButton.PerformClick()
            h.Wait(1500)
            ' The uplink must reach the second radio's MAIN. The trailing space keeps a longer
            ' number from matching.
            Assert.Contains(r2.Log, Function(l) l.Contains("MAIN 21210000 "))
            Assert.Empty(h.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ToneButtonsSendSatOnAndQsoTones()
        Using h As New Harness("SO-50")
            Dim r As Global.Radio.Radio = h.Radio("IC-910", "/dev/ttyUSB0", 436795000, 145850000)
            Dim f As satControl = h.OpenTuned()
            f.SatOnButton.PerformClick()
            ' SAT ON sends 74.4 Hz and QSO sends 67.0 Hz to SUB, and the tone box title follows
            ' each.
            Assert.Equal({"0744", "74.4Hz"}, {r.Tone(1), f.ToneGroupBox.Text})
            f.QsoButton.PerformClick()
            Assert.Equal({"0670", "67.0Hz"}, {r.Tone(1), f.ToneGroupBox.Text})
        End Using
    End Sub

    <Fact>
    Public Sub SatOnOnTs790SendsTheSatOnToneNumber()
        Using h As New Harness("SO-50")
            Dim r As Global.Radio.Radio = h.Radio("TS-790", "/dev/ttyUSB0", 436795000, 145850000)
            Dim f As satControl = h.Open()
            f.TS790ToolStripMenuItem.PerformClick()
            f.CIVButton.PerformClick()
            f.FreqButton.PerformClick()
            f.SatOnButton.PerformClick()
            ' On the TS-790, SAT ON sends tone number 03 with TN and switches the tone on with
            ' TO1.
            Assert.Equal({"03", "True"}, {r.Tone(1), CStr(r.ToneOn(1))})
        End Using
    End Sub

    <Fact>
    Public Sub ClosingSwitchesTheRadioBackAndClosesThePort()
        Using h As New Harness("FO-29")
            Dim r As Global.Radio.Radio = h.Radio("IC-910", "/dev/ttyUSB0", 435850000, 145950000)
            Dim f As satControl = h.OpenTuned()
            f.終了ToolStripMenuItem.PerformClick()
            ' Closing selects SUB, turns its tone off, clears satellite mode and returns to MAIN,
            ' in that order.
            Assert.Equal({"07 D1", "16 42 00", "1A 07 00", "07 D0"}, Harness.Commands(r).GetRange(r.Log.Count - 4, 4))
            Assert.True(f.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub FunctionKeysPressTheFourButtons()
        Using h As New Harness("FO-29")
            h.Radio("IC-910", "/dev/ttyUSB0", 435850000, 145950000)
            Dim f As satControl = h.Open()
            Press(f, Keys.F4)
            Press(f, Keys.F3)
            Press(f, Keys.F2)
            ' F4, F3 and F2 press CI-V, FREQ and WORK. F2 again turns WORK back to GreenYellow
            ' before F1 presses FIX TX.
            Assert.Equal({Color.LightSalmon, Color.LightSalmon, Color.LightSalmon}, {f.CIVButton.BackColor, f.FreqButton.BackColor, f.WorkButton.BackColor})
            Press(f, Keys.F2)
            Press(f, Keys.F1)
            Assert.Equal({Color.GreenYellow, Color.LightSalmon}, {f.WorkButton.BackColor, f.FixTxButton.BackColor})
        End Using
    End Sub
End Class
