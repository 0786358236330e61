' Runs the main chart view of Form1. The menu handlers change the scale, the line toggles and the
' marker size; SETCONDITION then syncs the check marks, and SLSET recomputes sizes and redraws the
' graph that NGRMODE selects. In graph mode 1, moving the mouse over PictureBox1 maps the pointer
' to a slot index SLDP and a marker position. A click then draws a marker line, a count summary
' and a circle for the matching ListView row, and clicking a ListView row circles that row's
' point. SYAKUDISP paints icons into PictureBox1's bitmap, while the click overlays go on a
' temporary Graphics that each Refresh wipes. The file also opens and closes the owned Form2, runs
' a one-shot timer that tallies a pending count, and plays an alarm WAV through winmm PlaySound.
Imports System.Windows.Forms.WebBrowser
Imports Microsoft.Win32
Imports System.Drawing.Image
Imports System.ServiceProcess

Imports System.Data.SqlClient


Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' The menu items are declared WithEvents so that the Handles clauses below bind their Click
    ''' events.
    ''' </summary>
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem

#End Region


    ''' <summary>
    ''' Per-slot values indexed by SLDP; MouseMove shows them with a "G" suffix and copies the value
    ''' under the pointer into SLGCOUNT.
    ''' </summary>
    Dim SLPC() As Integer


    ''' <summary>
    ''' Marker line position that MouseMove records and the PictureBox1 click draws; a MAKERY of 0
    ''' means no marker line is drawn.
    ''' </summary>
    Dim MAKERX As Integer
    Dim MAKERY As Integer
    ''' <summary>
    ''' Ratio of PictureBox1's current size to a 630 x 170 logical canvas; every logical coordinate
    ''' is multiplied by these before drawing.
    ''' </summary>
    Dim MKMAGX As Single
    Dim MKMAGY As Single

    Dim LNPC() As Integer
    Dim LNPI() As Integer
    Dim LNPO() As Integer
    ''' <summary>
    ''' Slot under the mouse, written by MouseMove and read later by the PictureBox1 click, so the
    ''' click acts on the last hovered slot.
    ''' </summary>
    Dim SLDP As Integer
    ''' <summary>
    ''' Logical coordinates of "B" list entries, indexed directly by the number parsed from the
    ''' ListView text.
    ''' </summary>
    Dim LNBGX() As Integer
    Dim LNBGY() As Integer

    ''' <summary>
    ''' Logical coordinates shared by "R" and "M" entries, reached through the SLRPT and SLMPT index
    ''' tables.
    ''' </summary>
    Dim LNRGX() As Integer
    Dim LNRGY() As Integer


    Dim SLMPT() As Integer
    Dim SLRPT() As Integer

    ''' <summary>
    ''' Graphics bound to PictureBox1.Image, so what SYAKUDISP draws stays in the bitmap and
    ''' survives a Refresh.
    ''' </summary>
    Dim GGG As Graphics


    ''' <summary>
    ''' Base icon size for SYAKUDISP, set per scale level by SLSET and scaled further by MKSIZE.
    ''' </summary>
    Dim MKCSIZE As Integer


    ''' <summary>
    ''' Applies the scale level in SLSCALEQ, recomputes the layout and redraws the active graph; the
    ''' menu handlers call it after changing any display flag.
    ''' </summary>
    Public Sub SLSET()
        ' Levels 1 to 4 set fixed values that grow with the level, e.g. level 3 gives scale 3,
        ' fonts 20 and 21 and icon base 14; level 5 leaves them to SLAUTOCAL, and any other value
        ' keeps the previous settings.
        Select Case SLSCALEQ
            Case 1


                SLSCALEX = 1
                SLSCALEY = 1


                SLPHONT = 8
                SLPHONT2 = 8
                SLDOT = 1
                MKCSIZE = 8

            Case 2
                SLSCALEX = 2
                SLSCALEY = 2
                SLPHONT = 14
                SLPHONT2 = 14
                SLDOT = 1
                MKCSIZE = 10
            Case 3
                SLSCALEX = 3
                SLSCALEY = 3
                SLPHONT = 20
                SLPHONT2 = 21
                SLDOT = 1
                MKCSIZE = 14
            Case 4
                SLSCALEX = 4
                SLSCALEY = 4
                SLPHONT = 28
                SLPHONT2 = 28
                SLDOT = 1
                MKCSIZE = 16
            Case 5
                SLAUTOCAL()


        End Select
        ' SCCALC and BTCHG run for every level, after the scale values are in place and before any
        ' redraw uses them.
        SCCALC()
        BTCHG()
        ' The mapping is not in order: NGRMODE 4 draws DISPG6, 5 draws DISPG4 and 6 draws DISPG5;
        ' a value outside 1 to 7 redraws nothing.
        Select Case NGRMODE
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


        PictureBox2.Focus()
    End Sub

    ''' <summary>
    ''' Makes every menu check mark mirror the state variables. Scale items 27 to 31 act as one
    ''' radio group, so an SLSCALEQ outside 1 to 5 leaves all of them unchecked. The marker-size
    ''' items map MKSIZE 3, 2, 1 to items 37, 38, 39.
    ''' </summary>
    Private Sub SETCONDITION()

        If SLSCALEQ = 1 Then
            MenuItem27.Checked = True
        Else
            MenuItem27.Checked = False
        End If
        If SLSCALEQ = 2 Then
            MenuItem28.Checked = True
        Else
            MenuItem28.Checked = False
        End If
        If SLSCALEQ = 3 Then
            MenuItem29.Checked = True
        Else
            MenuItem29.Checked = False
        End If
        If SLSCALEQ = 4 Then
            MenuItem30.Checked = True
        Else
            MenuItem30.Checked = False

        End If
        If SLSCALEQ = 5 Then
            MenuItem31.Checked = True
        Else
            MenuItem31.Checked = False

        End If

        If SLBLINE = 1 Then
            MenuItem24.Checked = True
        Else
            MenuItem24.Checked = False
        End If
        If SLRLINE = 1 Then
            MenuItem25.Checked = True
        Else
            MenuItem25.Checked = False

        End If
        If SLBNSET = 1 Then
            MenuItem26.Checked = True
        Else
            MenuItem26.Checked = False

        End If
        If PNMODES = 1 Then
            MenuItem22.Checked = True
        Else
            MenuItem22.Checked = False
        End If

        If F2OPEN = 1 Then
            MenuItem20.Checked = True
        Else
            MenuItem20.Checked = False
        End If
        If MKSIZE = 3 Then
            MenuItem37.Checked = True
        Else
            MenuItem37.Checked = False
        End If
        If MKSIZE = 2 Then
            MenuItem38.Checked = True
        Else
            MenuItem38.Checked = False
        End If
        If MKSIZE = 1 Then
            MenuItem39.Checked = True
        Else
            MenuItem39.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Each scale handler sets the level, refreshes the check marks and then calls SLSET, so the
    ''' menu already shows the new level when the redraw runs.
    ''' </summary>
    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem31.Click

        SLSCALEQ = 5
        SETCONDITION()
        SLSET()

    End Sub

    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        SLSCALEQ = 1
        SETCONDITION()
        SLSET()


    End Sub

    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        SLSCALEQ = 2
        SETCONDITION()
        SLSET()

    End Sub

    Private Sub MenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem29.Click
        SLSCALEQ = 3
        SETCONDITION()
        SLSET()

    End Sub

    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        SLSCALEQ = 4
        SETCONDITION()
        SLSET()

    End Sub


    ''' <summary>
    ''' Inverts SLBLINE from the current check mark, which the last SETCONDITION set from that same
    ''' flag, and then redraws through SLSET.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        If MenuItem24.Checked = True Then
            SLBLINE = 0
        Else
            SLBLINE = 1
        End If

        SETCONDITION()
        SLSET()

    End Sub

    ''' <summary>
    ''' Same toggle pattern as MenuItem24, applied to SLRLINE.
    ''' </summary>
    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        If MenuItem25.Checked = True Then
            SLRLINE = 0
        Else
            SLRLINE = 1
        End If

        SETCONDITION()
        SLSET()

    End Sub

    ''' <summary>
    ''' Same toggle pattern, applied to SLBNSET.
    ''' </summary>
    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        If MenuItem26.Checked = True Then
            SLBNSET = 0

        Else
            SLBNSET = 1

        End If
        SETCONDITION()
        SLSET()


    End Sub


    ''' <summary>
    ''' Unlike the other toggles, this one tests the flag itself, sets its own check mark and
    ''' refreshes through SETCDGAMEN instead of SLSET.
    ''' </summary>
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        If PNMODES = 0 Then
            MenuItem22.Checked = True
            PNMODES = 1
        Else
            MenuItem22.Checked = False
            PNMODES = 0

        End If
        SETCDGAMEN()

    End Sub

    ''' <summary>
    ''' Redraws only when the size actually changed and graph mode 1 is active; choosing the size
    ''' already selected just re-syncs the check marks.
    ''' </summary>
    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem37.Click
        Dim OLDMKSIZE As Integer
        OLDMKSIZE = MKSIZE
        MKSIZE = 3
        SETCONDITION()
        If OLDMKSIZE <> MKSIZE And NGRMODE = 1 Then
            DISPGALL()
        End If
    End Sub

    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click
        Dim OLDMKSIZE As Integer
        OLDMKSIZE = MKSIZE
        MKSIZE = 2
        SETCONDITION()
        If OLDMKSIZE <> MKSIZE And NGRMODE = 1 Then
            DISPGALL()
        End If
    End Sub

    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem39.Click
        Dim OLDMKSIZE As Integer
        OLDMKSIZE = MKSIZE
        MKSIZE = 1
        SETCONDITION()
        If OLDMKSIZE <> MKSIZE And NGRMODE = 1 Then

            DISPGALL()

        End If
    End Sub
    ''' <summary>
    ''' Restores the 640 x 480 base size; MouseMove compares the form height against 480 when it
    ''' places the marker.
    ''' </summary>
    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click
        Me.Width = 640
        Me.Height = 480


    End Sub

    ''' <summary>
    ''' Works only in graph mode 1. It turns the pointer X into a slot index, shows that slot's
    ''' value and range in Label25, and stores the marker position for the next click.
    ''' </summary>
    Private Sub PictureBox1_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim MSS As String
        Dim BAIRBX As Single
        Dim BAIRBY As Single

        Dim MAKERYY As Integer

        If NGRMODE <> 1 Then
            Exit Sub
        End If
        SLDP = 0
        Dim BX As Single
        Dim BY As Single
        Dim AX As Integer
        Dim AY As Integer
        BX = Me.Size.Width
        BY = Me.Size.Height

        AX = e.X
        MKMAGX = PictureBox1.Width / 630
        MKMAGY = PictureBox1.Height / 170
        ' Int(x + 0.999) rounds the logical X up unless its fraction is tiny, and logical X 51 is
        ' slot 0. For example, with PictureBox1 1260 wide, MKMAGX is 2 and AX 150 gives
        ' Int(75.999) - 51 = 24.
        SLDP = Int(AX / MKMAGX + 0.999) - 51
        If BX > 640 Then
            BAIRBX = ((BX - 640) * 0.055)
        Else
            BAIRBX = 0
        End If
        If NGRMODE = 1 Then


            ' Only slots 0 to 600 are shown; the pointer left of logical X 51 or past the last
            ' slot clears the label and SLGCOUNT.
            If SLDP >= 0 And SLDP < 601 Then
                If SLPC(SLDP) <> 0 Or SLDP = 0 Then
                    MSS = Str(SLPC(SLDP)) + "G"
                    ' A nonzero next slot turns the label into a range, e.g. " 40G～ 55G"; Str puts
                    ' a leading space before positive numbers.
                    If SLPC(SLDP + 1) <> 0 Then
                        MSS = MSS + "～" + Str(SLPC(SLDP + 1)) + "G"
                    End If
                    Label25.Text = MSS
                    SLGCOUNT = SLPC(SLDP)
                    ' The marker bottom grows with the form height; a height of 652 gives (340 /
                    ' 170) * 156 = 312, and the Integer assignment rounds fractional results.
                    If BY > 480 Then
                        MAKERYY = ((BY - 312) / 170) * 156
                    Else
                        MAKERYY = 155
                    End If

                    MAKERX = AX
                    MAKERY = MAKERYY
                Else
                    ' MAKERYY has not been assigned on this path, so MAKERY becomes 0 and the next
                    ' click draws no marker line.
                    Label25.Text = ""
                    SLGCOUNT = 0
                    MAKERX = AX
                    MAKERY = MAKERYY

                End If
            Else
                Label25.Text = ""
                SLGCOUNT = 0
                MAKERX = AX
                MAKERY = MAKERYY
            End If
        End If


    End Sub

    ''' <summary>
    ''' Uses the SLDP and marker that the last MouseMove stored. It redraws the marker line and a
    ''' summary text, then selects and circles the first qualifying ListView row.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        If NGRMODE <> 1 Then
            Exit Sub
        End If
        Dim INDS As Integer
        Dim STATS As String
        Dim myGraphics As Graphics
        Dim MSS As String
        Dim MESSAGE As String
        Dim mypen As System.Drawing.Pen
        mypen = New Pen(System.Drawing.Color.Red, 2)
        Dim mypen2 As System.Drawing.Pen
        mypen2 = New Pen(System.Drawing.Color.Blue, 2)
        Dim mypen3 As System.Drawing.Pen
        mypen3 = New Pen(System.Drawing.Color.Yellow, 2)
        Dim myFont As Font
        Dim INBC As Integer
        Dim PSYA As Integer
        Dim ARRC As Integer


        MESSAGE = ""


        ' The font size is multiplied by MKMAGX so that the text grows with the picture box.
        myFont = New Font("ＭＳ ゴシック", 9 * MKMAGX)
        myGraphics = PictureBox1.CreateGraphics

        MESSAGE = ""
        PSYA = 0
        If SLDP >= 0 Then
            If SLPC(SLDP) <> 0 Or SLDP = 0 Then

                ' The count is LNPO minus LNPI with an explicit sign; for example, LNPO 12 and
                ' LNPI 15 give "COUNT: -3".
                If LNPO(SLDP) - LNPI(SLDP) > 0 Then
                    MESSAGE = "COUNT: +" + STR1(LNPO(SLDP) - LNPI(SLDP))
                End If
                If LNPO(SLDP) - LNPI(SLDP) = 0 Then
                    MESSAGE = "COUNT: 0"
                End If
                If LNPO(SLDP) - LNPI(SLDP) < 0 Then
                    MESSAGE = "COUNT: -" + STR1(LNPI(SLDP) - LNPO(SLDP))
                End If
            End If
            ' The LNPC range is appended even when no COUNT part was built. PSYA keeps the end
            ' value that the row search below compares against.
            MESSAGE = MESSAGE + " " + Str(LNPC(SLDP)) + "G"


            PSYA = LNPC(SLDP)
            If LNPC(SLDP + 1) <> 0 Then
                MESSAGE = MESSAGE + "～" + Str(LNPC(SLDP + 1) - 1) + "G"
                PSYA = LNPC(SLDP + 1)
            End If


        End If
        If MAKERY <> 0 Then
            ' Refresh repaints PictureBox1 from its image first, so the marker and circle from the
            ' previous click disappear before the new ones are drawn.
            PictureBox1.Refresh()
            myGraphics.DrawLine(System.Drawing.Pens.Lime, MAKERX, 3, MAKERX, MAKERY)
            myGraphics.DrawString(MESSAGE, myFont, System.Drawing.Brushes.Green, 60 * MKMAGX, 140 * MKMAGY)


        End If

        Dim SYC As Integer
        ' Rows 0 to BPOS - 1 are scanned in list order. Only rows whose third column starts with
        ' B, R or M count, and the first row whose fifth column is at most PSYA is selected,
        ' scrolled into view and circled.
        If SLGCOUNT <> 0 And BPOS <> 0 Then
            For SYC = 0 To BPOS - 1
                STATS = Mid(ListView1.Items(SYC).SubItems(2).Text, 1, 1)
                If STATS = "B" Or STATS = "R" Or STATS = "M" Then
                    ' Characters 4 to 6 of the third column hold the point index; Val returns 0 if
                    ' they are not numeric.
                    INBC = Val(Mid(ListView1.Items(SYC).SubItems(2).Text, 4, 3))
                    ARRC = Val(ListView1.Items(SYC).SubItems(5).Text)

                    If PSYA >= ARRC Then
                        ListView1.Select()
                        ListView1.Items(SYC).Selected = True
                        ListView1.Items(SYC).EnsureVisible()

                        If STATS = "B" Then
                            ' Draws a 4-pixel circle centred on the scaled point, which is why 2
                            ' is subtracted from each coordinate.
                            myGraphics.DrawArc(mypen, LNBGX(INBC) * MKMAGX - 2, LNBGY(INBC) * MKMAGY - 2, 4, 4, 0, 360)
                        End If

                        If STATS = "R" Then
                            ' R and M indexes are translated through SLRPT and SLMPT before they
                            ' look up the shared LNRGX and LNRGY coordinates.
                            INBC = SLRPT(INBC)
                            myGraphics.DrawArc(mypen2, LNRGX(INBC) * MKMAGX - 2, LNRGY(INBC) * MKMAGY - 2, 4, 4, 0, 360)
                        End If

                        If STATS = "M" Then
                            INBC = SLMPT(INBC)
                            myGraphics.DrawArc(mypen3, LNRGX(INBC) * MKMAGX - 2, LNRGY(INBC) * MKMAGY - 2, 4, 4, 0, 360)
                        End If
                        Exit For
                    End If
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Clicking TextBox6 flips KDISP between 0 and 1, redisplays through SUDISP and then moves
    ''' focus away from the box.
    ''' </summary>
    Private Sub TextBox6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox6.MouseDown
        If KDISP = 1 Then
            KDISP = 0
        Else
            KDISP = 1
        End If
        SUDISP()
        Label3.Focus()
    End Sub
    ''' <summary>
    ''' In graph mode 1, circles the point of the first selected ListView row and drops a vertical
    ''' guide line from logical Y 2 to 155. It does nothing when no row among the first BPOS is
    ''' selected.
    ''' </summary>
    Private Sub ListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Click
        Dim STATS As String
        Dim myGraphics As Graphics = PictureBox1.CreateGraphics
        Dim INBC As Integer
        Dim IINDEX As Integer
        Dim ARRC As Integer
        Dim BAIRBX As Single
        Dim BAIRBY As Single

        Dim MRFX As Single

        Dim mypen As System.Drawing.Pen
        mypen = New Pen(System.Drawing.Color.Red, 2)
        Dim mypen2 As System.Drawing.Pen
        mypen2 = New Pen(System.Drawing.Color.Blue, 2)
        Dim mypen3 As System.Drawing.Pen
        mypen3 = New Pen(System.Drawing.Color.Yellow, 2)


        Dim BX As Single
        Dim BY As Single

        If NGRMODE <> 1 Then
            Exit Sub
        End If


        ' Refresh clears the overlays from the previous click before this row's circle and line
        ' are drawn.
        PictureBox1.Refresh()
        BX = Me.Size.Width
        BY = Me.Size.Height
        MKMAGX = PictureBox1.Width / 630
        MKMAGY = PictureBox1.Height / 170

        MRFX = Int(BAIRBX / MKMAGX + 0.999) - 51
        IINDEX = -1
        For INBC = 0 To BPOS - 1
            If ListView1.Items(INBC).Selected = True Then
                IINDEX = INBC
                Exit For
            End If
        Next
        If IINDEX < 0 Then
            Exit Sub
        End If


        INBC = IINDEX

        STATS = Mid(ListView1.Items(INBC).SubItems(2).Text, 1, 1)
        If STATS = "B" Or STATS = "R" Or STATS = "M" Then
            ' The row is decoded the same way as in the PictureBox1 click: the letter picks the
            ' colour and table, and characters 4 to 6 give the index.
            INBC = Val(Mid(ListView1.Items(INBC).SubItems(2).Text, 4, 3))
            ARRC = Val(ListView1.Items(IINDEX).SubItems(5).Text)

            If STATS = "B" Then
                myGraphics.DrawArc(mypen, LNBGX(INBC) * MKMAGX - 2, LNBGY(INBC) * MKMAGY - 2, 4, 4, 0, 360)
                myGraphics.DrawLine(System.Drawing.Pens.Lime, LNBGX(INBC) * MKMAGX, 2 * MKMAGY, LNBGX(INBC) * MKMAGX, 155 * MKMAGY)

            End If

            If STATS = "R" Then
                INBC = SLRPT(INBC)
                myGraphics.DrawArc(mypen2, LNRGX(INBC) * MKMAGX - 2, LNRGY(INBC) * MKMAGY - 2, 4, 4, 0, 360)
                myGraphics.DrawLine(System.Drawing.Pens.Lime, LNRGX(INBC) * MKMAGX, 2 * MKMAGY, LNRGX(INBC) * MKMAGX, 155 * MKMAGY)
            End If

            If STATS = "M" Then
                INBC = SLMPT(INBC)
                myGraphics.DrawArc(mypen3, LNRGX(INBC) * MKMAGX - 2, LNRGY(INBC) * MKMAGY - 2, 4, 4, 0, 360)
                myGraphics.DrawLine(System.Drawing.Pens.Lime, LNRGX(INBC) * MKMAGX, 2 * MKMAGY, LNRGX(INBC) * MKMAGX, 155 * MKMAGY)
            End If

        End If


    End Sub
    ''' <summary>
    ''' Toggles Form2. The main form's position and size go into the shared F1X to F1H before the
    ''' new Form2 is created. AddOwnedForm keeps Form2 above Form1 and closes it with Form1, and
    ''' NSFORMC then fills Form2's notice label.
    ''' </summary>
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        If F2OPEN = 0 Then
            Dim ver As Version = New Version(Application.ProductVersion)

            F1X = Me.Left
            F1Y = Me.Top
            F1W = Me.Width
            F1H = Me.Height

            FM2 = New Form2()
            AddOwnedForm(FM2)
            FM2.Show()
            NSFORMC()

        Else
            ' Closing resets F2OPEN so that the next click creates a new Form2.
            FM2.Close()
            F2OPEN = 0
        End If
        SETCONDITION()
    End Sub
    '--------------------------------------------------------------------------------------------

    Public Sub NSFORMC()
        ' Writes to Form2 only while F2OPEN is 1; when SINDISABLE is 1 it shows the tally notice,
        ' and otherwise it clears the label.
        If F2OPEN = 1 Then
            If SINDISABLE = 1 Then
                FM2.Label21.Text = "入賞集計は誤差があります(SINGLE Bのため)"
            Else
                FM2.Label21.Text = ""
            End If
        End If
    End Sub
    '-----------------------------------------------------------------------------
    Private Sub Timer7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer7.Tick
        ' The timer disables itself first, so each start gives exactly one TM7SUB call.
        Timer7.Enabled = False
        TM7SUB()
    End Sub


    ''' <summary>
    ''' Records a pending count only while BNFLG, RNFLG and CNFLG are all 0; otherwise CYMCOUNT is
    ''' left as it is for a later call.
    ''' </summary>
    Public Sub TM7SUB()
        If CYMCOUNT <> 0 Then
            If BNFLG = 0 And RNFLG = 0 And CNFLG = 0 Then
                ' Counts 16 and above all share bucket 20; for example, CYMCOUNT 17 increments
                ' CYCOUNT1(20), while 15 increments CYCOUNT1(15).
                If CYMCOUNT > 15 Then
                    CYMCOUNT = 20
                End If
                CYCOUNT1(CYMCOUNT) = CYCOUNT1(CYMCOUNT) + 1
                YAKMARK()

                CDCHECK()

                ' IN3C and CYMCOUNT are reset only after YAKMARK and CDCHECK have run, so those
                ' calls still see the pending count.
                IN3C = 0
                CYMCOUNT = 0
                SUDISP()
            End If

        End If
    End Sub

    ''' <summary>
    ''' In graph mode 1, draws one icon into PictureBox1's bitmap for each entry 1 to YAKC whose
    ''' YAKSET2 flag is nonzero.
    ''' </summary>
    Public Sub SYAKUDISP()
        Dim BAIRBX As Single
        If NGRMODE <> 1 Then
            Exit Sub

        End If

        Dim PEN2 As New Pen(System.Drawing.Color.Black, SLDOT)
        Dim BLUSHB As New SolidBrush(System.Drawing.Color.Red)
        Dim WHITEB As New SolidBrush(System.Drawing.Color.SkyBlue)

        Dim myFont As Font

        myFont = New Font("ＭＳ Ｐゴシック", SLPHONT)
        ' Drawing goes into the image itself, so these icons persist when the click overlays are
        ' wiped by Refresh.
        GGG = System.Drawing.Graphics.FromImage(PictureBox1.Image)
        Dim mypen As System.Drawing.Pen
        mypen = New Pen(System.Drawing.Color.Lime, 2)
        Dim mypen2 As System.Drawing.Pen
        mypen2 = New Pen(System.Drawing.Color.Blue, 2)

        Dim BX As Single
        Dim BY As Single
        BX = Me.Size.Width
        BY = Me.Size.Height
        MKMAGX = PictureBox1.Width / 630
        MKMAGY = PictureBox1.Height / 170
        Dim MRFX As Single

        Dim INBC As Integer
        Dim INCT As Integer
        Dim XPOS As Integer
        Dim YPOS As Integer
        Dim PSC As Integer


        Dim SIZES As Integer


        MRFX = Int(BAIRBX / MKMAGX + 0.999) - 51


        For PSC = 1 To YAKC
            If YAKSET2(YAKS(PSC)) <> 0 Then
                XPOS = YAKG(PSC)
                ' Searches from index 2500 down to 0 for the highest index whose LCG value is
                ' nonzero and no greater than the entry's YAKG value. If no index qualifies, that
                ' entry gets no icon.
                INBC = 2500
                Do
                    If LCG(INBC) <> 0 And LCG(INBC) <= XPOS Then
                        ' The index that was found is used as the icon's X pixel, and LCY at that
                        ' index gives its Y.
                        INCT = INBC
                        YPOS = LCY(INBC)
                        SIZES = 8 * SLSCALEX
                        ' MKSIZE scales the base icon size by 0.75, 1 or 1.3, and the Integer
                        ' assignment rounds half to even. For example, MKCSIZE 10 gives 8, 10 or
                        ' 13, and MKCSIZE 14 with MKSIZE 1 gives 10.5, stored as 10.
                        Select Case MKSIZE
                            Case 1
                                SIZES = MKCSIZE * 0.75
                            Case 2
                                SIZES = MKCSIZE
                            Case 3
                                SIZES = MKCSIZE * 1.3
                        End Select

                        ' YAKSET1 picks one of the 18 image streams s1 to s18, and any other value
                        ' draws nothing. The -5 offset is fixed whatever the icon size.
                        Select Case YAKSET1(YAKS(PSC))
                            Case 1
                                GGG.DrawImage(FromStream(s1), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 2
                                GGG.DrawImage(FromStream(s2), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 3
                                GGG.DrawImage(FromStream(s3), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 4
                                GGG.DrawImage(FromStream(s4), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 5
                                GGG.DrawImage(FromStream(s5), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 6
                                GGG.DrawImage(FromStream(s6), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 7
                                GGG.DrawImage(FromStream(s7), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 8
                                GGG.DrawImage(FromStream(s8), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 9
                                GGG.DrawImage(FromStream(s9), INCT - 5, YPOS - 5, SIZES, SIZES)

                            Case 10
                                GGG.DrawImage(FromStream(s10), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 11
                                GGG.DrawImage(FromStream(s11), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 12
                                GGG.DrawImage(FromStream(s12), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 13
                                GGG.DrawImage(FromStream(s13), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 14
                                GGG.DrawImage(FromStream(s14), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 15
                                GGG.DrawImage(FromStream(s15), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 16
                                GGG.DrawImage(FromStream(s16), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 17
                                GGG.DrawImage(FromStream(s17), INCT - 5, YPOS - 5, SIZES, SIZES)
                            Case 18
                                GGG.DrawImage(FromStream(s18), INCT - 5, YPOS - 5, SIZES, SIZES)

                        End Select

                        Exit Do
                    End If


                    INBC = INBC - 1
                Loop While INBC >= 0

            End If
        Next
        ' Refresh makes the changed bitmap visible.
        PictureBox1.Refresh()


    End Sub

    ''' <summary>
    ''' Each of these text-box click handlers moves focus to Label3 at once, so the box does not
    ''' keep the keyboard caret.
    ''' </summary>
    Private Sub TextBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Click
        Label3.Focus()
    End Sub

    Private Sub TextBox10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Click
        Label3.Focus()
    End Sub

    ''' <summary>
    ''' Plays ALARM.WAV from the application's startup folder. SoundInst has to be assigned before
    ''' ALM runs, or the call raises a NullReferenceException.
    ''' </summary>
    Public Sub ALM()
        Dim soundFilePath As String
        soundFilePath = Application.StartupPath & "\ALARM.WAV"
        SoundInst.PlaySoundFile(soundFilePath)
    End Sub
    Public SoundInst As SoundClass

    Public Class SoundClass

        ''' <summary>
        ''' Declare Auto lets the runtime choose the ANSI or Unicode PlaySound entry point and
        ''' marshal the file name to match.
        ''' </summary>
        Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal name As String, ByVal hmod As Integer, ByVal flags As Integer) As Integer
        Public Const SND_SYNC As Integer = &H0
        Public Const SND_ASYNC As Integer = &H1

        Public Const SND_FILENAME As Integer = &H20000
        Public Const SND_RESOURCE As Integer = &H40004
        Public Sub PlaySoundFile(ByVal filename As String)
            Dim retval As Integer
            ' SND_FILENAME makes PlaySound treat the string as a file path, and SND_ASYNC lets it
            ' return at once while the sound plays; the return value is ignored.
            retval = PlaySound(filename, 0, SND_ASYNC Or SND_FILENAME)
        End Sub

    End Class

    Public Delegate Function tagCBTProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As Integer) As Integer

End Class
