Imports DATAKINGPC

''' <summary>
''' DSHUKEI, the tally of each received code, through the program's own replay (DTINIT2, as
''' Button8 runs it) or fed as TM1SUB feeds it live.
''' </summary>
Public Class TallyTests
    ' Two payouts (2 and 4 medals), a BIG with two payouts of 15, a REG with one of 8.
    Public Const SESSION As String = "SIIIOOIIIIIIOOOOIIIBIIIOOOOOOOOOOOOOOOIIIOOOOOOOOOOOOOOObIIIRIIIOOOOOOOOrIIIE"

    ''' <summary>Feeds the codes one by one as TM1SUB does while counting.</summary>
    Shared Sub Live(ByVal f As Form1, ByVal codes As String)
        Poke(f, "REALTS", 1)
        ' Peek returns the form's own array, so writes into sk land in SKDATA itself.
        Dim sk As Byte() = Peek(f, "SKDATA")
        For Each c In codes
            Poke(f, "HTC", CStr(c))
            f.DSHUKEI()
            ' The code is stored only after DSHUKEI has run with it in HTC, so during DSHUKEI,
            ' DPOS still names the slot the code will fill; Live adds no S or E around the codes.
            sk(Peek(f, "DPOS")) = AscW(c)
            Poke(f, "DPOS", Peek(f, "DPOS") + 1)
        Next
    End Sub

    Public Sub SessionGivesCountersAndBonusRows()
        Dim f = Behind()
        Replay(f, SESSION)
        Check.Equal("000027", f.TextBox4.Text)
        Check.Equal("000044", f.TextBox5.Text)
        Check.Equal("+17", f.TextBox6.Text)
        Check.Equal("   1", f.TextBox7.Text)
        Check.Equal("6", f.TextBox12.Text)
        Check.Equal("1", f.TextBox1.Text)
        Check.Equal("1/6", f.TextBox8.Text)
        Check.Equal("1", f.TextBox2.Text)
        Check.Equal("1/6", f.TextBox9.Text)
        Check.Equal(2, f.ListView1.Items.Count)
        Dim reg = f.ListView1.Items(0).SubItems, big = f.ListView1.Items(1).SubItems
        ' The list is newest first, so the REG is row 0. Going by the CSV header, subitems 1, 3,
        ' 5, 6 and 7 are G, gain, games so far, COUNTER and payout rate.
        Check.Equal("REG  1|   1|5|    5", reg(2).Text & "|" & reg(1).Text & "|" & reg(3).Text & "|" & reg(5).Text)
        ' The BIG gained 30 − 6 = 24, after a COUNTER of −6 and a rate of 50.00% (6 out for 12
        ' in). Its two 15-medal payouts stay out of slot 15 below.
        Check.Equal("BIG  1|   4|24|    4|-6| 50.00%", big(2).Text & "|" & big(1).Text & "|" & big(3).Text & "|" & big(5).Text & "|" & big(6).Text & "|" & big(7).Text)
        ' Win tally: one payout of 2, one of 4, one end of BB (16) and of RB (17).
        Check.Equal("1 1 1 1 0", CYCOUNT1(2) & " " & CYCOUNT1(4) & " " & CYCOUNT1(16) & " " & CYCOUNT1(17) & " " & CYCOUNT1(15))
        ' Histogram entries: BIG after 4 games, REG after 1.
        Check.Equal("1:4 2:1", Peek(f, "BNS")(0) & ":" & Peek(f, "BNC")(0) & " " & Peek(f, "BNS")(1) & ":" & Peek(f, "BNC")(1))
    End Sub

    Public Sub PayoutEndsAtTheNextCodeAndIsMarkedBySize()
        Dim f = Behind()
        Replay(f, "IIIOOOOIIIIIIOOOOOOOOOOOOOOOOOOOOIII")
        ' 4 medals, then 20: more than 15 counts in slot 20.
        Check.Equal("1 1", CYCOUNT1(4) & " " & CYCOUNT1(20))
        Check.Equal(2, YAKC)
        Check.Equal("4@1 20@3", YAKS(1) & "@" & YAKG(1) & " " & YAKS(2) & "@" & YAKG(2))
        ' A payout still running when the data ends is left to Timer7.
        Replay(f, "IIIOO")
        ' Nothing follows the two O codes, so they wait in CYMCOUNT until TM7SUB, called here
        ' directly, tallies a payout of 2.
        Check.Equal(2, CYMCOUNT)
        f.TM7SUB()
        Check.Equal("0 1", CYMCOUNT & " " & CYCOUNT1(2))
    End Sub

    Public Sub LivePayoutEndsWithTimer7()
        Dim f = Behind()
        Live(f, "IIIOOO")
        Check.Equal(True, f.Timer7.Enabled)
        ' Live calls no timer routine, so the payout of 3 is tallied only once Timer7 ticks while
        ' Pump handles messages.
        Pump(2, Function() CYCOUNT1(3) = 1)
        Check.Equal("1 0 1", CYCOUNT1(3) & " " & CYMCOUNT & " " & Peek(f, "SKDFLG"))
    End Sub

    Public Sub BonusMedalsGoToItsNetGainNotToGames()
        Dim f = Behind()
        Replay(f, "IIIIIIBIIIOOOOOOOOOOIII")
        Check.Equal("1 0 4 6", Peek(f, "BNFLG") & " " & Peek(f, "GNCOUNT") & " " & Peek(f, "NGTCOUNT") & " " & BSCOUNTIN)
        Check.Equal("2 10 0", TGCOUNT & " " & BSCOUNTOUT & " " & CYMCOUNT)
        Check.Equal("4", f.TextBox6.Text)
    End Sub

    Public Sub SingleBIgnoresReg()
        Dim f = Behind()
        f.CheckBox1.Checked = True
        Replay(f, "IIIRIIIOOOrIII")
        Check.Equal("0 0 3", RCOUNT & " " & Peek(f, "RNFLG") & " " & TGCOUNT)
        Check.Equal(1, CYCOUNT1(3))
    End Sub

    Public Sub CtCountsOnlyWhenEnabledAndKeepsTheGames()
        Dim f = Behind()
        Replay(f, "IIICIIIcIII")
        Check.Equal("0 3", Peek(f, "CCOUNT") & " " & Peek(f, "GNCOUNT"))
        f.CheckBox4.Checked = True
        Replay(f, "IIICIIIcIII")
        ' With CheckBox4 on, the CT counts, with BNS 3 (BIG is 1 and REG 2 above). GNCOUNT keeps 2
        ' of the 3 games, which the BIG check below shows are the ones outside the CT.
        Check.Equal("1 2 3", Peek(f, "CCOUNT") & " " & Peek(f, "GNCOUNT") & " " & Peek(f, "BNS")(0))
        Check.Equal("CT   1", f.ListView1.Items(0).SubItems(2).Text)
        ' A BIG after the CT still counts the games from before it.
        Replay(f, "IIICIIIcIIIBb")
        Check.Equal(2, Peek(f, "BNC")(1))
        f.CheckBox3.Checked = True
        Replay(f, "IIICIIIc")
        Check.Equal(0, Peek(f, "CCOUNT"))
    End Sub

    Public Sub HokutoChainStartsAndEndsPastRenchan()
        Dim f = Behind()
        f.CheckBox3.Checked = True
        Poke(f, "RENCHAN", 2)
        ' The second B comes one game after the first b, within RENCHAN 2, so the two BIGs chain.
        ' The closing three games end the chain with the 終B row.
        Replay(f, "IIIBOOObIIIBOObIIIIIIIII")
        Dim rows = f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray()
        Check.Equal("終B  1|BB   2|BB   1|初B  1", String.Join("|", rows))
        Check.Equal("0 1 2", Peek(f, "RENCSU") & " " & Peek(f, "HACOUNT") & " " & Peek(f, "RENMAX"))
    End Sub

    Public Sub CountdownAlarmAndMarkFollowThePayoutSettings()
        Dim f = Behind()
        YAKSET3(4) = 2
        YAKSET4(4) = 1
        Live(f, "IIIOOOOI")
        Check.Equal(2, Peek(f, "NCDCOUNT"))
        Check.Equal("2G", f.Label30.Text)
        ' This is read from the log named by DK_STUB_LOG in this process's own environment, not
        ' from the device.log that StartDevice sets.
        Check.Equal(True, IO.File.ReadAllText(Environment.GetEnvironmentVariable("DK_STUB_LOG")).Contains("ALARM.WAV"))
        Live(f, "IIIIII")
        Check.Equal(0, Peek(f, "NCDCOUNT"))
        Check.Equal("", f.Label30.Text)
    End Sub

    Public Sub NetYenAndBusinessRateFollowTheExchangeRate()
        Dim f = Behind()
        ' The net is 15 − 10 = +5 medals, one 100-yen unit at that rate, and 15 out for 10 in
        ' gives 150.00%.
        Replay(f, "IIIIIIIIIIOOOOOOOOOOOOOOO")
        ' 15 out for 10 in at 5 medals per 100 yen.
        Check.Equal("+100円", ClickedText(f, f.TextBox6))
        Check.Equal(" 150.00%", ClickedText(f, f.TextBox14))
        f.ComboBox6.Text = "6"
        f.COMB6SET()
        Replay(f, "IIIIIIIIIIOOOOOOOOOOOOOOO")
        ' At 6 medals per 100 yen: 5 × 100 / 6 = 83.33, kept as 83.
        Check.Equal(83, Peek(f, "NKIN"))
    End Sub

    Shared Function ClickedText(ByVal f As Form1, ByVal box As TextBox) As String
        ' The handler is found by the box's name; for a box without a MouseDown handler named that
        ' way, GetMethod returns Nothing and the call fails.
        Run(f, box.Name & "_MouseDown", box, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Return box.Text
    End Function

    Public Sub NearTheEndOfSkdataCountingStops()
        Dim f = Behind()
        Poke(f, "DPOS", UBound(Peek(f, "SKDATA")) - 500)
        Live(f, "I")
        Check.Equal(1, Peek(f, "LIMFLG"))
        Click(f.Button6)
        Check.Equal("データがリミット条件を超えました。集計できません。", f.StatusBar1.Panels(1).Text)
    End Sub

    Public Sub RegAndMdRowsPointAtTheirChartStarts()
        Dim f = Behind()
        f.CheckBox4.Checked = True
        f.CheckBox8.Checked = True
        Replay(f, "IIIIIICIIIIIIcIIIIIIRIIIrIII")
        Check.Equal("1 2 2", Peek(f, "SLMPT")(1) & " " & Peek(f, "SLRPT")(1) & " " & Peek(f, "SLRGC"))
        ' CheckBox8 makes the C..c bonus an MD row; since the list is newest first, it is row 1,
        ' behind the REG.
        Check.Equal("MD  1", f.ListView1.Items(1).SubItems(2).Text)
    End Sub

    Public Sub RecalculationRedrawsTheChartItsButtonDrew()
        Dim f = Behind()
        ' Button3 is clicked on an empty tally, so the chart read below is the one DTINIT2 redraws
        ' during Replay.
        Click(f.Button3)
        Replay(f, SESSION)
        ' Button3's chart is the magenta histogram of all bonuses (DISPG6), not DISPG4's red one.
        Dim bm As Bitmap = f.PictureBox1.Image
        Dim colours As New HashSet(Of Integer)
        For x = 0 To bm.Width - 1
            For y = 0 To bm.Height - 1
                colours.Add(bm.GetPixel(x, y).ToArgb())
            Next
        Next
        Check.Equal("True False", colours.Contains(Color.FromArgb(240, 0, 240).ToArgb()) & " " & colours.Contains(Color.FromArgb(240, 0, 0).ToArgb()))
    End Sub
End Class
