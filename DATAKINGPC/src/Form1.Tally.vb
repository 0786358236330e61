' Takes the characters received since the last timer tick, tallies each one as a medal or bonus
' event, logs it in SKDATA, and redraws the selected chart when a bonus count has changed. TM1SUB
' reads the string through GETDT and puts each character in HTC before calling DSHUKEI, then
' stores it at DPOS. DSHUKEI updates counters and flags shared across Form1, and opens and closes
' bonus rows through BNSTART and BNEND. GRIDCALY separately maps a span to a grid step in GYGRID.
Imports System.Threading.Thread
Imports Microsoft.Win32
Imports Microsoft.Win32.SafeHandles
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Drawing.Color

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Length of the last read; when it is zero the tick ends before any display work.
    ''' </summary>
    Private RDBYTESU As Integer
    ''' <summary>
    ''' Count of accepted "C" starts, used as the SLMPT index and compared in TM1SUB to decide on a
    ''' redraw.
    ''' </summary>
    Private CCOUNT As Integer


    Private DSPON As Integer
    ''' <summary>
    ''' The character being tallied; it must be set before DSHUKEI is called, because DSHUKEI reads
    ''' it.
    ''' </summary>
    Private HTC As String

    ''' <summary>
    ''' Chart mode: 1 draws once per character through DISPGPART, and 2 to 7 redraw once per tick
    ''' when a count changed.
    ''' </summary>
    Private GRMODE As Integer
    ''' <summary>
    ''' Last code tallied in the tick; if it is non-empty after the loop, data arrived.
    ''' </summary>
    Private DSPM As String


    ''' <summary>
    ''' Picks a quarter of the band's upper bound in 2000-wide bands up to 76000, so 5000 falls in
    ''' 4001–6000 and gives 1500; any value outside 0 to 240000 falls to Case Else and gives 70000.
    ''' </summary>
    Public Sub GRIDCALY(ByRef WKSABUN As Object)

        Select Case WKSABUN
            Case 0 To 2000
                GYGRID = 500
            Case 2001 To 4000
                GYGRID = 1000
            Case 4001 To 6000
                GYGRID = 1500
            Case 6001 To 8000
                GYGRID = 2000
            Case 8001 To 10000
                GYGRID = 2500
            Case 10001 To 12000
                GYGRID = 3000
            Case 12001 To 14000
                GYGRID = 3500
            Case 14001 To 16000
                GYGRID = 4000
            Case 16001 To 18000
                GYGRID = 4500
            Case 18001 To 20000
                GYGRID = 5000
            Case 20001 To 22000
                GYGRID = 5500
            Case 22001 To 24000
                GYGRID = 6000
            Case 24001 To 26000
                GYGRID = 6500
            Case 26001 To 28000
                GYGRID = 7000
            Case 28001 To 30000
                GYGRID = 7500
            Case 30001 To 32000
                GYGRID = 8000
            Case 32001 To 34000
                GYGRID = 8500
            Case 34001 To 36000
                GYGRID = 9000
            Case 36001 To 38000
                GYGRID = 9500
            Case 38001 To 40000
                GYGRID = 10000
            Case 40001 To 42000
                GYGRID = 10500
            Case 42001 To 44000
                GYGRID = 11000
            Case 44001 To 46000
                GYGRID = 11500
            Case 46001 To 48000
                GYGRID = 12000
            Case 48001 To 50000
                GYGRID = 12500
            Case 50001 To 52000
                GYGRID = 13000
            Case 52001 To 54000
                GYGRID = 13500
            Case 54001 To 56000
                GYGRID = 14000
            Case 56001 To 58000
                GYGRID = 14500
            Case 58001 To 60000
                GYGRID = 15000
            Case 60001 To 62000
                GYGRID = 15500
            Case 62001 To 64000
                GYGRID = 16000
            Case 64001 To 66000
                GYGRID = 16500
            Case 66001 To 68000
                GYGRID = 17000
            Case 68001 To 70000
                GYGRID = 17500
            Case 70001 To 72000
                GYGRID = 18000
            Case 72001 To 74000
                GYGRID = 18500
            Case 74001 To 76000
                GYGRID = 19000

            ' From here the bands widen, but the step is still a quarter of the top: 90000 lies in
            ' 84001–100000 and gives 25000.
            Case 76001 To 80000
                GYGRID = 20000
            Case 80001 To 84000
                GYGRID = 21000

            Case 84001 To 100000
                GYGRID = 25000
            Case 100001 To 120000
                GYGRID = 30000
            Case 120001 To 140000
                GYGRID = 35000
            Case 140001 To 160000
                GYGRID = 40000
            Case 160001 To 180000
                GYGRID = 45000
            Case 180001 To 200000
                GYGRID = 50000
            Case 200001 To 220000
                GYGRID = 55000
            Case 220001 To 240000
                GYGRID = 60000
            Case Else
                GYGRID = 70000

        End Select


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        TM1SUB()

    End Sub

    Public Sub TM1SUB()

        ' With SKFLG at zero, ticks do nothing and nothing is logged.
        If SKFLG = 0 Then Exit Sub

        Dim N As Integer

        Dim DATA As String

        Dim COUNTBX As Integer
        Dim COUNTRX As Integer
        Dim COUNTCX As Integer

        ' Counts are taken before tallying, so the chart is redrawn only when this tick's codes
        ' started a BIG, REG or CT.
        COUNTBX = BCOUNT
        COUNTRX = RCOUNT
        COUNTCX = CCOUNT


        DSPON = 1


        DATA = ""
        GETDT(DATA)
        RDBYTESU = Len(DATA)
        If RDBYTESU = 0 Then Exit Sub

        DSPM = ""
        For N = 1 To Len(DATA)

            HTC = Mid(DATA, N, 1)
            DSPON = 1
            DSHUKEI()

            ' Stored after DSHUKEI, so DSHUKEI sees DPOS as the slot this code will fill.
            SKDATA(DPOS) = Asc(HTC)

            If GRMODE = 1 Then DISPGPART()

            ' DPOS moves one slot per character; DSHUKEI raises LIMFLG as the array nears full.
            DPOS += 1

        Next
        If DSPM <> "" Then StatusBar1.Panels(3).Text = "データ受信"


        ' Totals are refreshed once per tick, after every character has been tallied.
        SUDISP()


        If COUNTBX <> BCOUNT Or COUNTRX <> RCOUNT Or COUNTCX <> CCOUNT Then
            Select Case GRMODE

                Case 2
                    DISPG2()

                Case 3
                    DISPG3()

                Case 4
                    DISPG6()
                Case 5
                    DISPG4()

                Case 6
                    DISPG5()

                Case 7
                    DISPG7()

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Tallies the code in HTC, recorded at DPOS: "I"/"O" medal in/out, "B"/"b", "R"/"r", "C"/"c"
    ''' bonus start/end. "S", "E", "P" and "p" are not tallied.
    ''' </summary>
    Public Sub DSHUKEI()
        If REALTS = 1 Then SKDFLG = 1
        ' Room is kept for the closing codes that SKSTOP appends.
        If DPOS >= UBound(SKDATA) - 1000 Then LIMFLG = 1
        DSPM = HTC
        ' Any code other than a medal out ends the payout under way.
        If CYMCOUNT <> 0 And HTC <> "O" Then TM7SUB()
        ' Taken before the Select, so a start or end code changes the bonus state only for later
        ' codes.
        Dim BONUS As Boolean = (BNFLG = 1 Or RNFLG = 1 Or CNFLG = 1)
        Select Case HTC
            Case "I"
                INCOUNT = INCOUNT + 1
                ' Medals in outside BIG and REG are counted, and during a CT only when MDCOUNT is
                ' 0; YAKMARK divides this count by 3 to get games.
                If BNFLG = 0 And RNFLG = 0 And (CNFLG = 0 Or MDCOUNT() = 0) Then HGTCOUNT = HGTCOUNT + 1
                If BONUS Then
                    BSCOUNTIN = BSCOUNTIN + 1
                    ' NGTCOUNT is the bonus's net medals: in subtracts and out adds, and BNSTART
                    ' resets it.
                    NGTCOUNT = NGTCOUNT - 1
                Else
                    IN3C = IN3C + 1
                    ' Every third medal in outside a bonus counts as one game.
                    If IN3C = 3 Then
                        IN3C = 0
                        GNCOUNT = GNCOUNT + 1
                        TGCOUNT = TGCOUNT + 1
                        PICCOUNT = PICCOUNT - 1
                        If NCDCOUNT <> 0 Then
                            NCDCOUNT = NCDCOUNT - 1
                            If NCDCOUNT = 0 Then CDCLEAR()
                        End If
                        If HOKUTO = 1 And RENCSU > 0 And GNCOUNT > RENCHAN Then BONUSDISP(4)
                    End If
                End If
            Case "O"
                OUTCOUNT = OUTCOUNT + 1
                If BONUS Then
                    BSCOUNTOUT = BSCOUNTOUT + 1
                    NGTCOUNT = NGTCOUNT + 1
                Else
                    ' Payout medals accumulate until the next non-"O" code, or until Timer7 fires,
                    ' ends the payout through TM7SUB.
                    CYMCOUNT = CYMCOUNT + 1
                    ' Timer7 ends the payout when no more medals follow.
                    If REALTS = 1 Then
                        ' Disabling and re-enabling restarts the 500 ms wait, so each further "O"
                        ' pushes the end of the payout back.
                        Timer7.Enabled = False
                        Timer7.Interval = 500
                        Timer7.Enabled = True
                    End If
                End If
            Case "B"
                BCOUNT = BCOUNT + 1
                BNFLG = 1
                If HOKUTO = 1 And RENCSU = 0 Then BONUSDISP(3)
                BNSTART(1)
                Timer2.Enabled = True
            Case "b"
                ' The row keeps the bonus's final net gain.
                SUDISP()
                BNFLG = 0
                Timer2.Enabled = False
                TextBox1.BackColor = Color.Black
                TextBox1.ForeColor = Color.Red
                BNEND(16)
            Case "R"
                ' A repeated "R" while RNFLG is 1 is ignored, so one REG is never counted twice.
                If SINDISABLE = 0 And RNFLG = 0 Then
                    RCOUNT = RCOUNT + 1
                    RNFLG = 1
                    SLRPT(RCOUNT) = RCOUNT + MDCOUNT()
                    BNSTART(2)
                    Timer3.Enabled = True
                End If
            Case "r"
                If SINDISABLE = 0 Then
                    SUDISP()
                    RNFLG = 0
                    Timer3.Enabled = False
                    TextBox2.BackColor = Color.Black
                    TextBox2.ForeColor = Color.DeepSkyBlue
                    BNEND(17)
                End If
            Case "C"
                If CTENABLE = 1 And HOKUTO = 0 Then
                    CCOUNT = CCOUNT + 1
                    CNFLG = 1
                    SLMPT(CCOUNT) = RCOUNT + MDCOUNT()
                    BNSTART(3)
                    Timer4.Enabled = True
                End If
            ' A CT end does not go through BNEND, so it adds no chart mark.
            Case "c"
                If CTENABLE = 1 And HOKUTO = 0 Then
                    CNFLG = 0
                    Timer4.Enabled = False
                    TextBox3.BackColor = Color.Black
                    TextBox3.ForeColor = Color.Yellow
                End If
        End Select
        If HTC = "I" Or HTC = "O" Then
            ' For example, OUT 600, IN 500 and KOKAN 50 give NKIN 200 and EERITU
            ' 600/500*10000*5/50 = 1200; EERITU is left unchanged while INCOUNT is 0.
            NKIN = (OUTCOUNT - INCOUNT) * 100 / KOKAN
            If INCOUNT <> 0 Then EERITU = OUTCOUNT / INCOUNT * 10000 * 5 / KOKAN
        End If
    End Sub

    ''' <summary>
    ''' Starts a bonus row of type MD (1 BIG, 2 REG, 3 CT) with the games played since the last
    ''' BIG or REG; a CT does not restart that count.
    ''' </summary>
    Private Sub BNSTART(ByVal MD As Integer)
        NGTCOUNT = 0
        ' The row keeps the games counted before this start, since GNCOUNT is reset below.
        BNS(BNPOS) = MD
        BNC(BNPOS) = GNCOUNT
        BNPOS = BNPOS + 1
        BONUSDISP(MD)
        ' A CT keeps the game count running, so a later BIG or REG row still includes the games
        ' played before the CT.
        If MD <> 3 Then
            GNCOUNT = 0
            IN3C = 0
        End If
    End Sub

    ''' <summary>
    ''' The end of a BIG (16) or REG (17) counts as that YAKSET index, for the countdown and the
    ''' chart mark.
    ''' </summary>
    Private Sub BNEND(ByVal X As Integer)
        ' X is placed in CYMCOUNT for CDCHECK and YAKMARK to read, then cleared, so the next code
        ' does not call TM7SUB.
        CYMCOUNT = X
        CYCOUNT1(X) = CYCOUNT1(X) + 1
        CDCHECK()
        YAKMARK()
        CYMCOUNT = 0
    End Sub

    ''' <summary>
    ''' Records the payout in CYMCOUNT for the chart marks, at the games LINEMAKE counts outside
    ''' BIG and REG.
    ''' </summary>
    Private Sub YAKMARK()
        ' YAKC is incremented first, so the first mark lands at index 1.
        YAKC = YAKC + 1
        YAKS(YAKC) = CYMCOUNT
        ' Medal-in counts become whole games, for example 301 gives 100.
        YAKG(YAKC) = Int(HGTCOUNT / 3)
    End Sub

    ''' <summary>
    ''' CT starts that LINEMAKE shades as REG (MD mode: CheckBox8 and CheckBox4).
    ''' </summary>
    Private Function MDCOUNT() As Integer
        ' CCOUNT is returned only when both boxes are checked, so CT starts are then added into
        ' the REG totals in SLRPT and SLMPT.
        If CheckBox8.Checked = True And CheckBox4.Checked = True Then Return CCOUNT
        Return 0
    End Function

End Class
