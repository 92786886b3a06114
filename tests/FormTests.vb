'起動、INIファイルのパスの変更、ヘルプのテスト
Public Class FormTests

    <Fact>
    Public Sub StartShowsTrackedSatelliteAtSavedPlaceAndClosingWritesItBack()
        Using h As New Harness("FO-29")
            h.Radio("IC-910", "/dev/ttyUSB0", 435850000, 145950000)
            ' Lx and Ly are written before Open so the form's start-up places itself there. They
            ' go through the IniFile stub into the file Harness wrote.
            WritePrivateProfileString("SATControl", "Lx", "120", Harness.IniPath)
            WritePrivateProfileString("SATControl", "Ly", "80", Harness.IniPath)
            Dim f As satControl = h.Open()

            Assert.Equal("TALNETIA for IC-910          Ver 1.10", f.Text)
            ' Text3 and Text4 show the section's Uplink and Downlink.
            ' ChosenIniPathIsTheOneTheNextStartReads checks this with 145960000 and 435860000.
            Assert.Equal({"FO-29", "435795000", "145950000", "435850000"}, {f.Text1.Text, f.Text2.Text, f.Text3.Text, f.Text4.Text})
            Assert.Equal(New Point(120, 80), f.Location)
            Assert.Equal("/dev/ttyUSB0", f.ComboBox1.Text)

            ' Closing must write the new location and both port keys back. Only the ComPort2 key
            ' is checked, since no second port was chosen.
            f.Location = New Point(140, 90)
            f.Close()
            Dim ini As String = IO.File.ReadAllText(Harness.IniPath)
            Assert.Contains("Lx=140", ini)
            Assert.Contains("Ly=90", ini)
            Assert.Contains("ComPort1=/dev/ttyUSB0", ini)
            Assert.Contains("ComPort2=", ini)
        End Using
    End Sub

    <Fact>
    Public Sub SatelliteMissingFromIniShowsUnknown()
        Using h As New Harness("XX-99")
            Dim f As satControl = h.Open()
            Assert.Equal({"不明", "不明"}, {f.Text3.Text, f.Text4.Text})
        End Using
    End Sub

    <Fact>
    Public Sub ChosenIniPathIsTheOneTheNextStartReads()
        Dim other As String = IO.Path.Combine(IO.Path.GetTempPath(), "other-SatData.ini")
        IO.File.WriteAllText(other, "[FO-29]" & vbLf & "Uplink=145960000" & vbLf & "Downlink=435860000" & vbLf & "Mode=SSB" & vbLf)
        Using h As New Harness("FO-29")
            Dim f As satControl = h.Open()
            ' Answers go one per dialog, in order. On the first click the confirmation gets
            ' Cancel, so Messages(1) is the cancel notice. On the second click the confirmation
            ' gets OK and the file dialog Cancel, so Messages(3) is the empty-name notice.
            h.Answers.Enqueue(DialogResult.Cancel)
            f.INIファイルのパスの変更ToolStripMenuItem.PerformClick()
            h.Answers.Enqueue(DialogResult.OK)
            h.Answers.Enqueue(DialogResult.Cancel)
            f.INIファイルのパスの変更ToolStripMenuItem.PerformClick()
            Assert.Equal("INIファイルのパス変更を中止します。", h.Messages(1))
            Assert.StartsWith("INIファイル名が未入力です。", h.Messages(3))
            Assert.False(f.IsDisposed)

            ' A string answer is typed into the file dialog's name box. The form then disposes
            ' itself within the wait, and the next Open reads the other file.
            h.Answers.Enqueue(DialogResult.OK)
            h.Answers.Enqueue(other)
            f.INIファイルのパスの変更ToolStripMenuItem.PerformClick()
            h.Wait(300)
            Assert.True(f.IsDisposed)

            f = h.Open()
            Assert.Equal({"145960000", "435860000"}, {f.Text3.Text, f.Text4.Text})
        End Using
    End Sub

    <Fact>
    Public Sub ContentsOpensTheCompiledHelpFile()
        Dim record As String = IO.Path.Combine(IO.Path.GetTempPath(), "help-viewer")
        ' The old record is removed first so that the result can only come from this run.
        IO.File.Delete(record & ".args")
        IO.File.WriteAllText(record, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & record & ".args""" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & record).WaitForExit()
        ' The help call is expected to start the program named in MONO_HELP_VIEWER, here a script
        ' that writes its arguments to the .args file.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", record)
        ' The help file name is relative, so the working directory is the output folder where the
        ' file is read back at the end.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Using h As New Harness("FO-29")
            h.Open().ContentsToolStripMenuItem.PerformClick()
            h.Wait(1000)
        End Using
        Dim file As String = IO.File.ReadAllText(record & ".args").Trim()
        Assert.Equal("TalneTiaHelp.chm", file)
        ' ITSF is the signature at the start of a compiled HTML Help file.
        Assert.Equal("ITSF", System.Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(file), 0, 4))
    End Sub
End Class
