''' <summary>
''' スタンドイン: 衛星追跡ソフト CALSAT32 の代わり。
''' 衛星名、レンジレート(m/s)、仰角(度)を受け取り、CALSAT32 と同じ設定 (SatAuthor / CALSAT32) に書き込む。
''' 使い方: Tracker.exe 衛星名 レンジレート 仰角   例: mono Tracker.exe FO-29 -3500 25.4
''' </summary>
Module Tracker
    Function Main(ByVal args As String()) As Integer
        If args.Length < 3 Then
            Console.WriteLine("使い方: Tracker.exe 衛星名 レンジレート(m/s) 仰角(度)")
            Return 1
        End If
        SaveSetting("SatAuthor", "CALSAT32", "Satellite", args(0))
        SaveSetting("SatAuthor", "CALSAT32", "RangeRate", args(1))
        SaveSetting("SatAuthor", "CALSAT32", "Elevation", args(2))
        Console.WriteLine("Satellite=" & args(0) & " RangeRate=" & args(1) & " Elevation=" & args(2))
        Return 0
    End Function
End Module
