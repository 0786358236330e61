' Resets and rebuilds the form's tallies and charts from the stored code sequence SKDATA. DTINIT
' returns everything to a blank start. DTINIT2 clears only derived totals, replays each stored
' code through DSHUKEI, then redraws the chart that GRMODE selects. For the line chart, DISPGSC
' replaces PictureBox1's bitmap with an empty grid. LINEMAKE then takes one code per call and
' keeps its pen position and counters (SLX1, SLY1, GIN, GIN2, GIN3, GOUT, GXCP) in form-level
' fields between calls. DISPGALL replays every code after DISPGSC, DISPGPART adds one more code to
' the existing bitmap, and DISPG2 draws a separate bar chart from BNC and BNS.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Math
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Full reset to a blank session: clears counters, flags, list rows and option controls, and
    ''' resets the name and file label. It also reallocates the chart arrays and copies YAKSET0 into
    ''' YAKSET1 for indices 1 to 17 while zeroing YAKSET2 to YAKSET5. The displays, and the second
    ''' form when F2OPEN is 1, are refreshed only after all state is cleared.
    ''' </summary>
    Public Sub DTINIT()
        IN3C = 0
        IN3MODE = 0

        LIMFLG = 0
        SKDFLG = 0
        KOKAN = 5

        ComboBox6.Text = 5

        ' Removes the first row BPOS times using the old BPOS value, so BPOS is zeroed only
        ' afterwards; the list must hold at least BPOS rows or RemoveAt throws.
        For KS% = 0 To BPOS - 1
            ListView1.Items.RemoveAt(0)
        Next

        ' Only indices 1 to 100 are cleared; index 0 of CTCI and CTCO is left as is.
        For KS% = 1 To 100
            CTCI(KS%) = 0
            CTCO(KS%) = 0
        Next

        CTCC = 0

        DPOS = 0
        CTHPOS = 0
        BPOS = 0
        BNPOS = 0
        SKFLG = 0

        INCOUNT = 0
        OUTCOUNT = 0
        INBCOUNT = 0
        GNCOUNT = 0
        TGCOUNT = 0
        BNCOUNT = 0
        HACOUNT = 0
        MGTCOUNT = 0
        NGTCOUNT = 0
        HGTCOUNT = 0
        BCOUNT = 0
        RCOUNT = 0
        CCOUNT = 0
        BNFLG = 0
        RNFLG = 0
        CNFLG = 0
        DDRITU = 0!
        STWK = ""
        DSPON = 0
        NSETI = 0
        HTC = ""
        PICNO = 0
        BMARK = 0
        BIGENABLE = 0
        REGENABLE = 0
        CTENABLE = 0
        SINDISABLE = 0
        SINCHECKG = 0
        CT3CHECKG = 0
        CTSENSER = 1
        BNSTCFLG = 0
        CTNAME = 0
        CTBIG = 0
        BRESET = 0
        RRESET = 0
        CRESET = 0
        BBRK = 0
        RBRK = 0
        CBRK = 0
        BSFLG1 = 0
        BSFLG2 = 0
        YAKC = 0

        HOKUTO = 0

        CheckBox4.Checked = False
        RadioButton1.Checked = True
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = False
        ComboBox3.SelectedIndex = 1
        ComboBox4.SelectedIndex = 1
        ComboBox1.SelectedIndex = 1
        CheckBox5.Checked = False
        CheckBox6.Checked = False
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox8.Checked = False

        SETGAMEN()

        GCMAX = 0
        GCMIN = 0
        GCSABUN = 0

        SKNAME = "無題"
        TextBox11.Text = SKNAME
        RDFNAME = ""
        Label25.Text = ""

        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False

        TextBox1.BackColor = Color.Black
        TextBox1.ForeColor = Color.Red
        TextBox2.BackColor = Color.Black
        TextBox2.ForeColor = Color.DeepSkyBlue
        TextBox3.BackColor = Color.Black
        TextBox3.ForeColor = Color.Yellow

        RENCHAN = 100
        ComboBox7.Text = "100"

        PICCOUNT = 0
        PICNO = 0

        NGRMODE = 1
        MAXLOW = 0

        NKIN = 0

        EERITU = 0!
        BSCOUNTIN = 0
        BSCOUNTOUT = 0
        CYSTOP = 0
        CYALL1 = 0
        CYALL2 = 0
        CYALL3 = 0
        CYALL4 = 0
        CYJAC = 0
        SLGCOUNT = 0
        CYMCOUNT = 0
        RCYMCOUNT = 0
        SLBBGFLG = 0
        SLRBGFLG = 0
        SLBGC = 0
        SLRGC = 0
        RENCSU = 0
        RENMAX = 0

        CYCLEAR()

        SLSET()

        GIN = 0
        GIN2 = 0
        GIN3 = 0
        GOUT = 0
        GXCP = 1
        ' The pen returns to the chart origin. GXCP restarts at 1 because LINEMAKE draws its next
        ' segment once Int(GIN2 / 3) exceeds GXGRID1 * GXCP.
        SLX1 = GXSTART
        SLY1 = GYSTART
        ' ReDim without Preserve discards old contents and zero-fills, which LINEMAKE needs
        ' because it treats a zero slot in LNPC and LCG as not yet written.
        ReDim SLPC(600)
        ReDim SLPB(600)
        ReDim SLPK(600)
        ReDim LNPX(1000)
        ReDim LNPY(1000)
        ReDim LNPC(1000)
        ReDim LNPI(1000)
        ReDim LNPO(1000)
        ReDim YAKS(20000)
        ReDim YAKG(20000)
        ReDim LCG(2500)
        ReDim LCY(2500)
        For KS% = 1 To 17
            YAKSET1(KS%) = YAKSET0(KS%)
            YAKSET2(KS%) = 0
            YAKSET3(KS%) = 0
            YAKSET4(KS%) = 0
            YAKSET5(KS%) = 0
        Next
        SUDISP()
        BTCHG()
        SCCALC()
        DISPGALL()

        If F2OPEN = 1 Then
            FM2.F2PDISPALL()
            FM2.F2CDISPALL()
            FM2.YAKSWDISPALL()
        End If
    End Sub
    ''' <summary>
    ''' Zeroes indices 0 to 30 inclusive of the four CYCOUNT arrays plus their totals.
    ''' </summary>
    Public Sub CYCLEAR()
        For KS% = 0 To 30
            CYCOUNT1(KS%) = 0
            CYCOUNT2(KS%) = 0
            CYCOUNT3(KS%) = 0
            CYCOUNT4(KS%) = 0
        Next
        CYALL1 = 0
        CYALL2 = 0
        CYALL3 = 0
        CYALL4 = 0
    End Sub
    ''' <summary>
    ''' Rebuilds totals from the recorded codes without discarding them: SKDATA, the name, KOKAN,
    ''' RENCHAN and most control selections survive, unlike in DTINIT.
    ''' </summary>
    Public Sub DTINIT2()
        IN3C = 0


        LIMFLG = 0
        SKDFLG = 0
        For KS% = 0 To BPOS - 1
            ListView1.Items.RemoveAt(0)
        Next

        For KS% = 1 To 100
            CTCI(KS%) = 0
            CTCO(KS%) = 0
        Next

        CTCC = 0

        CTHPOS = 0
        BPOS = 0
        BNPOS = 0
        SKFLG = 0
        INCOUNT = 0
        OUTCOUNT = 0
        INBCOUNT = 0
        GNCOUNT = 0
        TGCOUNT = 0
        BNCOUNT = 0
        HACOUNT = 0
        MGTCOUNT = 0
        NGTCOUNT = 0
        HGTCOUNT = 0
        BCOUNT = 0
        RCOUNT = 0
        CCOUNT = 0
        BNFLG = 0
        RNFLG = 0
        CNFLG = 0
        YAKC = 0
        DDRITU = 0!
        STWK = ""
        DSPON = 0
        NSETI = 0
        HTC = ""
        PICNO = 0
        BMARK = 0
        BIGENABLE = 0
        REGENABLE = 0
        BRESET = 0
        RRESET = 0
        CRESET = 0
        BBRK = 0
        RBRK = 0
        CBRK = 0
        BSFLG1 = 0
        BSFLG2 = 0
        CT3CHECKG = 0
        SINCHECKG = 0

        MAXLOW = 0
        NKIN = 0

        EERITU = 0!
        BSCOUNTIN = 0
        BSCOUNTOUT = 0
        CYSTOP = 0
        CYALL1 = 0
        CYALL2 = 0
        CYALL3 = 0
        CYALL4 = 0
        CYJAC = 0
        SLGCOUNT = 0
        CYMCOUNT = 0
        RCYMCOUNT = 0
        SLBBGFLG = 0
        SLRBGFLG = 0
        SLBGC = 0
        SLRGC = 0
        RENCSU = 0
        RENMAX = 0

        Label25.Text = ""

        GCMAX = 0
        GCMIN = 0
        GCSABUN = 0

        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False

        TextBox1.BackColor = Color.Black
        TextBox1.ForeColor = Color.Red
        TextBox2.BackColor = Color.Black
        TextBox2.ForeColor = Color.DeepSkyBlue
        TextBox3.BackColor = Color.Black
        TextBox3.ForeColor = Color.Yellow

        PICCOUNT = 0

        ReDim YAKS(20000)
        ReDim YAKG(20000)
        ReDim LCG(2500)
        ReDim LCY(2500)

        CYCLEAR()

        ' Replays each stored code with DPOS pointing at it, as during live entry; with 3 codes
        ' DSHUKEI runs at DPOS 0, 1 and 2, and DPOS ends back at 3.
        Dim IDPOS As Integer
        IDPOS = DPOS
        DPOS = 0
        For KS% = 0 To IDPOS - 1
            HTC = Chr(SKDATA(DPOS))
            DSHUKEI()
            DPOS = DPOS + 1
        Next
        ' NGRMODE must match GRMODE before drawing, since DISPGALL does nothing unless NGRMODE is
        ' 1.
        NGRMODE = GRMODE
        SLSET()

        SUDISP()
        BTCHG()
        SCCALC()
        ' The mapping is not in numeric order (4 draws DISPG6, 5 draws DISPG4, 6 draws DISPG5);
        ' any GRMODE outside 1 to 7 draws nothing.
        Select Case GRMODE
            Case 1
                DISPGALL()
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
        SETGAMEN()
    End Sub
    ''' <summary>
    ''' Full redraw of the line chart, only when NGRMODE is 1. DISPGSC supplies a fresh grid, the
    ''' running position, counters and arrays are reset, and codes 0 to DPOS - 1 are replayed
    ''' through LINEMAKE. NLMODE is 0 so the picture is not refreshed after every segment.
    ''' </summary>
    Public Sub DISPGALL()
        If NGRMODE <> 1 Then Exit Sub
        DISPGSC()
        NLMODE = 0

        Dim BPEN1 As New Drawing.Pen(Color.Black, SLDOT)

        Dim BRC1 As New Drawing.SolidBrush(Color.Red)
        Dim BRC2 As New Drawing.SolidBrush(Color.SkyBlue)
        Dim SFONT1 As New Font("ＭＳ Ｐゴシック", SLPHONT, FontStyle.Regular)

        GIN = 0
        GIN2 = 0
        GIN3 = 0
        GOUT = 0
        GXCP = 1

        SLX1 = GXSTART
        SLY1 = GYSTART
        SLBBGFLG = 0
        SLRBGFLG = 0
        SLBGC = 0
        SLRGC = 0
        ReDim SLPC(600)
        ReDim SLPB(600)
        ReDim SLPK(600)
        ReDim LNPX(1000)
        ReDim LNPY(1000)
        ReDim LNPC(1000)
        ReDim LNPI(1000)
        ReDim LNPO(1000)
        ReDim LCG(2500)
        ReDim LCY(2500)
        ' With no stored codes only the empty grid remains, and SYAKUDISP is not called.
        If DPOS = 0 Then Exit Sub

        GGG = Graphics.FromImage(PictureBox1.Image)

        MBFLG = 0
        MBEFLG = 0
        MBCOUNT = 0
        For KS% = 0 To DPOS - 1

            LINEMAKE(Chr(SKDATA(KS%)), GGG, BPEN1, BRC1, BRC2, SFONT1)
        Next
        SYAKUDISP()
    End Sub
    Public Sub LINEMAKE(ByVal DC As String, ByVal GGG As Drawing.Graphics, ByVal PN1 As Drawing.Pen, ByVal BRC1 As Drawing.SolidBrush, ByVal BRC2 As Drawing.SolidBrush, ByVal FNT1 As Drawing.Font)
        Dim wya%
        Dim Sx As Integer
        Dim SLX2 As Integer
        Dim SLY2 As Integer
LMTOP:
        Select Case DC
            Case "B"
                SLBBGFLG = 1
                SLBGC = SLBGC + 1
                ' Band start points are kept in unscaled units by dividing the pixel position by
                ' the scale.
                LNBGX(SLBGC) = Int(SLX1 / SLSCALEX)
                LNBGY(SLBGC) = Int(SLY1 / SLSCALEY)
            Case "b"
                SLBBGFLG = 0
            Case "R"
                ' R starts a band only when none is open and SINDISABLE is 0; SLRGC stops at 1000,
                ' so later starts overwrite entry 1000.
                If SLRBGFLG = 0 Then
                    If SINDISABLE = 0 Then
                        SLRBGFLG = 1
                        SLRGC = SLRGC + 1
                        If SLRGC > 1000 Then SLRGC = 1000
                        LNRGX(SLRGC) = Int(SLX1 / SLSCALEX)
                        LNRGY(SLRGC) = Int(SLY1 / SLSCALEY)
                    End If
                End If
            ' With CheckBox8 and CheckBox4 both checked and no mark pending, C is rewritten to R
            ' and re-dispatched from LMTOP, so it opens a sky-blue band marked by MBFLG. Otherwise
            ' C only resets MBCOUNT, so a C during the wait after c restarts that wait.
            Case "C"
                If CheckBox8.Checked = True And CheckBox4.Checked = True Then
                    MBCOUNT = 0
                    If MBFLG = 0 And MBEFLG = 0 Then
                        DC = "R"
                        MBFLG = 1
                        MBEFLG = 0
                        MBCOUNT = 0
                        GoTo LMTOP
                    Else
                        Exit Select
                    End If
                Else
                    Exit Select
                End If
            Case "c"
                If CheckBox8.Checked = True And CheckBox4.Checked = True Then
                    MBCOUNT = 0
                    SLRBGFLG = 0
                    If MBFLG = 1 Then
                        MBEFLG = 1
                        MBFLG = 0
                    End If
                End If
            Case "r"
                SLRBGFLG = 0
            Case "O"
                GOUT = GOUT + 1
            Case "I"
                If CheckBox8.Checked = True And CheckBox4.Checked = True Then
                    If MBEFLG = 1 Then
                        MBCOUNT = MBCOUNT + 1
                        If MBCOUNT > 4 Then
                            SLRBGFLG = 0
                            MBFLG = 0
                            MBEFLG = 0
                        End If
                    End If
                End If
                If SLBBGFLG = 0 And SLRBGFLG = 0 Then
                    GIN3 = GIN3 + 1
                End If
                If SLBNSET = 1 Then
                    If SLBBGFLG = 0 And SLRBGFLG = 0 Then
                        GIN2 = GIN2 + 1
                    End If
                Else
                    GIN2 = GIN2 + 1
                End If
                GIN = GIN + 1

                ' Each column step stands for GXGRID1 * 3 counts of GIN2. With GXGRID1 = 2 the
                ' first segment is drawn at GIN2 = 9 (Int(9 / 3) = 3 > 2) and the next at GIN2 =
                ' 15.
                If Int(GIN2 / 3) > GXGRID1 * GXCP Then

                    ' The height follows GOUT - GIN. The sign is split so both directions truncate
                    ' toward zero; Int alone would floor negatives. With GYGRID1 = 10 and SLSCALEY
                    ' = 1, wya 25 gives GYSTART - 2 and wya -25 gives GYSTART + 2.
                    wya% = GOUT - GIN
                    If wya% > 0 Then

                        SLY2 = GYSTART - Int(wya% / (GYGRID1 / SLSCALEY))

                    Else

                        SLY2 = GYSTART + Int(wya% * -1 / (GYGRID1 / SLSCALEY))
                    End If

                    SLX2 = GXSTART + GXCP

                    ' Band fills cover the span of this segment and are painted before the line so
                    ' the line stays on top.
                    If SLBBGFLG = 1 And SLBLINE = 1 Then
                        GGG.FillRectangle(BRC1, SLX1, 1 * SLSCALEY, SLX2 - SLX1, 155 * SLSCALEY)
                    End If
                    If SLRBGFLG = 1 And SLRLINE = 1 Then
                        GGG.FillRectangle(BRC2, SLX1, 1 * SLSCALEY, SLX2 - SLX1, 155 * SLSCALEY)
                    End If
                    GGG.DrawLine(PN1, SLX1, SLY1, SLX2, SLY2)
                    ' LCG and LCY are indexed by pixel x and keep their first nonzero entry; a
                    ' stored Int(GIN3 / 3) of 0 leaves the slot open to later writes.
                    If LCG(SLX1) = 0 Then
                        LCG(SLX1) = Int(GIN3 / 3)
                        LCY(SLX1) = SLY1
                    End If
                    ' Adding 0.999 before Int rounds any fraction up: an offset of 5 at SLSCALEX 2
                    ' gives 2.5 + 0.999, so Sx is 3.
                    Sx = Int((SLX2 - GXSTART) / SLSCALEX + 0.999)
                    If Sx > 600 Then Exit Sub
                    If LNPC(Sx) = 0 Then
                        SLPC(Sx) = Int(GIN3 / 3)
                        LNPX(Sx) = Int(SLX2 / SLSCALEX + 0.999)
                        LNPY(Sx) = Int(SLY2 / SLSCALEY + 0.999)
                        LNPC(Sx) = Int(GIN3 / 3)
                        LNPI(Sx) = GIN
                        LNPO(Sx) = GOUT

                    End If
                    MKMAX = Sx
                    SLX1 = SLX2
                    SLY1 = SLY2
                    GXCP = GXCP + 1
                    ' Only DISPGPART sets NLMODE to 1, so the picture refreshes per segment during
                    ' live entry but not during a full replay.
                    If NLMODE = 1 Then
                        PictureBox1.Refresh()
                    End If
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Draws just the code at SKDATA(DPOS) onto the current bitmap, so that code must be stored
    ''' before DPOS moves past it. If SCCALC changes GYGRID, GYSTART or GXGRID, earlier segments no
    ''' longer fit the scale and the whole chart is redrawn instead.
    ''' </summary>
    Public Sub DISPGPART()
        Dim BPEN1 As New Drawing.Pen(Color.Black, SLDOT)
        Dim BRC1 As New Drawing.SolidBrush(Color.Red)
        Dim BRC2 As New Drawing.SolidBrush(Color.SkyBlue)
        Dim SFONT1 As New Font("ＭＳ Ｐゴシック", SLPHONT, FontStyle.Regular)


        GGG = Graphics.FromImage(PictureBox1.Image)
        RGYGRID = GYGRID
        RGYSTART = GYSTART
        RGXGRID = GXGRID

        SCCALC()
        If RGYGRID <> GYGRID Or RGYSTART <> GYSTART Or RGXGRID <> GXGRID Then
            DISPGALL()
            Exit Sub
        End If
        NLMODE = 1
        LINEMAKE(Chr(SKDATA(DPOS)), GGG, BPEN1, BRC1, BRC2, SFONT1)

    End Sub
    ''' <summary>
    ''' Replaces PictureBox1's image with a new 630 x 170 bitmap at the current scale, discarding
    ''' earlier drawing. The plot area spans x 50 to 599 and y 1 to 156, with grey lines every 38
    ''' units.
    ''' </summary>
    Public Sub DISPGSC()
        Dim PN1 As New Drawing.Pen(Color.Black, 2)
        Dim PN2 As New Drawing.Pen(Color.Black, 2)
        Dim PN3 As New Drawing.Pen(Color.White, 2)
        Dim PN4 As New Drawing.Pen(Color.Gray, 2)
        Dim PN5 As New Drawing.Pen(Color.Red, 2)

        Dim BR1 As New Drawing.SolidBrush(Color.FromArgb(240, 240, 240))
        Dim SFONT1 As New Font("ＭＳ ゴシック", SLPHONT, FontStyle.Regular)
        PictureBox1.Image = New Bitmap(630 * SLSCALEX, 170 * SLSCALEY)
        Dim GGG As Drawing.Graphics
        GGG = Graphics.FromImage(PictureBox1.Image)
        Dim wsg1 As String
        Dim wsg2 As String
        Dim wsg4 As String
        Dim wsg5 As String
        Dim wsg6 As String
        Dim wsg7 As String
        Dim wsg8 As String
        With GGG
            .FillRectangle(BR1, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
            .DrawRectangle(PN2, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)

            .DrawLine(PN4, 50 * SLSCALEX, 38 * SLSCALEY, 599 * SLSCALEX, 38 * SLSCALEY)
            .DrawLine(PN4, 50 * SLSCALEX, 76 * SLSCALEY, 599 * SLSCALEX, 76 * SLSCALEY)
            .DrawLine(PN4, 50 * SLSCALEX, 114 * SLSCALEY, 599 * SLSCALEX, 114 * SLSCALEY)

            ' Right(..., 7) right-aligns each label in 7 characters; labels count down from GYMAXG
            ' in GYGRID steps, so 3000 and 1000 give 3000, 2000, 1000, 0, -1000.
            wsg4 = Microsoft.VisualBasic.Right("     " & Str(GYMAXG), 7)
            wsg5 = Microsoft.VisualBasic.Right("     " & Str(GYMAXG - GYGRID), 7)
            wsg6 = Microsoft.VisualBasic.Right("     " & Str(GYMAXG - GYGRID * 2), 7)
            wsg7 = Microsoft.VisualBasic.Right("     " & Str(GYMAXG - GYGRID * 3), 7)
            wsg8 = Microsoft.VisualBasic.Right("     " & Str(GYMAXG - GYGRID * 4), 7)
            .DrawString(wsg4, SFONT1, Brushes.Black, 1 * SLSCALEX, 0)
            .DrawString(wsg5, SFONT1, Brushes.Black, 1 * SLSCALEX, 32 * SLSCALEY)
            .DrawString(wsg6, SFONT1, Brushes.Black, 1 * SLSCALEX, 70 * SLSCALEY)
            .DrawString(wsg7, SFONT1, Brushes.Black, 1 * SLSCALEX, 106 * SLSCALEY)
            .DrawString(wsg8, SFONT1, Brushes.Black, 1 * SLSCALEX, 148 * SLSCALEY)

            wsg1 = Microsoft.VisualBasic.Right("     " & Str(GXGRID) & "G", 7)
            wsg2 = Microsoft.VisualBasic.Right("     " & Str(GXGRID * 2) & "G", 7)

            .DrawString("0G   ", SFONT1, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)
            .DrawString(wsg1, SFONT1, Brushes.Black, 220 * SLSCALEX, 158 * SLSCALEY)
            .DrawString(wsg2, SFONT1, Brushes.Black, 420 * SLSCALEX, 158 * SLSCALEY)
            .DrawLine(PN4, 251 * SLSCALEX, 1 * SLSCALEY, 251 * SLSCALEX, 156 * SLSCALEY)
            .DrawLine(PN4, 450 * SLSCALEX, 1 * SLSCALEY, 450 * SLSCALEX, 156 * SLSCALEY)
        End With
    End Sub
    ''' <summary>
    ''' Draws one bar per BNC entry whose BNS is not 3, oldest first, red when BNS is 1 and blue
    ''' otherwise. Heights are scaled so the largest value reaches 152 units.
    ''' </summary>
    Public Sub DISPG2()
        Dim PN1 As New Drawing.Pen(Color.Black, 1)
        Dim PN2 As New Drawing.Pen(Color.Black, 2)
        Dim PN3 As New Drawing.Pen(Color.White, 1)
        Dim PN4 As New Drawing.Pen(Color.Gray, 1)
        Dim PN5 As New Drawing.Pen(Color.Red, 1)

        Dim BR1 As New Drawing.SolidBrush(Color.FromArgb(240, 240, 240))
        Dim BR2 As New Drawing.SolidBrush(Color.FromArgb(240, 0, 0))
        Dim BR3 As New Drawing.SolidBrush(Color.FromArgb(0, 0, 240))
        Dim BR4 As New Drawing.SolidBrush(Color.FromArgb(0, 240, 240))

        Dim SFONT1 As New Font("ＭＳ ゴシック", SLPHONT, FontStyle.Regular)
        Dim bc1% = 0
        ' bcmax starts at 1 so Sy below is never zero.
        Dim bcmax% = 1
        Dim hoku%, bw%, hc%, x%, wx%, wx2%, wy%
        Dim hc2 As Integer
        Dim Sy!
        Dim wsg4 As String
        Dim GGG As Drawing.Graphics

        Dim wbc(1000) As Integer
        Dim wbs(1000) As Integer
        PictureBox1.Image = New Bitmap(630 * SLSCALEX, 170 * SLSCALEY)
        GGG = Graphics.FromImage(PictureBox1.Image)

        bc1% = 0
        HOKU% = 0
        For ks% = 0 To BNPOS - 1

            If BNS(ks%) <> 3 Then
                wbc(bc1%) = BNC(ks%)
                wbs(bc1%) = BNS(ks%)
                If bcmax% < wbc(bc1%) Then bcmax% = wbc(bc1%)
                bc1% = bc1% + 1
            End If
        Next
        With GGG
            .FillRectangle(BR1, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
            .DrawRectangle(PN2, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)

            If bc1% = 0 Then
                .DrawString("ボーナスのデータはありません。", SFONT1, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)
                Exit Sub
            End If
            ' Bar width is 540 split three ways per bar, held to 1 to 30, and hc spreads the
            ' leftover as a gap with hc + bw at most 30. For 7 bars, bw = 25, leftover 15, hc = 2;
            ' the case below then makes each bar 52 wide at offset 25, stepping 77 units.
            bw% = Int(540 / (bc1% * 3))
            If bw% > 30 Then bw% = 30
            If bw% < 1 Then bw% = 1
            hoku% = 540 - bw% * 3 * bc1%
            If hoku% > 0 Then
                hc% = Int(hoku% / bc1%)
                If hc% + bw% > 30 Then

                    hc% = 30 - bw%
                End If
            Else
                hc% = 0
            End If

            ' Height is wbc / Sy truncated: with bcmax 760, Sy is 5, so a value of 300 stands 60
            ' units high with its top at y 95.
            Sy! = bcmax% / 152

            wx% = 51
            Select Case bc1%
                Case 1 To 180
                    x% = 0
                    hc2 = bw%
                    bw% = bw% * 2 + hc%
                Case 181 To 270
                    x% = 0
                    bw% = 2
                    hc2 = 0
                Case 271 To 540
                    x% = 0
                    bw% = 1
                    hc2 = 0
                ' Beyond 540 bars only the newest 540 are drawn, one unit each, by starting x at
                ' bc1 - 540.
                Case 541 To 1000
                    x% = bc1% - 540
                    bw% = 1
                    hc2 = 0
            End Select
ab:
            ' Loops until x reaches bc1 - 1, moving right by the bar width plus the offset each
            ' time.
            wx2% = wx% + hc2
            wy% = Int(wbc(x%) / Sy!)
            If wbs(x%) = 1 Then
                .FillRectangle(BR2, wx2% * SLSCALEX, (155 - wy%) * SLSCALEY, bw% * SLSCALEX, wy% * SLSCALEY)
            Else
                .FillRectangle(BR3, wx2% * SLSCALEX, (155 - wy%) * SLSCALEY, bw% * SLSCALEX, wy% * SLSCALEY)
            End If
            If x% = bc1% - 1 Then GoTo abend
            x% = x% + 1
            wx% = wx% + bw% + hc2
            GoTo ab
abend:
            .DrawString(" 過去←                                                                            →最新", SFONT1, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)
            wsg4 = Microsoft.VisualBasic.Right("     " & Str(bcmax%), 6) & "G"
            .DrawString(wsg4, SFONT1, Brushes.Black, 1 * SLSCALEX, 0)
        End With
    End Sub

End Class
