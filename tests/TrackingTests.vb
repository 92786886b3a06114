'追跡表示と衛星の切り替えのテスト
Public Class TrackingTests

    <Fact>
    Public Sub EachTickShowsTrackerValuesAndDoppler()
        Using h As New Harness("FO-29")
            Dim f As satControl = h.Open()
            h.Track("FO-29", "5000", "12.34")
            h.Wait(1500)
            ' 12.34 shows as 12.3. The Doppler values fit frequency × 5000 / 299792458 (2434.2 for
            ' 145950000, 7269.2 for 435850000), rounded down, with the sign opposite to the rate.
            Assert.Equal({"5000", "12.3", "-2435", "-7270"}, {f.Text5.Text, f.EleTextBox.Text, f.Text6.Text, f.Text7.Text})
            Assert.Equal(Color.LightSalmon, f.EleTextBox.BackColor)
            Assert.Equal(Now.ToString("yyyy/MM/dd"), Strings.Left(f.txtDateTime.Text, 10))

            ' A negative elevation turns the box grey and shows one decimal, -3.0.
            h.Track("FO-29", "-5000", "-3")
            h.Wait(1500)
            Assert.Equal({"-5000", "-3.0", "2434", "7269"}, {f.Text5.Text, f.EleTextBox.Text, f.Text6.Text, f.Text7.Text})
            Assert.Equal(Color.LightGray, f.EleTextBox.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub DopplerSignAndElevationColourEitherSideOfZero()
        Using h As New Harness("FO-29")
            Dim f As satControl = h.Open()
            ' Elevation 0.1 counts as above the horizon and 0 as below. A rate of ±1 m/s already
            ' decides the Doppler sign.
            For Each c In {({"1", "0.1"}, True), ({"-1", "0"}, False)}
                h.Track("FO-29", c.Item1(0), c.Item1(1))
                h.Wait(1500)
                Assert.Equal(c.Item2, CInt(f.Text7.Text) < 0)
                Assert.Equal(c.Item2, CInt(f.Text6.Text) < 0)
                Assert.Equal(If(c.Item2, Color.LightSalmon, Color.LightGray), f.EleTextBox.BackColor)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SatelliteChangeReloadsFrequenciesModesAndToneBox()
        Using h As New Harness("FO-29")
            Dim f As satControl = h.Open()
            Assert.Equal({"Beacon", "CW", "SSB"}, Items(f))

            h.Track("SO-50", "0", "10")
            h.Wait(1500)
            ' SO-50 leaves Text2 empty, offers only FM and shows the tone box at 67.0Hz. AO-27
            ' offers FM and FM2 and hides the box.
            Assert.Equal({"SO-50", "", "145850000", "436795000"}, {f.Text1.Text, f.Text2.Text, f.Text3.Text, f.Text4.Text})
            Assert.Equal({"FM"}, Items(f))
            Assert.True(f.ToneGroupBox.Visible)
            Assert.Equal("67.0Hz", f.ToneGroupBox.Text)

            h.Track("AO-27", "0", "10")
            h.Wait(1500)
            Assert.Equal({"FM", "FM2"}, Items(f))
            Assert.False(f.ToneGroupBox.Visible)

            h.Track("XX-99", "-3000", "10")
            h.Wait(1500)
            ' An unknown satellite shows 不明, and Text6 stays 0 whatever the rate.
            Assert.Equal({"不明", "不明"}, {f.Text3.Text, f.Text4.Text})
            Assert.Equal("0", f.Text6.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SecondRadioBoxShowsOnlyForDownlinkBelow144MHz()
        Using h As New Harness("AO-07")
            Dim f As satControl = h.Open()
            ' AO-07's downlink is below 144 MHz, so the second-radio box shows and CI-V is
            ' disabled. FO-29 reverses both.
            Assert.True(f.Com2GroupBox.Visible)
            Assert.False(f.CIVButton.Enabled)

            h.Track("FO-29", "0", "10")
            h.Wait(1500)
            Assert.False(f.Com2GroupBox.Visible)
            Assert.True(f.CIVButton.Enabled)
        End Using
    End Sub

    Private Function Items(ByVal f As satControl) As String()
        Dim list As New List(Of String)
        For Each item As Object In f.ModeComboBox.Items
            list.Add(CStr(item))
        Next
        Return list.ToArray()
    End Function
End Class
