''' <summary>
''' スタンドイン: 無線機 (IC-910, IC-756, IC-756PRO, IC-756PRO2 は CI-V、TS-790, K-3 はテキスト コマンド) の代わり。
''' 擬似端末を開いて指定の名前 (例 /dev/ttyUSB0) でリンクし、TALNETIA が送るコマンドに答える。
''' MAIN と SUB それぞれの周波数、モード、トーンを覚え、コマンドごとに1行、その後の状態を表示する。
''' 使い方: Radio.exe 機種 ポート名 [MAIN 周波数] [SUB 周波数]   例: mono Radio.exe IC-910 /dev/ttyUSB0 145950000 435850000
''' </summary>
Public Class Radio
    Private Declare Function posix_openpt Lib "libc.so.6" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc.so.6" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc.so.6" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc.so.6" (ByVal fd As Integer) As IntPtr
    Private Declare Function open Lib "libc.so.6" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function close Lib "libc.so.6" (ByVal fd As Integer) As Integer
    Private Declare Function read Lib "libc.so.6" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function write Lib "libc.so.6" (ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr

    Public ReadOnly Model As String
    Public ReadOnly PortName As String
    Public Freq(1) As Long                                      '0 = MAIN, 1 = SUB
    Public Mode() As String = {"USB", "USB"}
    Public Tone() As String = {"0000", "0000"}
    Public ToneOn(1) As Boolean
    Public Band As Integer = 0                                  '選択中のバンド
    Public Sat As Boolean = False                               'サテライト モード
    Public ReadOnly Log As New List(Of String)                  '表示した行

    Private master As Integer = -1
    Private slave As Integer = -1

    Public Sub New(ByVal Model As String, ByVal PortName As String, ByVal MainFreq As Long, ByVal SubFreq As Long)
        Me.Model = Model
        Me.PortName = PortName
        Freq(0) = MainFreq
        Freq(1) = SubFreq
    End Sub

    Public Shared Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.WriteLine("使い方: Radio.exe 機種 ポート名 [MAIN 周波数] [SUB 周波数]")
            Return
        End If
        Dim r As New Radio(args(0), args(1), If(args.Length > 2, CLng(args(2)), 145000000), If(args.Length > 3, CLng(args(3)), 435000000))
        r.Start()
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    '擬似端末を開き、PortName でリンクして受信を始める
    Public Sub Start()
        master = posix_openpt(2)                                'O_RDWR
        grantpt(master)
        unlockpt(master)
        Dim pts As String = Runtime.InteropServices.Marshal.PtrToStringAnsi(ptsname(master))
        slave = open(pts, 2)                                    'スレーブを開いたままにして、相手が閉じても読めるようにする
        If (New IO.FileInfo(PortName).Attributes And IO.FileAttributes.ReparsePoint) <> 0 Then IO.File.Delete(PortName) '前のリンクだけを消す
        Dim ln As New Diagnostics.ProcessStartInfo("ln", "-s " & pts & " " & PortName) With {.UseShellExecute = False}
        Diagnostics.Process.Start(ln).WaitForExit()
        Print("開始 " & PortName & " -> " & pts)
        Dim t As New Threading.Thread(AddressOf Receive) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        IO.File.Delete(PortName)
        close(slave)
        close(master)
    End Sub

    Private Sub Receive()
        Dim buf(255) As Byte
        Dim pending As New List(Of Byte)
        Do
            Dim n As Integer = read(master, buf, New IntPtr(buf.Length)).ToInt32()
            If n <= 0 Then Exit Do
            For k As Integer = 0 To n - 1
                pending.Add(buf(k))
                If Model.StartsWith("IC") AndAlso buf(k) = &HFD Then
                    Dim s As Integer = pending.IndexOf(&HFE)
                    If s >= 0 Then CIV(pending.GetRange(s, pending.Count - s).ToArray())
                    pending.Clear()
                ElseIf Not Model.StartsWith("IC") AndAlso buf(k) = AscW(";") Then
                    Command(System.Text.Encoding.ASCII.GetString(pending.ToArray(), 0, pending.Count - 1))
                    pending.Clear()
                End If
            Next
        Loop
    End Sub

    'CI-V フレーム FE FE 相手 E0 コマンド ... FD。まずエコーを返す
    Private Sub CIV(ByVal f As Byte())
        Send(f)
        Dim d As String = BitConverter.ToString(f, 4, f.Length - 5).Replace("-", " ")
        ' Set commands get only the echo back. A CI-V radio also answers each set command with an
        ' FB (OK) or FA (NG) frame, which this stub never sends.
        Select Case f(4)
            Case &H3
                Dim reply As New List(Of Byte)({&HFE, &HFE, f(3), f(2), &H3})
                Dim digits As String = Format(Freq(Band), "0000000000")
                For p As Integer = 8 To 0 Step -2
                    reply.Add(Convert.ToByte(digits.Substring(p, 2), 16))
                Next
                reply.Add(&HFD)
                Send(reply.ToArray())
            Case &H5
                Dim digits As String = ""
                For p As Integer = 9 To 5 Step -1
                    digits &= f(p).ToString("X2")
                Next
                Freq(Band) = CLng(digits)
            Case &H6
                Mode(Band) = Choose(f(5) + 1, "LSB", "USB", "?", "CW", "?", "FM")
            Case &H7
                If f(5) = &HD0 Then Band = 0
                If f(5) = &HD1 Then Band = 1
                If f(5) = &HB0 Then Exchange()
            Case &H1A
                Sat = (f(6) = 1)
            Case &H16
                ToneOn(Band) = (f(6) = 1)
            Case &H1B
                Tone(Band) = f(6).ToString("X2") & f(7).ToString("X2")
        End Select
        Print(d)
    End Sub

    'テキスト コマンド (";" で終わる)
    Private Sub Command(ByVal c As String)
        If c = "FA" Then
            Send(System.Text.Encoding.ASCII.GetBytes("FA" & Format(Freq(Band), "00000000000") & ";"))
        ElseIf c.StartsWith("FA") Then
            Freq(Band) = CLng(c.Substring(2))
        ElseIf c = "DC1" Then
            Band = 0
        ElseIf c = "DC0" Then
            Band = 1
        ElseIf c.StartsWith("MD") Then
            Mode(Band) = Choose(CInt(c.Substring(2)), "LSB", "USB", "CW", "FM")
        ElseIf c.StartsWith("TO") Then
            ToneOn(Band) = (c = "TO1")
        ElseIf c.StartsWith("TN") Then
            Tone(Band) = c.Substring(2)
        End If
        Print(c & ";")
    End Sub

    Private Sub Exchange()
        Dim f As Long = Freq(0) : Freq(0) = Freq(1) : Freq(1) = f
        Dim m As String = Mode(0) : Mode(0) = Mode(1) : Mode(1) = m
    End Sub

    Private Sub Send(ByVal b As Byte())
        write(master, b, New IntPtr(b.Length))
    End Sub

    Private Sub Print(ByVal c As String)
        Dim line As String = String.Format("{0} {1,-24} | {2}MAIN {3} {4} トーン {5} {6} | {7}SUB {8} {9} トーン {10} {11} | SAT {12}",
            Model, c, If(Band = 0, "*", ""), Freq(0), Mode(0), Tone(0), If(ToneOn(0), "ON", "OFF"),
            If(Band = 1, "*", ""), Freq(1), Mode(1), Tone(1), If(ToneOn(1), "ON", "OFF"), If(Sat, "ON", "OFF"))
        SyncLock Log
            Log.Add(line)
        End SyncLock
        Console.WriteLine(line)
    End Sub
End Class
