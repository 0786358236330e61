' Tracks and shows a play session's counts: a history list of bonus rows in ListView1, summary
' text boxes with counts, rates and net balance, a coin picture picked by net balance, and a
' countdown panel. CDCHECK looks up the current CYMCOUNT in the YAKSET tables, raises NCDCOUNT and
' colours BC2, then hands off to SETCDGAMEN, which decides whether Panel8 or PictureBox2 is in
' front. BONUSDISP adds one row per bonus and keeps the chain state (RENCSU, RENMAX, HACOUNT,
' HINOUT) that SUDISP later shows. SUDISP redraws every summary box, refreshes the form and
' forwards to Form2 when F2OPEN is 1. SETGAMEN sets captions by HOKUTO and CTENABLE to match what
' SUDISP writes into TextBox2, TextBox3 and TextBox10.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Timer8 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Count of rows added by BONUSDISP; it also picks the MSMDSP row, so MSMDSP must hold at least
    ''' BPOS rows or the lookup goes out of range.
    ''' </summary>
    Dim BPOS As Integer
    Dim OUTCOUNT As Integer
    Dim GNCOUNT As Integer
    Dim HACOUNT As Integer
    Dim MGTCOUNT As Integer

    Dim NGTCOUNT As Integer
    ''' <summary>
    ''' Payout ratio times 10000, so 1.05 (105%) is stored as 10500 and later printed with two
    ''' decimals.
    ''' </summary>
    Dim DDRITU As Single
    Dim EERITU As Single
    Dim STWK As String
    Dim PICNO As Integer
    ''' <summary>
    ''' Set each time a coin picture is chosen; SUDISP only picks a new picture once this is zero or
    ''' below.
    ''' </summary>
    Dim PICCOUNT As Integer
    ''' <summary>
    ''' BBRK, RBRK and CBRK are blink phases for the Timer2, Timer3 and Timer4 handlers, flipped
    ''' between 0 and 1 on every tick.
    ''' </summary>
    Dim BBRK As Integer
    Dim RBRK As Integer
    Dim CBRK As Integer
    Dim CTNAME As Integer
    Dim CTENABLE As Integer

    ''' <summary>
    ''' Per-row text for new history rows, read at row BPOS - 1 and columns 1 to 14.
    ''' </summary>
    Dim MSMDSP(,) As String
    ''' <summary>
    ''' Largest game count that still counts as continuing a chain in BONUSDISP.
    ''' </summary>
    Dim RENCHAN As Integer
    Dim HOKUTO As Integer
    Dim KDISP As Integer
    Dim EGDISP As Integer
    Dim NKIN As Integer

    Dim FM2 As Form2
    ''' <summary>
    ''' Length of the current chain; 0 means no chain is open, RENMAX keeps the longest one.
    ''' </summary>
    Dim RENCSU As Integer
    Dim RENMAX As Integer
    ''' <summary>
    ''' Which view is in front: 0 for PictureBox2, 1 for Panel8. SETCDGAMEN checks it so
    ''' BringToFront and Refresh run only when the view actually changes.
    ''' </summary>
    Dim PNMODE As Integer
    Dim CDINCOUNT As Integer
    ''' <summary>
    ''' Net balance saved when a Hokuto-mode "初B" row is added, so the matching "終B" row can show
    ''' the gain since then.
    ''' </summary>
    Dim HINOUT As Integer
    ''' <summary>
    ''' Background colour for Label30 while a countdown is shown, set by CDCHECK before it calls
    ''' SETCDGAMEN.
    ''' </summary>
    Dim BC2 As System.Drawing.Color

    ''' <summary>
    ''' Uses CYMCOUNT as an index into the YAKSET tables: YAKSET4 rings the alarm, YAKSET3 gives a
    ''' countdown length, YAKSET1 picks the image and YAKSET5 sends a pulse.
    ''' </summary>
    Public Sub CDCHECK()
        ' Nothing happens unless REALTS is 1.
        If REALTS <> 1 Then Exit Sub
        Dim X As Integer
        X = CYMCOUNT
        ' Only indexes 1 to 17 are looked up; 0 or anything above 17 ends the call before any
        ' table is read.
        If X > 17 Or X = 0 Then Exit Sub
        If YAKSET4(X) <> 0 Then ALM()
        If YAKSET3(X) <> 0 Then
            ' The countdown is only ever raised, never shortened. With NCDCOUNT at 50 and
            ' YAKSET3(X) at 30, it stays 50 and CDINCOUNT is not set.
            If NCDCOUNT < YAKSET3(X) Then
                NCDCOUNT = YAKSET3(X)
                CDINCOUNT = 1
            End If
            ' Values 1 to 18 pick streams s1 to s18; any other value falls back to s18, the same
            ' stream SETCDGAMEN uses for the empty state.
            Select Case (YAKSET1(X))
                Case 1
                    PictureBox3.Image = Image.FromStream(s1)
                Case 2
                    PictureBox3.Image = Image.FromStream(s2)
                Case 3
                    PictureBox3.Image = Image.FromStream(s3)
                Case 4
                    PictureBox3.Image = Image.FromStream(s4)
                Case 5
                    PictureBox3.Image = Image.FromStream(s5)
                Case 6
                    PictureBox3.Image = Image.FromStream(s6)
                Case 7
                    PictureBox3.Image = Image.FromStream(s7)
                Case 8
                    PictureBox3.Image = Image.FromStream(s8)
                Case 9
                    PictureBox3.Image = Image.FromStream(s9)
                Case 10
                    PictureBox3.Image = Image.FromStream(s10)
                Case 11
                    PictureBox3.Image = Image.FromStream(s11)
                Case 12
                    PictureBox3.Image = Image.FromStream(s12)
                Case 13
                    PictureBox3.Image = Image.FromStream(s13)
                Case 14
                    PictureBox3.Image = Image.FromStream(s14)
                Case 15
                    PictureBox3.Image = Image.FromStream(s15)
                Case 16
                    PictureBox3.Image = Image.FromStream(s16)
                Case 17
                    PictureBox3.Image = Image.FromStream(s17)
                Case 18
                    PictureBox3.Image = Image.FromStream(s18)
                Case Else
                    PictureBox3.Image = Image.FromStream(s18)
            End Select
            Label36.Text = STR1(CYMCOUNT) + "枚払出"
            If YAKSET3(X) = 0 Then
                BC2 = Color.Silver
            Else : BC2 = Color.LightBlue
            End If
            ' Later checks override earlier ones, so Red from YAKSET5 beats LightCoral from
            ' YAKSET4, which beats LightBlue.
            If YAKSET4(X) <> 0 Then BC2 = Color.LightCoral
            If YAKSET5(X) <> 0 Then BC2 = Color.Red
            SETCDGAMEN()
        End If
        ' Checked apart from YAKSET3, so the pulse is sent even when there is no countdown: "Z"
        ' now, then "z" from Timer8 500 ms later.
        If YAKSET5(X) <> 0 Then
            SENDDATA("Z")
            Timer8.Interval = 500
            Timer8.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Ends the pulse that CDCHECK starts and stops itself, so each CDCHECK hit gives one "z".
    ''' </summary>
    Private Sub Timer8_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer8.Tick
        SENDDATA("z")
        Timer8.Enabled = False
    End Sub
    ''' <summary>
    ''' MD selects the row kind: 1 and 2 are the two main bonus kinds, 3 is the third kind or, in
    ''' Hokuto mode, a "初B" start marker, and 4 is a "終B" end marker used only in Hokuto mode.
    ''' </summary>
    Public Sub BONUSDISP(ByVal MD As Integer)
        BPOS = BPOS + 1
        Dim ITM As ListViewItem = New ListViewItem(STR3(BPOS, 3))
        ' The new row goes on top, which is why every later line edits Items(0).
        ListView1.Items.Insert(0, ITM)
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 1))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 2))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 3))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 4))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 5))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 6))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 7))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 8))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 9))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 10))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 11))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 12))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 13))
        ITM.SubItems.Add(MSMDSP(BPOS - 1, 14))
        ListView1.Items(0).SubItems(5).Text = STR2(TGCOUNT, 5)
        If HOKUTO = 0 Then
            ListView1.Items(0).SubItems(1).Text = STR2(GNCOUNT, 4)
            ListView1.Items(0).SubItems(5).Text = STR2(TGCOUNT, 5)
        Else
            ' In Hokuto mode an MD 1 row shows GNCOUNT and TGCOUNT 10 lower; GNCOUNT 25 shows as
            ' 15.
            If MD = 1 Then
                ListView1.Items(0).SubItems(1).Text = STR2(GNCOUNT - 10, 4)
                ListView1.Items(0).SubItems(5).Text = STR2(TGCOUNT - 10, 5)
            Else
                ListView1.Items(0).SubItems(1).Text = STR2(GNCOUNT, 4)
                ListView1.Items(0).SubItems(5).Text = STR2(TGCOUNT, 5)
            End If
        End If
        ' Only MD 1 and 2 move the chain. If GNCOUNT is within RENCHAN, the open chain grows by
        ' one; otherwise, or when no chain is open, a new chain starts at 1 and HACOUNT goes up.
        ' With RENCHAN 100, bonuses at 40 then 80 games give RENCSU 1 then 2, with HACOUNT up only
        ' once.
        If MD = 1 Or MD = 2 Then
            If GNCOUNT <= RENCHAN Then
                If RENCSU = 0 Then
                    RENCSU = 1 : HACOUNT = HACOUNT + 1
                    ListView1.Items(0).SubItems(4).Text = STR2(RENCSU, 2)
                Else
                    RENCSU = RENCSU + 1
                    ListView1.Items(0).SubItems(4).Text = STR2(RENCSU, 2)
                End If
            Else
                RENCSU = 1 : HACOUNT = HACOUNT + 1
                ListView1.Items(0).SubItems(4).Text = STR2(RENCSU, 2)
            End If
        End If
        If RENMAX < RENCSU Then RENMAX = RENCSU
        ' Each rate is skipped on a zero count to avoid dividing by zero. CInt rounds halves to
        ' even, so 1000 / 400 (2.5) shows 2.
        If BCOUNT <> 0 Then
            ListView1.Items(0).SubItems(10).Text = STR1(CInt(TGCOUNT / BCOUNT))
        End If
        If RCOUNT <> 0 Then
            ListView1.Items(0).SubItems(11).Text = STR1(CInt(TGCOUNT / RCOUNT))
        End If
        If CCOUNT <> 0 And HOKUTO = 0 Then
            ListView1.Items(0).SubItems(12).Text = STR1(CInt(TGCOUNT / CCOUNT))
        End If
        If (CCOUNT + RCOUNT + BCOUNT) <> 0 And HOKUTO = 0 Then
            ListView1.Items(0).SubItems(13).Text = STR1(CInt(TGCOUNT / (CCOUNT + RCOUNT + BCOUNT)))
        End If
        ' Net balance is written with an explicit sign; a negative value prints as "-" plus
        ' INCOUNT - OUTCOUNT, so it is never shown as a double negative.
        If OUTCOUNT - INCOUNT > 0 Then ListView1.Items(0).SubItems(6).Text = "+" + STR1(OUTCOUNT - INCOUNT)
        If OUTCOUNT - INCOUNT = 0 Then ListView1.Items(0).SubItems(6).Text = "0"
        If OUTCOUNT - INCOUNT < 0 Then ListView1.Items(0).SubItems(6).Text = "-" + STR1(INCOUNT - OUTCOUNT)
        Dim KETA As Integer
        If INCOUNT <> 0 And OUTCOUNT <> 0 Then
            DDRITU = OUTCOUNT / INCOUNT * 10000
            ' The rate is written only between 0.01% and 9999.99%. For OUTCOUNT 1050 and INCOUNT
            ' 1000, DDRITU is 10500; Str gives " 10500" with a leading space for the sign, and
            ' splitting off the last two digits gives " 105.00%".
            If DDRITU < 100000000 And DDRITU > 100 Then
                STWK = Str(Int(DDRITU))
                KETA = Len(STWK)
                STWK = Mid(STWK, 1, KETA - 2) & "." & Mid(STWK, KETA - 1, 2) & "%"
                ListView1.Items(0).SubItems(7).Text = STWK
            End If
        End If
        If NKIN > 0 Then ListView1.Items(0).SubItems(9).Text = "+" + STR1(NKIN)
        If NKIN < 0 Then ListView1.Items(0).SubItems(9).Text = "-" + STR1(NKIN)
        If NKIN = 0 Then ListView1.Items(0).SubItems(9).Text = "0"
        ' Uses EERITU as it stands and does not recompute it here; it is shown only when both
        ' counts are nonzero, with the same range check and formatting as the payout rate.
        If INCOUNT <> 0 And OUTCOUNT <> 0 Then
            If EERITU < 100000000 And EERITU > 100 Then
                STWK = Str(Int(EERITU))
                KETA = Len(STWK)
                STWK = Mid(STWK, 1, KETA - 2) & "." & Mid(STWK, KETA - 1, 2) & "%"
                ListView1.Items(0).SubItems(8).Text = STWK
            End If
        End If
        If HOKUTO = 0 Then
            Select Case MD
                Case 1
                    ListView1.Items(0).SubItems(2).Text = "BIG" + STR2(BCOUNT, 3)
                    ListView1.Items(0).ForeColor = Color.Red
                Case 2
                    ListView1.Items(0).SubItems(2).Text = "REG" + STR2(RCOUNT, 3)
                    ListView1.Items(0).ForeColor = Color.DeepSkyBlue
                Case 3
                    Dim ST1 As String
                    If CTNAME = 1 Then ST1 = "AT " Else ST1 = "CT "
                    If CheckBox8.Checked = True And CheckBox4.Checked = True Then ST1 = "MD"
                    ST1 = ST1 + STR2(CCOUNT, 3)
                    ListView1.Items(0).SubItems(2).Text = ST1
                    ListView1.Items(0).ForeColor = Color.Yellow
                    ListView1.Items(0).SubItems(3).Text = "-"
            End Select
        Else
            Select Case MD
                Case 1
                    ListView1.Items(0).SubItems(2).Text = "BB " + STR2(BCOUNT, 3)
                    ' A chain that has just started (RENCSU 1) shows pink, and a continuing chain
                    ' shows red.
                    If RENCSU = 1 Then
                        ListView1.Items(0).ForeColor = Color.Pink
                    Else
                        ListView1.Items(0).ForeColor = Color.Red
                    End If
                Case 2
                    ListView1.Items(0).SubItems(2).Text = "ERR" + STR2(RCOUNT, 3)
                    ListView1.Items(0).ForeColor = Color.DeepSkyBlue
                ' The start marker is numbered HACOUNT + 1, one ahead of the current first-hit
                ' count, and saves the balance in HINOUT.
                Case 3
                    Dim ST1 As String
                    ST1 = "初B"
                    ST1 = ST1 + STR2(HACOUNT + 1, 3)
                    ListView1.Items(0).SubItems(2).Text = ST1
                    ListView1.Items(0).ForeColor = Color.Yellow
                    ListView1.Items(0).SubItems(3).Text = "↑"
                    HINOUT = OUTCOUNT - INCOUNT
                ' Shows the gain since the last "初B" row; with HINOUT 200 and a net of 1700 now it
                ' shows 1500, and the chain is closed.
                Case 4
                    Dim ST1 As String
                    ST1 = "終B"
                    ST1 = ST1 + STR2(HACOUNT, 3)
                    ListView1.Items(0).SubItems(2).Text = ST1
                    ListView1.Items(0).ForeColor = Color.Yellow
                    ListView1.Items(0).SubItems(3).Text = OUTCOUNT - INCOUNT - HINOUT
                    RENCSU = 0
                Case Else
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Each tick swaps the colours of TextBox1, so the Timer2 interval sets the blink rate; Timer3
    ''' and Timer4 do the same for TextBox2 and TextBox3.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If BBRK = 1 Then
            BBRK = 0
            TextBox1.BackColor = Color.Red
            TextBox1.ForeColor = Color.White
        Else : BBRK = 1
            TextBox1.BackColor = Color.Black
            TextBox1.ForeColor = Color.Red
        End If
    End Sub
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        If RBRK = 1 Then
            RBRK = 0
            TextBox2.BackColor = Color.DeepSkyBlue
            TextBox2.ForeColor = Color.White
        Else : RBRK = 1
            TextBox2.BackColor = Color.Black
            TextBox2.ForeColor = Color.DeepSkyBlue
        End If
    End Sub
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        If CBRK = 1 Then
            CBRK = 0
            TextBox3.BackColor = Color.Yellow
            TextBox3.ForeColor = Color.White
        Else : CBRK = 1
            TextBox3.BackColor = Color.Black
            TextBox3.ForeColor = Color.Yellow
        End If
    End Sub
    ''' <summary>
    ''' Redraws every summary box from the shared counters and can be called again at any time, such
    ''' as after EGDISP changes.
    ''' </summary>
    Public Sub SUDISP()
        ' Outside a bonus, TextBox6 shows either net coins or NKIN in yen, chosen by KDISP; during
        ' a bonus it shows NGTCOUNT in red.
        If BNFLG = 0 Then
            TextBox6.ForeColor = Color.White
            If KDISP = 0 Then
                If OUTCOUNT - INCOUNT > 0 Then TextBox6.Text = "+" + STR1(OUTCOUNT - INCOUNT)
                If OUTCOUNT - INCOUNT = 0 Then TextBox6.Text = "0"
                If OUTCOUNT - INCOUNT < 0 Then TextBox6.Text = "-" + STR1(INCOUNT - OUTCOUNT)
            Else
                If NKIN > 0 Then TextBox6.Text = "+" + STR1(NKIN) + "円"
                If NKIN = 0 Then TextBox6.Text = "0円"
                If NKIN < 0 Then TextBox6.Text = "-" + STR1(NKIN) + "円"
            End If
        Else : TextBox6.ForeColor = Color.Red
            TextBox6.Text = NGTCOUNT
        End If
        ' Writes into the top history row, so ListView1 must already hold a row when BNFLG or
        ' RNFLG is set.
        If BNFLG = 1 Or (RNFLG = 1 And HOKUTO = 0) Then ListView1.Items(0).SubItems(3).Text = NGTCOUNT
        ' MGTCOUNT keeps the highest NGTCOUNT seen across calls.
        If MGTCOUNT < NGTCOUNT Then MGTCOUNT = NGTCOUNT
        TextBox7.Text = STR2(GNCOUNT, 4)
        TextBox12.Text = TGCOUNT
        TextBox4.Text = STR3(INCOUNT, 6)
        TextBox5.Text = STR3(OUTCOUNT, 6)
        TextBox13.Text = MGTCOUNT
        TextBox1.Text = BCOUNT
        If BCOUNT <> 0 Then TextBox8.Text = "1/" + STR1(CInt(TGCOUNT / BCOUNT)) Else TextBox8.Text = "1/-"
        If HOKUTO = 0 Then
            TextBox2.Text = RCOUNT
            If RCOUNT <> 0 Then TextBox9.Text = "1/" + STR1(CInt(TGCOUNT / RCOUNT)) Else TextBox9.Text = "1/-"
        Else
            TextBox2.Text = HACOUNT
            If HACOUNT <> 0 Then TextBox9.Text = "1/" + STR1(CInt(TGCOUNT / HACOUNT)) Else TextBox9.Text = "1/-"
        End If
        ' TextBox3 shows CCOUNT only when CTENABLE is 1 outside Hokuto mode; in every other case
        ' it shows the longest chain, which matches the "最高連続" caption that SETGAMEN sets.
        If CTENABLE = 1 Then
            If HOKUTO = 0 Then
                TextBox3.Text = CCOUNT
            Else
                TextBox3.Text = RENMAX
            End If
        Else : TextBox3.Text = RENMAX
        End If
        If CCOUNT <> 0 Then TextBox10.Text = "1/" + STR1(CInt(TGCOUNT / CCOUNT)) Else TextBox10.Text = "1/-"
        ' EGDISP chooses the payout rate or EERITU for TextBox14; if either count is zero it shows
        ' "0.00%", and a rate out of range blanks the box.
        If EGDISP = 0 Then
            Label11.Text = "出玉率"
            Dim KETA As Integer
            If INCOUNT <> 0 And OUTCOUNT <> 0 Then
                DDRITU = OUTCOUNT / INCOUNT * 10000
                If DDRITU < 100000000 And DDRITU > 100 Then
                    STWK = Str(Int(DDRITU))
                    KETA = Len(STWK)
                    STWK = Mid(STWK, 1, KETA - 2) & "." & Mid(STWK, KETA - 1, 2) & "%"
                    TextBox14.Text = STWK
                Else
                    TextBox14.Text = "          "
                End If
            Else : TextBox14.Text = "0.00%"
            End If
        Else
            Label11.Text = "営業率"
            Dim KETA As Integer
            If INCOUNT <> 0 And OUTCOUNT <> 0 Then
                If EERITU < 100000000 And EERITU > 100 Then
                    STWK = Str(Int(EERITU))
                    KETA = Len(STWK)
                    STWK = Mid(STWK, 1, KETA - 2) & "." & Mid(STWK, KETA - 1, 2) & "%"
                    TextBox14.Text = STWK
                Else
                    TextBox14.Text = "          "
                End If
            Else : TextBox14.Text = "0.00%"
            End If
        End If
        Dim CLS1 As System.Reflection.Assembly
        CLS1 = System.Reflection.Assembly.GetExecutingAssembly()
        ' The picture steps up with net balance: 0 or less is coin-1 and 1 to 350 is coin-2, up to
        ' coin-9 above 9000. Each choice also sets how long it lasts in PICCOUNT, so a higher
        ' balance keeps its picture longer.
        If PICCOUNT <= 0 Then
            Select Case OUTCOUNT - INCOUNT
                Case -9999999 To 0
                    PICNO = 1 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-1.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 15
                Case 1 To 350
                    PICNO = 2 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-2.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 30
                Case 351 To 1100
                    PICNO = 3 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-3.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 50
                Case 1101 To 2500
                    PICNO = 4 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-4.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 60
                Case 2501 To 3500
                    PICNO = 5 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-5.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 70
                Case 3501 To 5000
                    PICNO = 6 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-6.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 100
                Case 5001 To 7000
                    PICNO = 7 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-7.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 100
                Case 7001 To 9000
                    PICNO = 8 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-8.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 100
                ' 9000 is also inside the 7001 To 9000 case, and the first match wins, so 9000
                ' gives coin-8. A balance outside every case leaves the picture and PICCOUNT as
                ' they are.
                Case 9000 To 999999
                    PICNO = 9 : Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-9.gif")
                    PictureBox2.Image = Image.FromStream(s) : PICCOUNT = 150
            End Select
        End If
        ' When the balance drops to zero or below, this switches back to coin-1 as soon as
        ' PICCOUNT is under 20, without waiting for it to run out.
        If PICCOUNT < 20 And OUTCOUNT - INCOUNT <= 0 And PICNO <> 1 Then
            PICNO = 1
            Dim s As IO.Stream = CLS1.GetManifestResourceStream(CLS1.GetName().Name + ".coin-1.gif")
            PictureBox2.Image = Image.FromStream(s)
        End If
        ' A running countdown is redrawn with each update, so Label30 stays in step with NCDCOUNT.
        If NCDCOUNT <> 0 Then SETCDGAMEN()
        Me.Refresh()
        ' Form2 is refreshed only while F2OPEN says it is open, since FM2 is the form it calls
        ' into.
        If F2OPEN = 1 Then FM2.F2DISP()
    End Sub
    ''' <summary>
    ''' Clears the countdown; SETCDGAMEN then shows the empty panel, or brings PictureBox2 back when
    ''' PNMODES is 0.
    ''' </summary>
    Public Sub CDCLEAR()
        NCDCOUNT = 0
        SETCDGAMEN()
    End Sub
    ''' <summary>
    ''' With PNMODES 0, Panel8 is in front only while a countdown runs and PictureBox2 takes its
    ''' place when it ends; with any other PNMODES, Panel8 stays in front and just goes blank at
    ''' zero.
    ''' </summary>
    Public Sub SETCDGAMEN()
        If PNMODES = 0 Then
            If NCDCOUNT = 0 Then
                PictureBox3.Image = Image.FromStream(s18)
                Label30.BackColor = Color.Silver
                Label30.Text = ""
                Label36.Text = ""
                ' PNMODE is checked before the swap so the costly BringToFront and Refresh run
                ' once per change, not on every SUDISP call.
                If PNMODE <> 0 Then PictureBox2.BringToFront() : Me.Refresh()
                PNMODE = 0
            Else
                If PNMODE <> 1 Then Panel8.BringToFront() : Me.Refresh()
                Label30.BackColor = BC2
                Label30.Text = STR1(NCDCOUNT) + "G"
                PNMODE = 1
            End If
        Else
            If NCDCOUNT = 0 Then
                If PNMODE <> 1 Then Panel8.BringToFront() : Me.Refresh()
                PictureBox3.Image = Image.FromStream(s18)
                Label30.BackColor = Color.Silver
                Label30.Text = ""
                Label36.Text = ""
                PNMODE = 1
            Else
                If PNMODE <> 1 Then Panel8.BringToFront() : Me.Refresh()
                Label30.BackColor = BC2
                Label30.Text = STR1(NCDCOUNT) + "G"
                PNMODE = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click on the rate box switches it between payout rate and EERITU, then redraws at once.
    ''' </summary>
    Private Sub TextBox14_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseDown
        If EGDISP = 1 Then EGDISP = 0 Else EGDISP = 1
        ' Focus moves to Label3 so the read-only rate box does not keep a caret after the click.
        SUDISP() : Label3.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions to match the mode. HOKUTO 1 relabels the boxes for first hits and longest
    ''' chain and hides TextBox10, whose CCOUNT rate has no meaning there.
    ''' </summary>
    Public Sub SETGAMEN()
        If HOKUTO = 1 Then
            Label4.Text = "BATTLE B" : Label5.Text = "初当回数"
            Label6.Text = "最高連続" : TextBox10.Hide()
        Else
            Label4.Text = "BIG BONUS" : Label5.Text = "REG BONUS"
            ' AT wins when CTNAME is 1; MD needs both CheckBox8 and CheckBox4 checked, the same
            ' test BONUSDISP uses to label rows "MD".
            If CTENABLE = 1 Then
                If CTNAME = 1 Then
                    Label6.Text = "AT BONUS"
                    Button10.Text = "ＡＴ分布"
                ElseIf CheckBox8.Checked = True And CheckBox4.Checked = True Then
                    Label6.Text = "MD BONUS"
                    Button10.Text = "ＭＢ分布"
                Else
                    Label6.Text = "CT BONUS"
                    Button10.Text = "ＣＴ分布"
                End If
                TextBox10.Show()
            Else
                Label6.Text = "最高連続" : TextBox10.Hide()
                Button10.Text = "ＣＴ分布"
            End If
        End If
        Me.Refresh()
    End Sub

End Class
