''' <summary>
''' テストの補助: SatData.ini と追跡ソフトの値を書き、無線機のスタンドインを起動してフォームを開く。
''' メッセージ ボックスとファイル ダイアログには Answers の順に答え (無ければ OK)、メッセージの本文を Messages に残す。
''' </summary>
Public Class Harness
    Implements IDisposable

    Public Shared ReadOnly IniPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "/BELVIZA/TALNETIA/SatData.ini"
    Public Form As satControl
    Public ReadOnly Radios As New List(Of Global.Radio.Radio)
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of Object)                 'DialogResult、またはファイル ダイアログに入れるファイル名
    ''' <summary>
    ''' A WinForms timer keeps ticking inside a modal dialog's message loop. So Watch can answer
    ''' message boxes raised by a PerformClick before that call returns.
    ''' </summary>
    Private WithEvents Watch As New Timer With {.Interval = 50}

    Public Sub New(ByVal Satellite As String, Optional ByVal ExtraIni As String = "")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IniPath))
        ' Each Harness starts from a fresh copy of the output folder's SatData.ini. ExtraIni is
        ' appended so a test can add a section such as RS-12.
        IO.File.WriteAllText(IniPath, IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SatData.ini")) & ExtraIni)
        ' Range rate 0 and elevation 10 hold until a test calls Track.
        Track(Satellite, "0", "10")
    End Sub

    '追跡ソフトと同じ設定に書く
    Public Sub Track(ByVal Satellite As String, ByVal RangeRate As String, ByVal Elevation As String)
        SaveSetting("SatAuthor", "CALSAT32", "Satellite", Satellite)
        SaveSetting("SatAuthor", "CALSAT32", "RangeRate", RangeRate)
        SaveSetting("SatAuthor", "CALSAT32", "Elevation", Elevation)
    End Sub

    Public Function Radio(ByVal Model As String, ByVal Port As String, ByVal MainFreq As Long, ByVal SubFreq As Long) As Global.Radio.Radio
        Dim r As New Global.Radio.Radio(Model, Port, MainFreq, SubFreq)
        r.Start()
        Radios.Add(r)
        Return r
    End Function

    Public Function Open() As satControl
        Form = New satControl()
        ' Watch starts before Show so dialogs raised while the form loads are answered too.
        Watch.Start()
        Form.Show()
        ' 1200 ms exceeds Timer1's one-second interval, so the form has had time to tick once.
        Wait(1200)
        Return Form
    End Function

    'フォームを開き、CI-V と FREQ を押す
    Public Function OpenTuned() As satControl
        Open()
        Form.CIVButton.PerformClick()
        Form.FreqButton.PerformClick()
        Return Form
    End Function

    'メッセージ ループを回しながら待つ (Timer1 は1秒ごと)
    Public Sub Wait(ByVal ms As Integer)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        ' DoEvents keeps the form's Timer1 and Watch running on this thread while it waits.
        Do While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    '無線機が受けたコマンド (表示行の先頭の機種名の後ろ)
    Public Shared Function Commands(ByVal r As Global.Radio.Radio) As List(Of String)
        Dim list As New List(Of String)
        SyncLock r.Log
            For Each line As String In r.Log
                ' A Log line is Model, a space, the command padded to 24 characters, then " | ".
                ' Trimming the text between them gives the command, e.g. "IC-910 07 D0 ... |"
                ' gives "07 D0".
                list.Add(line.Substring(r.Model.Length + 1, line.IndexOf("|") - r.Model.Length - 1).Trim())
            Next
        End SyncLock
        Return list
    End Function

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        ' Every open form except the main one takes the next answer, or OK when Answers is empty.
        For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            Dim f As Form = Application.OpenForms(i)
            If f Is Form Then Continue For
            Dim answer As Object = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            ' A form with a private msgbox_text field is taken as a message box, and its text is
            ' recorded. Any other form is handled as a file dialog.
            Dim text As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(f)))
                f.DialogResult = CType(answer, DialogResult)
            ElseIf TypeOf answer Is String Then
                For Each c As Control In f.Controls
                    If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = CStr(answer)
                Next
                CType(f.AcceptButton, Button).PerformClick()
            Else
                f.DialogResult = CType(answer, DialogResult)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form closes before the radios stop, so the commands it sends on closing still reach
        ' them.
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then Form.Close()
        Watch.Dispose()
        For Each r As Global.Radio.Radio In Radios
            r.Stop()
        Next
        ' Clearing the saved INI path keeps a path chosen in one test from being read by the next.
        Global.TALNETIA.My.MySettings.Default.satIniPass = ""
        Global.TALNETIA.My.MySettings.Default.Save()
    End Sub
End Class
