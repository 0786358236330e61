Imports System.IO
Imports DATAKINGPC

''' <summary>
''' Form1's screens, menus and buttons as its handlers join them: the start and key panels, the
''' panels behind the check, the display menu, the charts, files, printing and closing.
''' </summary>
Public Class UiTests
    Shared Function Menus(ByVal f As Form1) As String
        ' Enabled prints as True or False, so the result reads like "False False False False".
        Return String.Join(" ", {f.MenuItem1, f.MenuItem4, f.MenuItem8, f.MenuItem10}.Select(Function(m) m.Enabled))
    End Function

    Shared Function Here(ByVal name As String) As String
        ' A full path means the file dialog that Answer fills in opens this file whatever folder
        ' the dialog starts in.
        Return Path.Combine(Environment.CurrentDirectory, name)
    End Function

    Public Sub StartShowsTheKeyPanelRefusesAWrongKeyAndKeepsTheWindowPlace()
        ' A plain New Form1 rather than Behind, so Show runs Form1_Load with its start screen and
        ' key check.
        Dim f As New Form1()
        Dim t0 = DateTime.Now
        f.Show()
        ' The start screen stays about two seconds, then the key panel is in front.
        Check.Equal(True, (DateTime.Now - t0).TotalSeconds >= 2)
        ' Child index 0 is the front of the z-order.
        Check.Equal(0, f.Controls.GetChildIndex(f.Panel5))
        Check.Equal("False False False False False", Menus(f) & " " & f.MenuItem12.Enabled)
        f.TextBox15.Text = "12345678"
        Click(f.Button12)
        Check.Equal("ソフトウエアーキーコードが違います。", f.Label23.Text)
        ' The bounds set before Button13 closes the form come back on the next Form1's Show.
        f.SetBounds(37, 41, 700, 520)
        Click(f.Button13)
        ' Either a disposed form or one that is merely hidden passes.
        Check.Equal(True, f.IsDisposed OrElse Not f.Visible)
        Dim g As New Form1()
        g.Show()
        Check.Equal("37 41 700 520", g.Left & " " & g.Top & " " & g.Width & " " & g.Height)
    End Sub

    ''' <summary>
    ''' Copies started with start.sh, each from its own directory, see each other; the
    ''' second one is titled "(2)".
    ''' </summary>
    Public Sub SecondCopyStartedWithStartShIsTitledTwo()
        ' Each call starts a new xwininfo; it prints window names in double quotes, so (2)"
        ' matches a title that ends in (2).
        Dim titles = Function() Process.Start(New ProcessStartInfo("xwininfo", "-root -children") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Try
            For Each n In {"copy1", "copy2"}
                Directory.CreateDirectory(n)
                Process.Start(New ProcessStartInfo(Environment.GetEnvironmentVariable("DK_REPO") & "/start.sh") With {.WorkingDirectory = n, .UseShellExecute = False})
                ' Each start waits, for up to 20 seconds, until that many DATAKINGPC processes are
                ' running.
                Pump(20, Function() Process.GetProcessesByName("DATAKINGPC").Length = If(n = "copy1", 1, 2))
            Next
            Pump(20, Function() titles().Contains("(2)"""))
            Check.Equal(True, titles().Contains("(2)"""))
        Finally
            ' Every DATAKINGPC process is killed whether the check passed or not, so no copy
            ' outlives the test.
            For Each p In Process.GetProcessesByName("DATAKINGPC")
                p.Kill()
            Next
        End Try
    End Sub

    Public Sub ConditionsPanelHoldsTheMenusUntilOkRecounts()
        Dim f = Behind()
        f.MenuItem4.PerformClick()
        Check.Equal(0, f.Controls.GetChildIndex(f.Panel2))
        Check.Equal("False False False False False", Menus(f) & " " & f.MenuItem20.Enabled)
        ' Codes recorded but not yet counted: OK counts them again.
        Dim sk As Byte() = Peek(f, "SKDATA")
        For i = 0 To 4
            sk(i) = AscW("IIIOO"(i))
        Next
        Poke(f, "DPOS", 5)
        Click(f.Button8)
        Check.Equal(0, f.Controls.GetChildIndex(f.Panel1))
        Check.Equal("True True True True True", Menus(f) & " " & f.MenuItem20.Enabled)
        Check.Equal("000003 000002", f.TextBox4.Text & " " & f.TextBox5.Text)
    End Sub

    Public Sub PortMenuShowsThePortPanel()
        Dim f = Behind()
        f.MenuItem8.PerformClick()
        ' The port panel disables the same four menus as the conditions panel.
        Check.Equal(0, f.Controls.GetChildIndex(f.Panel4))
        Check.Equal("False False False False", Menus(f))
    End Sub

    Public Sub ScaleMenuRedrawsAtItsScaleAndChecksOnlyIt()
        Dim f = Behind()
        Dim items = {f.MenuItem27, f.MenuItem28, f.MenuItem29, f.MenuItem30, f.MenuItem31}
        ' MenuItem27 to MenuItem30 are scales 1 to 4 at 630 pixels each, so scale 3 gives 1890,
        ' and only the clicked item is checked.
        For n = 1 To 4
            items(n - 1).PerformClick()
            Check.Equal(n & " " & 630 * n, SLSCALEQ & " " & f.PictureBox1.Image.Width)
            Check.Equal(n - 1, Array.FindIndex(items, Function(m) m.Checked))
            Check.Equal(1, items.Count(Function(m) m.Checked))
        Next
        ' Automatic: the 640 x 480 window is scale 1.
        f.Size = New Size(640, 480)
        f.MenuItem31.PerformClick()
        ' The automatic item sets SLSCALEQ to 5 and draws the 640 x 480 window at scale 1's width
        ' of 630.
        Check.Equal("5 630 4", SLSCALEQ & " " & f.PictureBox1.Image.Width & " " & Array.FindIndex(items, Function(m) m.Checked))
    End Sub

    Public Sub ShadingAndCountdownMenusToggleWithTheirChecks()
        Dim f = Behind()
        ' Each item flips its flag between 0 and 1 along with its check, so two rounds of clicks
        ' bring all three back to 0.
        For Each m In {f.MenuItem24, f.MenuItem25, f.MenuItem26}
            m.PerformClick()
        Next
        Check.Equal("1 1 1 True True True", SLBLINE & " " & SLRLINE & " " & SLBNSET & " " & f.MenuItem24.Checked & " " & f.MenuItem25.Checked & " " & f.MenuItem26.Checked)
        For Each m In {f.MenuItem24, f.MenuItem25, f.MenuItem26}
            m.PerformClick()
        Next
        Check.Equal("0 0 0 False False False", SLBLINE & " " & SLRLINE & " " & SLBNSET & " " & f.MenuItem24.Checked & " " & f.MenuItem25.Checked & " " & f.MenuItem26.Checked)
        ' The countdown panel in front always, then only while counting down.
        f.MenuItem22.PerformClick()
        ' A lower child index is further in front, so Panel8 before PictureBox2 puts the countdown
        ' panel over the chart.
        Check.Equal("1 True True", Peek(f, "PNMODES") & " " & f.MenuItem22.Checked & " " & (f.Panel1.Controls.GetChildIndex(f.Panel8) < f.Panel1.Controls.GetChildIndex(f.PictureBox2)))
        f.MenuItem22.PerformClick()
        Check.Equal("0 False False", Peek(f, "PNMODES") & " " & f.MenuItem22.Checked & " " & (f.Panel1.Controls.GetChildIndex(f.Panel8) < f.Panel1.Controls.GetChildIndex(f.PictureBox2)))
    End Sub

    Public Sub MarkSizeMenuChecksOneSizeAndSizeMenuRestores640x480()
        Dim f = Behind()
        ' The items are listed so that MenuItem39, 38 and 37 give MKSIZE 1, 2 and 3.
        Dim items = {f.MenuItem39, f.MenuItem38, f.MenuItem37}
        For n = 1 To 3
            items(n - 1).PerformClick()
            Check.Equal(n, MKSIZE)
            Check.Equal(n - 1, Array.FindIndex(items, Function(m) m.Checked))
            Check.Equal(1, items.Count(Function(m) m.Checked))
        Next
        f.Size = New Size(900, 700)
        ' MenuItem40 brings a 900 x 700 window back to 640 x 480.
        f.MenuItem40.PerformClick()
        Check.Equal("640 480", f.Width & " " & f.Height)
    End Sub

    Public Sub EachChartButtonDrawsItsChartAndIsTheOnlyOneLit()
        Dim f = Behind()
        f.CheckBox4.Checked = True
        Replay(f, TallyTests.SESSION & "IIICIIIcIII")
        Dim buttons = {f.Button1, f.Button9, f.Button2, f.Button3, f.Button4, f.Button5, f.Button10}
        ' Button1 comes last, after the six others. Each click must put a new Image in PictureBox1
        ' and make its own button the only White one.
        For Each b In buttons.Skip(1).Concat({f.Button1})
            Dim before = f.PictureBox1.Image
            Click(b)
            Check.Equal(b.Name & " True 630", b.Name & " " & (f.PictureBox1.Image IsNot before) & " " & f.PictureBox1.Image.Width)
            Check.Equal(b.Name, String.Join(" ", buttons.Where(Function(x) x.BackColor = Color.White).Select(Function(x) x.Name)))
            Check.Equal(6, buttons.Count(Function(x) x.BackColor = Color.Silver))
        Next
        ' A CT left out of the bonus bars does not shift their colours: the BIG's bar is red.
        Replay(f, "SIIICIIIcIIIBIIIbIIIRIIIrE")
        Click(f.Button9)
        Check.Equal(Color.FromArgb(240, 0, 0).ToArgb(), CType(f.PictureBox1.Image, Bitmap).GetPixel(100, 154).ToArgb())
    End Sub

    Public Sub SavedSessionOpensWithTheSameCountsRowsAndName()
        Dim f = Behind()
        f.TextBox11.Text = "台A"
        f.CheckBox4.Checked = True
        Replay(f, TallyTests.SESSION & "IIICIIIcIII")
        ' The answer is queued before the click because the file dialog is modal: Ui's Watch timer
        ' answers it while it is open.
        Answer(Here("session1.DKD"))
        f.MenuItem3.PerformClick()
        Dim g = Behind()
        g.CheckBox7.Checked = True
        Answer(Here("session1.DKD"))
        ' TotalProcessorTime covers every thread of this process, so the bound holds for all work
        ' done during the load.
        Dim cpu = Process.GetCurrentProcess().TotalProcessorTime
        g.MenuItem2.PerformClick()
        ' The second's pause after the load does not spin; a flag saved off clears the box.
        Check.Equal("True False", ((Process.GetCurrentProcess().TotalProcessorTime - cpu).TotalSeconds < 0.5) & " " & g.CheckBox7.Checked)
        For Each name In {"TextBox1", "TextBox2", "TextBox3", "TextBox4", "TextBox5", "TextBox6", "TextBox7", "TextBox12", "TextBox11", "TextBox14"}
            Check.Equal(name & " " & f.Controls.Find(name, True)(0).Text, name & " " & g.Controls.Find(name, True)(0).Text)
        Next
        Check.Equal(Rows(f), Rows(g))
        ' There are three rows: the session's BIG and REG, and the CT after them.
        Check.Equal(3, g.ListView1.Items.Count)
        Check.Equal(True, g.CheckBox4.Checked)
    End Sub

    ''' <summary>The list's rows, each as its 14 columns joined with commas.</summary>
    Shared Function Rows(ByVal f As Form1) As String
        ' Take(14) keeps only the columns the CSV header names; any later subitems are left out.
        Return String.Join("|", f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(",", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(14).Select(Function(s) s.Text))))
    End Function

    Public Sub EmptySessionFileIsRefusedAndClearsTheTally()
        Dim f = Behind()
        Replay(f, TallyTests.SESSION)
        File.WriteAllText(Here("empty.DKD"), "")
        ' The answers go in order: the path for the open dialog, then OK for the message box that
        ' follows it.
        Answer(Here("empty.DKD"), DialogResult.OK)
        f.MenuItem2.PerformClick()
        Check.Equal("　ファイルが正しくありません。中断しました。", String.Join("|", Said))
        ' The refused file still clears what the SESSION replay had tallied.
        Check.Equal("000000 0", f.TextBox4.Text & " " & f.ListView1.Items.Count)
    End Sub

    Public Sub SavedSettingsOpenOnAFreshSession()
        Dim f = Behind()
        f.CheckBox7.Checked = True
        f.ComboBox7.Text = "50"
        YAKSET1(5) = 7 : YAKSET2(5) = 1 : YAKSET3(5) = 120 : YAKSET4(5) = 1 : YAKSET5(5) = 1
        Answer(Here("settings1.DKD"))
        f.MenuItem33.PerformClick()
        Dim g = Behind()
        ' YAKSET3 is not a field of the form, yet g's set-up leaves it at 0, so f's 120 can come
        ' back only from the file.
        Check.Equal("False 0", g.CheckBox7.Checked & " " & YAKSET3(5))
        ' CheckBox1 is set before the load, so the False after it is the file's value; ComboBox7's
        ' 50 also comes back as RENCHAN 50.
        g.CheckBox1.Checked = True
        Answer(Here("settings1.DKD"))
        g.MenuItem32.PerformClick()
        Check.Equal("True 1 50 50 False 0", g.CheckBox7.Checked & " " & IN3MODE & " " & g.ComboBox7.Text & " " & Peek(g, "RENCHAN") & " " & g.CheckBox1.Checked & " " & Peek(g, "SINDISABLE"))
        Check.Equal("7 1 120 1 1", YAKSET1(5) & " " & YAKSET2(5) & " " & YAKSET3(5) & " " & YAKSET4(5) & " " & YAKSET5(5))
    End Sub

    Public Sub BonusHistoryCsvHasTheHeaderAndOneLinePerRowOldestFirst()
        Dim f = Behind()
        ' Live leaves the tally unsaved (SKDFLG 1), and writing the CSV must not change that.
        TallyTests.Live(f, TallyTests.SESSION)
        Answer(Here("history1.CSV"))
        f.MenuItem17.PerformClick()
        ' The tally itself is still unsaved.
        Check.Equal(1, Peek(f, "SKDFLG"))
        Dim lines = File.ReadAllLines(Here("history1.CSV"))
        Check.Equal("NO.,G,種別,獲得数,連,累計G数,COUNTER,出玉率,営業率,収支金額,BB確率,RB確率,CT･AT･MD確率,合成確率", lines(0))
        Dim shown = Rows(f).Split("|"c)
        ' Rows are shown newest first but written oldest first, so the second shown row is the
        ' file's first data line.
        Check.Equal(shown(1) & "|" & shown(0), lines(1) & "|" & lines(2))
        Check.Equal(3, lines.Length)
    End Sub

    Public Sub CancelledFileDialogsChangeNothing()
        Dim f = Behind()
        TallyTests.Live(f, "IIIOOI")
        For Each m In {f.MenuItem3, f.MenuItem32, f.MenuItem33, f.MenuItem17}
            Answer(DialogResult.Cancel)
            m.PerformClick()
            ' Cancel leaves SKDFLG at 1 and the status text empty, which is why the expected text
            ' ends in a space.
            Check.Equal(m.Text & " 1 ", m.Text & " " & Peek(f, "SKDFLG") & " " & f.StatusBar1.Panels(1).Text)
        Next
    End Sub

    Public Sub PrintGoesToThePdfPrinterAtScaleOne()
        Dim f = Behind()
        Replay(f, TallyTests.SESSION)
        f.MenuItem28.PerformClick()
        ' The home directory is the sixth field of the user's line in /etc/passwd.
        Dim home = File.ReadAllLines("/etc/passwd").First(Function(l) l.StartsWith(Environment.UserName & ":")).Split(":"c)(5)
        Dim pdfs = Path.Combine(home, "PDF")
        Dim start = DateTime.Now.AddSeconds(-1)
        ' Only a PDF written from one second before the print onward counts.
        Dim printed As Func(Of Boolean) = Function() Directory.Exists(pdfs) AndAlso Directory.GetFiles(pdfs, "*.pdf").Any(Function(p) File.GetLastWriteTime(p) >= start)
        Dim drawn = 0
        ' The handler records the chart's width at the moment the page is drawn.
        AddHandler f.PrintDocument1.PrintPage, Sub(s, e) drawn = f.PictureBox1.Image.Width
        Answer(DialogResult.OK)
        f.MenuItem9.PerformClick()
        ' The page takes the chart at scale 1; the chosen scale comes back after it.
        Check.Equal("630 2 1260", drawn & " " & SLSCALEQ & " " & f.PictureBox1.Image.Width)
        Pump(20, printed)
        Check.Equal(True, printed())
    End Sub

    Public Sub ClosingWithAnUnsavedTallyAsksAndCancelKeepsTheWindow()
        Dim f = Behind()
        TallyTests.Live(f, "IIIOOI")
        Dim e As New System.ComponentModel.CancelEventArgs()
        Answer(DialogResult.Cancel)
        ' Form1_Closing is called directly with a fresh CancelEventArgs, so the form stays open
        ' for the second call whatever the first one decides.
        f.Form1_Closing(f, e)
        Check.Equal("集計値が変更されています。終了しますか？ True", String.Join("|", Said) & " " & e.Cancel)
        e = New System.ComponentModel.CancelEventArgs()
        Answer(DialogResult.OK)
        f.Form1_Closing(f, e)
        Check.Equal(False, e.Cancel)
    End Sub

    Public Sub NewWithAnUnsavedTallyAsksAndCancelKeepsTheData()
        Dim f = Behind()
        TallyTests.Live(f, "IIIOOI")
        Answer(DialogResult.Cancel)
        f.MenuItem7.PerformClick()
        Check.Equal("集計値が変更されています。現在の集計値を破棄しますか？ 4 6", String.Join("|", Said) & " " & Peek(f, "INCOUNT") & " " & Peek(f, "DPOS"))
        Answer(DialogResult.OK)
        f.MenuItem7.PerformClick()
        Check.Equal("0 0", Peek(f, "INCOUNT") & " " & Peek(f, "DPOS"))
    End Sub
End Class
