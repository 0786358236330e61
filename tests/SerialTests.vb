Imports System.IO
Imports System.Reflection
Imports DATAKINGPC

''' <summary>
''' What Form1 does over the serial line, through its own handlers, with the device
''' stand-in behind COM1 (or, for "nothing answers", a plain empty file named COM1).
''' </summary>
Public Class SerialTests

    ''' <summary>
    ''' The form on screen as the running program has it: Form1_Load (and the key check in it) has
    ''' run already, so Show() from a handler must not run it again.
    ''' </summary>
    Shared Function Shown(ByVal f As Form1) As Form1
        GetType(Form).GetField("is_loaded", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, True)
        f.Show()
        Return f
    End Function

    ''' <summary>The commands the device received so far, in order.</summary>
    Shared Function Received() As String
        If Not File.Exists("device.log") Then Return ""
        Return String.Concat(File.ReadAllLines("device.log").Where(Function(l) l.StartsWith("device: received ")).Select(Function(l) l.Substring(17)))
    End Function

    Shared Function InFront(ByVal f As Form1) As String
        Return f.Controls.Cast(Of Control).First(Function(c) TypeOf c Is Panel).Name
    End Function

    Shared Function Boder() As String
        Return GetSetting("DTKING", "WINDOWPOSITION", "BODER", "")
    End Function

    ''' <summary>Panel4 as Form1_Load leaves it when the hardware has not been recognised yet.</summary>
    Shared Function BeforeRecognition() As Form1
        SaveSetting("DTKING", "WINDOWPOSITION", "BODER", "")
        Dim f = Shown(Behind())
        f.Panel4.BringToFront()
        f.Button11.Show()
        f.MenuItem1.Enabled = False : f.MenuItem4.Enabled = False : f.MenuItem8.Enabled = False : f.MenuItem10.Enabled = False
        Return f
    End Function

    Public Sub RecognitionSavesBoderAndOpensTheMenus()
        Dim f = BeforeRecognition()
        StartDevice("")
        Click(f.Button11)
        Check.Equal("1122", Boder())
        Check.Equal(False, f.Button11.Visible)
        Check.Equal("True True True True", UiTests.Menus(f))
        Check.Equal("Panel1", InFront(f))
        Check.Equal("V", Received())
    End Sub

    Public Sub NothingAnsweringIsReported()
        Dim f = BeforeRecognition()
        File.WriteAllText("COM1", "")
        Click(f.Button11)
        Check.Equal("データキング-PCの接続が確認できません。", f.Label19.Text)
        Check.Equal(True, f.Button11.Visible)
        Check.Equal("", Boder())
        Check.Equal("False False False False", UiTests.Menus(f))
        Check.Equal("Panel4", InFront(f))
        ' Counting does not start either.
        f.Panel1.BringToFront()
        Click(f.Button6)
        Check.Equal("データキング-PC本体の接続が確認できません。", f.StatusBar1.Panels(1).Text)
        Check.Equal("集計開始(&S) False 0 0", f.Button6.Text & " " & f.Timer1.Enabled & " " & Peek(f, "SKFLG") & " " & Peek(f, "DPOS"))
        ' Nor when the port does not open at all (each try's message answered OK): no count, and
        ' both monitors go back to the main panel.
        File.Delete("COM1")
        Answer(Enumerable.Repeat(Of Object)(DialogResult.OK, 350).ToArray())
        Click(f.Button6)
        Check.Equal("集計開始(&S) False 0", f.Button6.Text & " " & f.Timer1.Enabled & " " & Peek(f, "SKFLG"))
        f.MenuItem18.PerformClick()
        Check.Equal("Panel1 False True", InFront(f) & " " & f.Timer6.Enabled & " " & f.MenuItem1.Enabled)
        f.MenuItem16.PerformClick()
        Check.Equal("Panel1 False True", InFront(f) & " " & f.Timer5.Enabled & " " & f.MenuItem1.Enabled)
    End Sub

    Public Sub CountingFollowsTheDeviceAndAgreesWithItsReplay()
        Dim session = TallyTests.SESSION
        Dim codes = session.Substring(1, session.Length - 2)
        Dim f = Behind()
        StartDevice(codes)
        Click(f.Button6)
        Check.Equal("カウントスタートしました。 True", f.StatusBar1.Panels(1).Text & " " & f.Timer1.Enabled)
        Pump(20, Function() Peek(f, "DPOS") = session.Length - 1)
        ' TextBox3: the longest chain (the REG came within RENCHAN = 100 games of the BIG).
        Check.Equal("000027 000044    1 6 1 1 2", f.TextBox4.Text & " " & f.TextBox5.Text & " " & f.TextBox7.Text & " " & f.TextBox12.Text & " " & f.TextBox1.Text & " " & f.TextBox2.Text & " " & f.TextBox3.Text)
        Check.Equal(2, f.ListView1.Items.Count)
        Click(f.Button6)
        Check.Equal("カウント停止しました。 False", f.StatusBar1.Panels(1).Text & " " & f.Timer1.Enabled)
        ' The run is recorded between the "S" of the start and the "E" of the stop.
        Dim sk As Byte() = Peek(f, "SKDATA")
        Check.Equal(session, Text.Encoding.ASCII.GetString(sk, 0, Peek(f, "DPOS")))
        ' The session reopened (replayed from SKDATA) shows what the live count showed.
        Dim live = Shows(f)
        f.DTINIT2()
        Check.Equal(live, Shows(f))
    End Sub

    Public Sub CodesArrivingJustBeforeTheStopAreRecorded()
        Dim f = Behind()
        StartDevice("IIIOOIII")
        Click(f.Button6)
        ' The device sends both games before Timer1's first tick; the stop still reads them.
        Pump(0.8)
        Click(f.Button6)
        Dim sk As Byte() = Peek(f, "SKDATA")
        Check.Equal("SIIIOOIIIE", Text.Encoding.ASCII.GetString(sk, 0, Peek(f, "DPOS")))
        Check.Equal("000006 000002", f.TextBox4.Text & " " & f.TextBox5.Text)
    End Sub

    Shared Function Shows(ByVal f As Form1) As String
        Dim boxes = Enumerable.Range(1, 14).Select(Function(i) f.Controls.Find("TextBox" & i, True)(0).Text)
        Dim rows = f.ListView1.Items.Cast(Of ListViewItem).Select(Function(r) String.Join("|", r.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)))
        Return String.Join(" ", boxes) & " / " & String.Join(" / ", rows)
    End Function

    Public Sub AutoPlayStopPayoutSendsZThenz()
        Dim f = Behind()
        StartDevice("")
        YAKSET5(2) = 1
        ' A payout of 3 (no stop set for it), then one of 2, ended by Timer7 as while counting.
        TallyTests.Live(f, "IIIOOOIIIOO")
        Pump(3, Function() Received().Contains("z"))
        Check.Equal("Zz", Received())
    End Sub

    Public Sub LightSensorMonitorFollowsPAndp()
        Dim f = Shown(Behind())
        ' Eight games between P and p: Timer5 (500 ms) reads each on its own.
        StartDevice("P" & String.Concat(Enumerable.Repeat("III", 8)) & "p")
        f.MenuItem16.PerformClick()
        Check.Equal("Panel6", InFront(f))
        Dim seen = f.Label33.Text, last = seen
        Pump(8, Function()
                    If f.Label33.Text <> last Then last = f.Label33.Text : seen &= " " & last
                    Return seen = "OFF ON OFF"
                End Function)
        Check.Equal("OFF ON OFF", seen)
        Click(f.Button14)
        Check.Equal("Panel1 False True", InFront(f) & " " & f.Timer5.Enabled & " " & f.MenuItem1.Enabled)
    End Sub

    Public Sub DataMonitorListsEachCodeNewestFirst()
        Dim f = Shown(Behind())
        ' Every code the device sends; "E" (run end) has no meaning here: 未知の信号.
        StartDevice("SIIIOBbRrCcPpE")
        f.MenuItem18.PerformClick()
        Check.Equal("Panel7 データモニター中です。", InFront(f) & " " & f.StatusBar1.Panels(1).Text)
        Pump(5, Function() f.ListBox2.Items.Count = 14)
        Check.Equal("00014: 未知の信号を検出|00013: 光センサーＯＦＦ検出|00012: 光センサーＯＮ検出|" &
                    "00011: ＣＴ(ＡＴ)ボーナス終了検出|00010: ＣＴ(ＡＴ)ボーナス開始検出|00009: ＲＥＧボーナス終了検出|" &
                    "00008: ＲＥＧボーナス開始検出|00007: ＢＩＧボーナス終了検出|00006: ＢＩＧボーナス開始検出|" &
                    "00005: メダル１枚払い出し検出|00004: メダル１枚投入検出|00003: メダル１枚投入検出|" &
                    "00002: メダル１枚投入検出|00001: 本体電源ＯＮ検出", Listed(f))
        Click(f.Button15)
        Check.Equal("", Listed(f))
        Click(f.Button16)
        Check.Equal("Panel1 False True", InFront(f) & " " & f.Timer6.Enabled & " " & f.MenuItem1.Enabled)
        ' Monitoring again: the device sends the codes again and the numbering starts over.
        f.MenuItem18.PerformClick()
        Pump(5, Function() f.ListBox2.Items.Count = 14)
        Check.Equal("00014: 未知の信号を検出", f.ListBox2.Items(0))
        Check.Equal("VRVR", Received())
    End Sub

    Shared Function Listed(ByVal f As Form1) As String
        Return String.Join("|", f.ListBox2.Items.Cast(Of String))
    End Function
End Class
