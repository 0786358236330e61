Imports System.IO
Imports DATAKINGPC

''' <summary>
''' The win-tally window (Form2, with Form5 for a row's settings) and the about box (Form3), opened
''' from Form1's menus.
''' </summary>
Public Class WindowTests
    ''' <summary>
    ''' Opens f's win-tally window through its menu, runs the checks on it, and closes it through the
    ''' menu again even when a check fails: F2OPEN is shared by every Form1 the tests make.
    ''' </summary>
    Shared Sub WithWinTally(ByVal f As Form1, ByVal checks As Action(Of Form2))
        f.MenuItem20.PerformClick()
        Try
            checks(Peek(f, "FM2"))
        Finally
            If F2OPEN = 1 Then f.MenuItem20.PerformClick()
        End Try
    End Sub

    Public Sub WinTallyMenuOpensItBesideTheMainWindowAndClosesIt()
        Dim f = Behind()
        f.SetBounds(100, 50, 640, 480)
        WithWinTally(f, Sub(w)
                            Check.Equal("740 50 True True 1", w.Left & " " & w.Top & " " & (w.Owner Is f) & " " & f.MenuItem20.Checked & " " & F2OPEN)
                            f.MenuItem20.PerformClick()
                            Check.Equal("False False 0", w.Visible & " " & f.MenuItem20.Checked & " " & F2OPEN)
                        End Sub)
    End Sub

    Public Sub CountsAndProbabilitiesFollowTheSession()
        Dim f = Behind()
        WithWinTally(f, Sub(w)
                            Replay(f, TallyTests.SESSION)
                            Dim n = Peek(w, "CNTLBL"), p = Peek(w, "PRBLBL")
                            ' Six games; one payout of 2, one of 4, one end of BB and one of RB, none above 15.
                            Check.Equal("1 1 1 1 0", n(2).Text & " " & n(4).Text & " " & n(16).Text & " " & n(17).Text & " " & n(20).Text)
                            Check.Equal("1/6.0 1/6.0 1/-", p(2).Text & " " & p(17).Text & " " & p(20).Text)
                        End Sub)
    End Sub

    Public Sub SetButtonOpensForm5ForItsRowAndStoresItsSettings()
        Dim f = Behind()
        WithWinTally(f, Sub(w)
                            Dim shown = ""
                            Answer(New Action(Of Form)(
                                Sub(d)
                                    Dim d5 = CType(d, Form5)
                                    shown = d5.Label2.Text
                                    d5.ComboBox1.Text = "3"
                                    d5.CheckBox1.Checked = True
                                    d5.CheckBox2.Checked = True
                                    Click(d5.Button1)
                                End Sub))
                            Click(Peek(w, "SETBTN")(4))
                            Check.Equal(" 4枚払出時の 3 1 1 3G 音 停", shown & " " & YAKSET3(4) & " " & YAKSET4(4) & " " & YAKSET5(4) & " " & Peek(w, "SETLBL")(4).Text)
                        End Sub)
        ' What CDCHECK does with these settings: TallyTests and SerialTests.
    End Sub

    Public Sub MarkBoxSetsTheChartMarkAndTheSlumpChartDrawsIt()
        Dim f = Behind()
        ' A payout of 4 after ten games.
        Replay(f, New String("I"c, 30) & "OOOO" & New String("I"c, 30))
        WithWinTally(f, Sub(w)
                            Peek(w, "MRKCHK")(4).Checked = True
                            ' The placeholder mark is white: an 8 x 8 square at scale 1, medium size.
                            Check.Equal("1 64", YAKSET2(4) & " " & White(f.PictureBox1.Image))
                            Peek(w, "MRKCHK")(4).Checked = False
                            Check.Equal("0 0", YAKSET2(4) & " " & White(f.PictureBox1.Image))
                        End Sub)
    End Sub

    Shared Function White(ByVal bm As Bitmap) As Integer
        Dim n = 0
        For x = 0 To bm.Width - 1
            For y = 0 To bm.Height - 1
                If bm.GetPixel(x, y).ToArgb() = Color.White.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    Public Sub SingleBNoteShowsWhileSingleBIsOn()
        Dim f = Behind()
        f.CheckBox1.Checked = True
        WithWinTally(f, Sub(w)
                            Check.Equal("入賞集計は誤差があります(SINGLE Bのため)", w.Label21.Text)
                            f.CheckBox1.Checked = False
                            Check.Equal("", w.Label21.Text)
                        End Sub)
    End Sub

    Public Sub AboutBoxOpensBelowRightOfTheWindowWithTitleAndVersion()
        Dim f = Behind()
        f.SetBounds(100, 60, 640, 480)
        Dim seen = ""
        Answer(New Action(Of Form)(
            Sub(d)
                Dim d3 = CType(d, Form3)
                seen = d.Left & " " & d.Top & "|" & d3.Label1.Text & "|" & d3.Label2.Text
                Click(d3.Button1)
            End Sub))
        f.MenuItem15.PerformClick()
        Check.Equal("250 140|データキング－ＰＣ Ｖ３|Version " & Application.ProductVersion, seen)
    End Sub
End Class
