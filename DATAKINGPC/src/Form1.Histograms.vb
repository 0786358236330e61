' Draws five bar charts into PictureBox1 from the shared arrays BNS, BNC and BNPOS, which must be
' filled before any DISPG routine runs. BNS holds a kind code per entry, BNC a count per entry,
' and BNPOS the number of valid entries. Each routine makes a fresh bitmap, collects values from
' the entries by kind, and paints bars inside a light grey frame spanning logical x 50 to 599 and
' y 1 to 156, with every coordinate multiplied by SLSCALEX or SLSCALEY. DISPG3 plots each
' collected value in entry order, while DISPG4 to DISPG7 count values into 23 fixed ranges and
' plot those counts. Nothing carries over between calls apart from these fields, so the routines
' can run in any order and each call replaces the previous chart.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Graphics

Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Kind code of each entry. The routines select or skip entries by the values 1, 2 and 3, and
	''' treat any other value as an ordinary entry.
	''' </summary>
	Dim BNS() As Integer
	''' <summary>
	''' Count for each entry, read at the same index as BNS. These counts are the values that get
	''' summed, binned and plotted.
	''' </summary>
	Dim BNC() As Integer
	''' <summary>
	''' Number of valid entries. Loops read indexes 0 to BNPOS - 1 only, so both arrays need at
	''' least that many elements.
	''' </summary>
	Dim BNPOS As Integer

	''' <summary>
	''' Target of every chart. Each DISPG routine gives it a new bitmap and draws on that, so the
	''' last routine called decides what is shown.
	''' </summary>
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox


    ''' <summary>
    ''' Plots one red bar per kind-1 entry, oldest at the left. Each bar's height is that entry's
    ''' count plus the counts of the ordinary entries since the previous kind-1 entry. Bar width and
    ''' spacing shrink as the number of bars grows, and only the latest 540 bars are drawn.
    ''' </summary>
    Sub DISPG3()
        Dim PT As Integer
        Dim P2 As Integer
        Dim L As Integer
        Dim Z As Integer
        Dim M As Integer
        Dim I As Integer

        Dim myBrush1 As SolidBrush
        Dim myBrush2 As SolidBrush
        Dim myBrush3 As SolidBrush
        Dim myBrush4 As SolidBrush
        Dim myFont As Font
        Dim gr As Graphics
        Dim X, Y, W As Integer
        Dim A As Integer
        Dim P() As Integer
        Dim myPen As Pen
        Dim myPen1 As Pen
        Dim myPen2 As Pen
        Dim myPen3 As Pen
        Dim myPen4 As Pen
        Dim MD As Integer
        Dim S0, S1 As Integer
        Dim T2 As String
        Dim PT2 As Single
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim H As Integer

        myPen1 = New Pen(Color.Black, 1)
        myPen2 = New Pen(Color.Black, 2)
        myPen3 = New Pen(Color.White, 1)
        myPen4 = New Pen(Color.Gray, 1)
        myPen = New Pen(Color.Red, 1)
        myBrush1 = New SolidBrush(Color.FromArgb(240, 240, 240))
        myBrush2 = New SolidBrush(Color.FromArgb(240, 0, 0))
        myBrush3 = New SolidBrush(Color.FromArgb(  0, 0, 240))
        myBrush4 = New SolidBrush(Color.FromArgb(  0, 240, 240))
        myFont = New Font("ＭＳ ゴシック", SLPHONT, FontStyle.Regular)

        A = 0
        ' MD starts at 1 rather than 0, so the scale PT2 derived from it can never be zero, even
        ' when every collected value is 0.
        MD = 1
        ' Indexes 0 to 1000, so at most 1001 collected values fit.
        ReDim P(1000)


        '描画色設定
        With PictureBox1
            ' The new bitmap replaces the previous chart on every call. Its logical size of 630 by
            ' 170 is multiplied by the scale factors, like every coordinate drawn below.
            .Image = New System.Drawing.Bitmap(630 * SLSCALEX, 170 * SLSCALEY)
            gr = Graphics.FromImage(.Image)
        End With


        A = 0
        PT = 0

        ' Kind 3 is skipped without ending the running sum. With kinds 2, 3, 1 and counts 100, 40,
        ' 50 this gives one value, 150. Ordinary entries after the last kind-1 entry never produce
        ' a value.
        For I = 0 To BNPOS - 1
            If BNS(I) = 1 Then
                P(A) = BNC(I) + PT
                If MD < P(A) Then MD = P(A)
                PT = 0
                A = A + 1
            ElseIf BNS(I) = 3 Then
            Else
                PT = PT + BNC(I)
            End If
        Next

        ' The frame is drawn before the empty check, so an empty chart still shows a blank
        ' plotting area.
        gr.FillRectangle(myBrush1, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        gr.DrawRectangle(myPen2, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)


        ' With no kind-1 entries there is nothing to scale, so a no-data message takes the
        ' caption's place and nothing else is drawn.
        If A = 0 Then
            gr.DrawString("ＢＩＧボーナスのデータはありません。", myFont, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)
            Exit Sub
        End If

        ' First bar unit: each bar slot takes three units of the 540-pixel width. With 10 bars, X
        ' = Int(540 / 30) = 18. The clamp to 1..30 keeps a few bars from getting too wide and many
        ' bars from vanishing.
        X = Int((540 / (A * 3)))
        If X > 30 Then X = 30
        If X < 1 Then X = 1

        ' W is the width left after A slots of 3 * X, and L spreads it as extra bar width while
        ' keeping X + L at most 30. With 7 bars, X = 25, W = 540 - 525 = 15 and L = Int(15 / 7) =
        ' 2.
        W = 540 - X * 3 * A
        If W > 0 Then
            L = Int(W / A)
            If L + X > 30 Then L = 30 - X
        Else
            L = 0
        End If

        ' Value per vertical pixel: the largest value MD maps to a 152-pixel bar, whose top
        ' reaches logical y 3 inside the frame.
        PT2 = (MD / 152)

        ' H is the left edge of the current slot, starting just right of the frame's left border
        ' at 50.
        H = 51   ''回転数のスタート

        ' Up to 180 bars, each slot is a gap of Y2 followed by a bar of width 2 * X + L. Past
        ' that, bars are 2 or 1 pixels wide with no gap. Above 540 bars, drawing starts at index A
        ' - 540, so only the latest 540 appear.
        Select Case A
            Case 1 To 180
                I = 0
                ' Continuing the 7-bar case: Y2 = 25 and the bar width becomes 52, so each slot is
                ' 77 wide and 7 slots use 539 of the 540 pixels.
                Y2 = X
                X = X * 2 + L

            Case 181 To 270
                I = 0
                X = 2
                Y2 = 0

            Case 271 To 540
                I = 0
                X = 1
                Y2 = 0

            Case 541 To 1000
                ' With 600 values, drawing starts at index 60, so indexes 60 to 599 fill 540
                ' one-pixel columns.
                I = A - 540
                X = 1
                Y2 = 0
        End Select


        ' The exit test comes after the draw, so the bar at A - 1 is drawn before the loop ends.
        Do
            X2 = H + Y2
            ' Heights are truncated. With MD = 304, PT2 is 2, so a value of 100 gives a 50-pixel
            ' bar from y 105 down to the frame's lower edge at 155.
            Y = Int(P(I) / PT2)
            gr.FillRectangle(myBrush2, X2 * SLSCALEX, (155 - Y) * SLSCALEY, X * SLSCALEX, Y * SLSCALEY)
            If I = A - 1 Then Exit Do
            I = I + 1

            ' Advance by gap plus bar width to reach the next slot.
            H = H + X + Y2
        Loop

        ' The caption marks older values at the left and newer at the right. It uses the same
        ' position as the no-data message.
        gr.DrawString(" 過去←                                                                            →最新", myFont, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)


        '左側縦軸
        T2 = VB.Right("     " & Str(MD), 6) & "G"
        ' T2 shows MD right-aligned in 6 characters plus a unit suffix. Str gives positive numbers
        ' a leading space, so MD = 1234 becomes "  1234" before the suffix.
        gr.DrawString(T2, myFont, Brushes.Black, 1 * SLSCALEX, 0 * SLSCALEY)

    End Sub


    ''' <summary>
    ''' Draws a red histogram of the same kind-1 values as DISPG3. Each value is counted into one of
    ''' 23 ranges, and each range gets a bar whose height is proportional to its count.
    ''' </summary>
    Sub DISPG4()
        Dim PT As Integer
        Dim P2 As Integer
        Dim L As Integer
        Dim Z As Integer
        Dim M As Integer
        Dim I As Integer

        Dim myBrush1 As SolidBrush
        Dim myBrush2 As SolidBrush
        Dim myBrush3 As SolidBrush
        Dim myBrush4 As SolidBrush
        Dim myFont As Font
        Dim myFont2 As Font
        Dim gr As Graphics
        Dim X, Y, W As Integer
        Dim A As Integer
        Dim P() As Integer
        Dim D() As Integer
        Dim myPen As Pen
        Dim myPen1 As Pen
        Dim myPen2 As Pen
        Dim myPen3 As Pen
        Dim myPen4 As Pen
        Dim HENSA As Integer
        Dim MD As Integer
        Dim S0, S1 As Integer
        Dim T2 As String
        Dim PT2 As Single
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim H As Integer

        myPen1 = New Pen(Color.Black, 1)
        myPen2 = New Pen(Color.Black, 2)
        myPen3 = New Pen(Color.White, 1)
        myPen4 = New Pen(Color.Gray, 1)
        myPen = New Pen(Color.Red, 1)
        myBrush1 = New SolidBrush(Color.FromArgb(240, 240, 240))
        myBrush2 = New SolidBrush(Color.FromArgb(240, 0, 0))
        myBrush3 = New SolidBrush(Color.FromArgb(0, 0, 240))
        myBrush4 = New SolidBrush(Color.FromArgb(0, 240, 240))
        myFont = New Font("ＭＳ ゴシック", SLPHONT, FontStyle.Regular)
        myFont2 = New Font("ＭＳ ゴシック", SLPHONT2, FontStyle.Regular)

        A = 0
        MD = 1
        ' Indexes 0 to 1000, so at most 1001 collected values fit.
        ReDim P(1000)
        ' Only indexes 1 to 23 are used as range counters.
        ReDim D(100)

        '描画色設定
        With PictureBox1
            .Image = New System.Drawing.Bitmap(630 * SLSCALEX, 170 * SLSCALEY)
            gr = Graphics.FromImage(.Image)
        End With

        '個数
        A = 0
        PT = 0

        ' Same collection as DISPG3: each kind-1 entry yields its count plus the ordinary counts
        ' since the previous kind-1 entry, and kind 3 is skipped.
        For I = 0 To BNPOS - 1
            If BNS(I) = 1 Then
                P(A) = BNC(I) + PT
                ' This maximum is replaced below, where MD is recomputed from the range counts.
                If MD < P(A) Then MD = P(A)
                PT = 0
                A = A + 1
            ElseIf BNS(I) = 3 Then
            Else
                PT = PT + BNC(I)
            End If
        Next

        ' Ranges are 50 wide up to 800, 100 wide up to 1000, 200 wide up to 1800, and the last
        ' covers 1801 to 9999. A value of 820 lands in D(17) and 1500 in D(21). Negative values
        ' and values above 9999 match no branch and are not counted.
        For I = 0 To A - 1
            Z = P(I)
            If Z >= 0 And Z <= 50 Then
                D(1) = D(1) + 1
            ElseIf Z >= 51 And Z <= 100 Then
                D(2) = D(2) + 1
            ElseIf Z >= 101 And Z <= 150 Then
                D(3) = D(3) + 1
            ElseIf Z >= 151 And Z <= 200 Then
                D(4) = D(4) + 1
            ElseIf Z >= 201 And Z <= 250 Then
                D(5) = D(5) + 1
            ElseIf Z >= 251 And Z <= 300 Then
                D(6) = D(6) + 1
            ElseIf Z >= 301 And Z <= 350 Then
                D(7) = D(7) + 1
            ElseIf Z >= 351 And Z <= 400 Then
                D(8) = D(8) + 1
            ElseIf Z >= 401 And Z <= 450 Then
                D(9) = D(9) + 1
            ElseIf Z >= 451 And Z <= 500 Then
                D(10) = D(10) + 1
            ElseIf Z >= 501 And Z <= 550 Then
                D(11) = D(11) + 1
            ElseIf Z >= 551 And Z <= 600 Then
                D(12) = D(12) + 1
            ElseIf Z >= 601 And Z <= 650 Then
                D(13) = D(13) + 1
            ElseIf Z >= 651 And Z <= 700 Then
                D(14) = D(14) + 1
            ElseIf Z >= 701 And Z <= 750 Then
                D(15) = D(15) + 1
            ElseIf Z >= 751 And Z <= 800 Then
                D(16) = D(16) + 1
            ElseIf Z >= 801 And Z <= 900 Then
                D(17) = D(17) + 1
            ElseIf Z >= 901 And Z <= 1000 Then
                D(18) = D(18) + 1
            ElseIf Z >= 1001 And Z <= 1200 Then
                D(19) = D(19) + 1
            ElseIf Z >= 1201 And Z <= 1400 Then
                D(20) = D(20) + 1
            ElseIf Z >= 1401 And Z <= 1600 Then
                D(21) = D(21) + 1
            ElseIf Z >= 1601 And Z <= 1800 Then
                D(22) = D(22) + 1
            ElseIf Z >= 1801 And Z <= 9999 Then
                D(23) = D(23) + 1
            End If
        Next

        ' MD becomes the largest range count and sets the vertical scale. It starts at 0 so an
        ' empty histogram can be detected below.
        MD = 0
        For I = 1 To 23
            If MD < D(I) Then MD = D(I)
        Next

        gr.FillRectangle(myBrush1, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        gr.DrawRectangle(myPen2, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        ' The range labels are drawn before the empty check, so an empty histogram still shows its
        ' axis text. The labels are typed out by hand, so they must be changed together with the
        ' branches above. The last label ends at 2000, although the last range runs to 9999.
        gr.DrawString(" 1-50 -100 -150 -200 -250 -300 -350 -400 -450 -500 -550 -600 -650 -700 -750 -800 -900-1000-1200-1400-1600-1800-2000-", myFont2, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)

        ' Leaving here avoids dividing by a zero MD when no value fell into any range.
        If MD = 0 Then
            Exit Sub
        End If

        ' The tallest range gets a 152-pixel bar. With MD = 6, a range with count 3 gets Int(3 /
        ' (6 / 152)) = 76 pixels.
        PT2 = (MD / 152)
        W = 51

        For I = 1 To 23
            X = I * 24 + 30
            Y = Int(D(I) / PT2)
            gr.FillRectangle(myBrush2, X * SLSCALEX, (155 - Y) * SLSCALEY, 17 * SLSCALEX, Y * SLSCALEY)
        Next

        '左側縦軸
        T2 = VB.Right("      " & Str(MD), 5) & "回"
        ' T2 shows the largest range count right-aligned in 5 characters plus a unit suffix. With
        ' MD = 12, Str gives " 12", and the padded text keeps its last five characters, "   12".
        gr.DrawString(T2, myFont, Brushes.Black, 1 * SLSCALEX, 0 * SLSCALEY)

    End Sub


    ''' <summary>
    ''' Same histogram as DISPG4, but built from kind-2 entries and drawn in blue. Each kind-2 entry
    ''' yields its count plus the counts since the previous kind-2 entry, with kind 1 now counting
    ''' as an ordinary entry.
    ''' </summary>
    Sub DISPG5()
        Dim PT As Integer
        Dim P2 As Integer
        Dim L As Integer
        Dim Z As Integer
        Dim M As Integer
        Dim I As Integer

        Dim myBrush1 As SolidBrush
        Dim myBrush2 As SolidBrush
        Dim myBrush3 As SolidBrush
        Dim myBrush4 As SolidBrush
        Dim myFont As Font
        Dim myFont2 As Font
        Dim gr As Graphics
        Dim X, Y, W As Integer
        Dim A As Integer
        Dim P() As Integer
        Dim D() As Integer
        Dim myPen As Pen
        Dim myPen1 As Pen
        Dim myPen2 As Pen
        Dim myPen3 As Pen
        Dim myPen4 As Pen
        Dim HENSA As Integer
        Dim MD As Integer
        Dim S0, S1 As Integer
        Dim T2 As String
        Dim PT2 As Single
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim H As Integer

        myPen1 = New Pen(Color.Black, 1)
        myPen2 = New Pen(Color.Black, 2)
        myPen3 = New Pen(Color.White, 1)
        myPen4 = New Pen(Color.Gray, 1)
        myPen = New Pen(Color.Red, 1)
        myBrush1 = New SolidBrush(Color.FromArgb(240, 240, 240))
        myBrush2 = New SolidBrush(Color.FromArgb(240, 0, 0))
        myBrush3 = New SolidBrush(Color.FromArgb(0, 0, 240))
        myBrush4 = New SolidBrush(Color.FromArgb(0, 240, 240))
        myFont = New Font("ＭＳ ゴシック", SLPHONT, FontStyle.Regular)
        myFont2 = New Font("ＭＳ ゴシック", SLPHONT2, FontStyle.Regular)


        A = 0
        MD = 1
        ReDim P(1000)
        ReDim D(100)

        '描画色設定
        With PictureBox1
            .Image = New System.Drawing.Bitmap(630 * SLSCALEX, 170 * SLSCALEY)
            gr = Graphics.FromImage(.Image)
        End With

        '個数
        A = 0
        PT = 0

        ' Kind-1 entries fall to the Else branch here, so kinds 1, 2 with counts 30, 70 give a
        ' single value of 100. Kind 3 is still skipped.
        For I = 0 To BNPOS - 1
            If BNS(I) = 2 Then
                P(A) = BNC(I) + PT
                If MD < P(A) Then MD = P(A)
                PT = 0
                A = A + 1
            ElseIf BNS(I) = 3 Then
            Else
                PT = PT + BNC(I)
            End If
        Next

        ' Same 23 ranges as DISPG4. Any boundary change must be repeated in all four histogram
        ' routines and in their label strings.
        For I = 0 To A - 1
            Z = P(I)
            If Z >= 0 And Z <= 50 Then
                D(1) = D(1) + 1
            ElseIf Z >= 51 And Z <= 100 Then
                D(2) = D(2) + 1
            ElseIf Z >= 101 And Z <= 150 Then
                D(3) = D(3) + 1
            ElseIf Z >= 151 And Z <= 200 Then
                D(4) = D(4) + 1
            ElseIf Z >= 201 And Z <= 250 Then
                D(5) = D(5) + 1
            ElseIf Z >= 251 And Z <= 300 Then
                D(6) = D(6) + 1
            ElseIf Z >= 301 And Z <= 350 Then
                D(7) = D(7) + 1
            ElseIf Z >= 351 And Z <= 400 Then
                D(8) = D(8) + 1
            ElseIf Z >= 401 And Z <= 450 Then
                D(9) = D(9) + 1
            ElseIf Z >= 451 And Z <= 500 Then
                D(10) = D(10) + 1
            ElseIf Z >= 501 And Z <= 550 Then
                D(11) = D(11) + 1
            ElseIf Z >= 551 And Z <= 600 Then
                D(12) = D(12) + 1
            ElseIf Z >= 601 And Z <= 650 Then
                D(13) = D(13) + 1
            ElseIf Z >= 651 And Z <= 700 Then
                D(14) = D(14) + 1
            ElseIf Z >= 701 And Z <= 750 Then
                D(15) = D(15) + 1
            ElseIf Z >= 751 And Z <= 800 Then
                D(16) = D(16) + 1
            ElseIf Z >= 801 And Z <= 900 Then
                D(17) = D(17) + 1
            ElseIf Z >= 901 And Z <= 1000 Then
                D(18) = D(18) + 1
            ElseIf Z >= 1001 And Z <= 1200 Then
                D(19) = D(19) + 1
            ElseIf Z >= 1201 And Z <= 1400 Then
                D(20) = D(20) + 1
            ElseIf Z >= 1401 And Z <= 1600 Then
                D(21) = D(21) + 1
            ElseIf Z >= 1601 And Z <= 1800 Then
                D(22) = D(22) + 1
            ElseIf Z >= 1801 And Z <= 9999 Then
                D(23) = D(23) + 1
            End If
        Next

        ' Largest range count, starting from 0 so an empty histogram is caught before the division
        ' below.
        MD = 0
        For I = 1 To 23
            If MD < D(I) Then MD = D(I)
        Next

        gr.FillRectangle(myBrush1, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        gr.DrawRectangle(myPen2, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        gr.DrawString(" 1-50 -100 -150 -200 -250 -300 -350 -400 -450 -500 -550 -600 -650 -700 -750 -800 -900-1000-1200-1400-1600-1800-2000-", myFont2, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)

        ' No value fell in any range, so only the frame and labels remain and the zero scale is
        ' never divided by.
        If MD = 0 Then
            Exit Sub
        End If

        PT2 = (MD / 152)
        W = 51

        For I = 1 To 23
            X = I * 24 + 30
            ' Same truncated scale as DISPG4: the tallest range is 152 pixels high.
            Y = Int(D(I) / PT2)
            ' Only the brush differs from the drawing loop in DISPG4.
            gr.FillRectangle(myBrush3, X * SLSCALEX, (155 - Y) * SLSCALEY, 17 * SLSCALEX, Y * SLSCALEY)
        Next

        '左側縦軸
        T2 = VB.Right("      " & Str(MD), 5) & "回"
        ' Range-count label, padded the same way as in DISPG4.
        gr.DrawString(T2, myFont, Brushes.Black, 1 * SLSCALEX, 0 * SLSCALEY)

    End Sub


    ''' <summary>
    ''' Magenta histogram of every entry that is not kind 3. Each count is taken on its own rather
    ''' than summed with its neighbours.
    ''' </summary>
    Sub DISPG6()
        Dim PT As Integer
        Dim P2 As Integer
        Dim L As Integer
        Dim Z As Integer
        Dim M As Integer
        Dim I As Integer

        Dim myBrush1 As SolidBrush
        Dim myBrush2 As SolidBrush
        Dim myBrush3 As SolidBrush
        Dim myBrush4 As SolidBrush
        Dim myBrush5 As SolidBrush
        Dim myFont As Font
        Dim myFont2 As Font
        Dim gr As Graphics
        Dim X, Y, W As Integer
        Dim A As Integer
        Dim P() As Integer
        Dim D() As Integer
        Dim myPen As Pen
        Dim myPen1 As Pen
        Dim myPen2 As Pen
        Dim myPen3 As Pen
        Dim myPen4 As Pen
        Dim HENSA As Integer
        Dim MD As Integer
        Dim S0, S1 As Integer
        Dim T2 As String
        Dim PT2 As Single
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim H As Integer

        myPen1 = New Pen(Color.Black, 1)
        myPen2 = New Pen(Color.Black, 2)
        myPen3 = New Pen(Color.White, 1)
        myPen4 = New Pen(Color.Gray, 1)
        myPen = New Pen(Color.Red, 1)
        myBrush1 = New SolidBrush(Color.FromArgb(240, 240, 240))
        myBrush2 = New SolidBrush(Color.FromArgb(240, 0, 0))
        myBrush3 = New SolidBrush(Color.FromArgb(0, 0, 240))
        myBrush4 = New SolidBrush(Color.FromArgb(0, 240, 240))
        myBrush5 = New SolidBrush(Color.FromArgb(240, 0, 240))
        myFont = New Font("ＭＳ ゴシック", SLPHONT, FontStyle.Regular)
        myFont2 = New Font("ＭＳ ゴシック", SLPHONT2, FontStyle.Regular)

        A = 0
        MD = 1
        ReDim P(1000)
        ReDim D(100)


        '描画色設定
        With PictureBox1
            .Image = New System.Drawing.Bitmap(630 * SLSCALEX, 170 * SLSCALEY)
            gr = Graphics.FromImage(.Image)
        End With

        '個数
        A = 0
        PT = 0

        ' Each non-kind-3 entry becomes one value taken straight from BNC, so counts are never
        ' combined across entries. With kinds 1, 2, 3 and counts 30, 70, 5, the values are 30 and
        ' 70.
        For I = 0 To BNPOS - 1
            If BNS(I) = 3 Then
            Else
                P(A) = BNC(I)
                If MD < P(A) Then MD = P(A)
                PT = 0
                A = A + 1
            End If
        Next

        ' Same 23 ranges as the other histograms. Counts outside 0 to 9999 are dropped.
        For I = 0 To A - 1
            Z = P(I)
            If Z >= 0 And Z <= 50 Then
                D(1) = D(1) + 1
            ElseIf Z >= 51 And Z <= 100 Then
                D(2) = D(2) + 1
            ElseIf Z >= 101 And Z <= 150 Then
                D(3) = D(3) + 1
            ElseIf Z >= 151 And Z <= 200 Then
                D(4) = D(4) + 1
            ElseIf Z >= 201 And Z <= 250 Then
                D(5) = D(5) + 1
            ElseIf Z >= 251 And Z <= 300 Then
                D(6) = D(6) + 1
            ElseIf Z >= 301 And Z <= 350 Then
                D(7) = D(7) + 1
            ElseIf Z >= 351 And Z <= 400 Then
                D(8) = D(8) + 1
            ElseIf Z >= 401 And Z <= 450 Then
                D(9) = D(9) + 1
            ElseIf Z >= 451 And Z <= 500 Then
                D(10) = D(10) + 1
            ElseIf Z >= 501 And Z <= 550 Then
                D(11) = D(11) + 1
            ElseIf Z >= 551 And Z <= 600 Then
                D(12) = D(12) + 1
            ElseIf Z >= 601 And Z <= 650 Then
                D(13) = D(13) + 1
            ElseIf Z >= 651 And Z <= 700 Then
                D(14) = D(14) + 1
            ElseIf Z >= 701 And Z <= 750 Then
                D(15) = D(15) + 1
            ElseIf Z >= 751 And Z <= 800 Then
                D(16) = D(16) + 1
            ElseIf Z >= 801 And Z <= 900 Then
                D(17) = D(17) + 1
            ElseIf Z >= 901 And Z <= 1000 Then
                D(18) = D(18) + 1
            ElseIf Z >= 1001 And Z <= 1200 Then
                D(19) = D(19) + 1
            ElseIf Z >= 1201 And Z <= 1400 Then
                D(20) = D(20) + 1
            ElseIf Z >= 1401 And Z <= 1600 Then
                D(21) = D(21) + 1
            ElseIf Z >= 1601 And Z <= 1800 Then
                D(22) = D(22) + 1
            ElseIf Z >= 1801 And Z <= 9999 Then
                D(23) = D(23) + 1
            End If
        Next

        ' Largest range count sets the vertical scale, as in DISPG4.
        MD = 0
        For I = 1 To 23
            If MD < D(I) Then MD = D(I)
        Next


        gr.FillRectangle(myBrush1, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        gr.DrawRectangle(myPen2, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        gr.DrawString(" 1-50 -100 -150 -200 -250 -300 -350 -400 -450 -500 -550 -600 -650 -700 -750 -800 -900-1000-1200-1400-1600-1800-2000-", myFont2, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)

        ' Skip the bars when no count fell in any range, since MD = 0 would make PT2 zero.
        If MD = 0 Then
            Exit Sub
        End If

        PT2 = (MD / 152)
        W = 51

        For I = 1 To 23
            X = I * 24 + 30
            Y = Int(D(I) / PT2)
            ' Bars use the magenta brush; position and width match the other histograms.
            gr.FillRectangle(myBrush5, X * SLSCALEX, (155 - Y) * SLSCALEY, 17 * SLSCALEX, Y * SLSCALEY)
        Next

        '左側縦軸
        T2 = VB.Right("      " & Str(MD), 5) & "回"
        ' Range-count label, right-aligned in 5 characters.
        gr.DrawString(T2, myFont, Brushes.Black, 1 * SLSCALEX, 0 * SLSCALEY)

    End Sub


    ''' <summary>
    ''' Yellow histogram of kind-3 entries only. Each value is taken from that entry's own count.
    ''' </summary>
    Sub DISPG7()
        Dim PT As Integer
        Dim P2 As Integer
        Dim L As Integer
        Dim Z As Integer
        Dim M As Integer
        Dim I As Integer

        Dim myBrush1 As SolidBrush
        Dim myBrush2 As SolidBrush
        Dim myBrush3 As SolidBrush
        Dim myBrush4 As SolidBrush
        Dim myFont As Font
        Dim myFont2 As Font
        Dim gr As Graphics
        Dim X, Y, W As Integer
        Dim A As Integer
        Dim P() As Integer
        Dim D() As Integer
        Dim myPen As Pen
        Dim myPen1 As Pen
        Dim myPen2 As Pen
        Dim myPen3 As Pen
        Dim myPen4 As Pen
        Dim HENSA As Integer
        Dim MD As Integer
        Dim S0, S1 As Integer
        Dim T2 As String
        Dim PT2 As Single
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim H As Integer

        myPen1 = New Pen(Color.Black, 1)
        myPen2 = New Pen(Color.Black, 2)
        myPen3 = New Pen(Color.White, 1)
        myPen4 = New Pen(Color.Gray, 1)
        myPen = New Pen(Color.Red, 1)
        myBrush1 = New SolidBrush(Color.FromArgb(240, 240, 240))
        myBrush2 = New SolidBrush(Color.FromArgb(240, 0, 0))
        myBrush3 = New SolidBrush(Color.FromArgb(0, 0, 240))
        myBrush4 = New SolidBrush(Color.FromArgb(240, 240, 0))
        myFont = New Font("ＭＳ ゴシック", SLPHONT, FontStyle.Regular)
        myFont2 = New Font("ＭＳ ゴシック", SLPHONT2, FontStyle.Regular)

        A = 0
        MD = 1
        ReDim P(1000)
        ReDim D(100)

        '描画色設定
        With PictureBox1
            .Image = New System.Drawing.Bitmap(630 * SLSCALEX, 170 * SLSCALEY)
            gr = Graphics.FromImage(.Image)
        End With

        '個数
        A = 0
        PT = 0

        ' Each kind-3 entry becomes one value equal to its own BNC count. The sum kept from the
        ' other entries is reset at each kind-3 entry and is never added to a value. With kinds 1,
        ' 3, 3 and counts 30, 8, 12, the values are 8 and 12.
        For I = 0 To BNPOS - 1
            If BNS(I) = 3 Then
                P(A) = BNC(I)
                If MD < P(A) Then MD = P(A)
                PT = 0
                A = A + 1
            Else
                PT = PT + BNC(I)
            End If
        Next

        ' Same 23 ranges as the other histograms. Counts outside 0 to 9999 are dropped.
        For I = 0 To A - 1
            Z = P(I)
            If Z >= 0 And Z <= 50 Then
                D(1) = D(1) + 1
            ElseIf Z >= 51 And Z <= 100 Then
                D(2) = D(2) + 1
            ElseIf Z >= 101 And Z <= 150 Then
                D(3) = D(3) + 1
            ElseIf Z >= 151 And Z <= 200 Then
                D(4) = D(4) + 1
            ElseIf Z >= 201 And Z <= 250 Then
                D(5) = D(5) + 1
            ElseIf Z >= 251 And Z <= 300 Then
                D(6) = D(6) + 1
            ElseIf Z >= 301 And Z <= 350 Then
                D(7) = D(7) + 1
            ElseIf Z >= 351 And Z <= 400 Then
                D(8) = D(8) + 1
            ElseIf Z >= 401 And Z <= 450 Then
                D(9) = D(9) + 1
            ElseIf Z >= 451 And Z <= 500 Then
                D(10) = D(10) + 1
            ElseIf Z >= 501 And Z <= 550 Then
                D(11) = D(11) + 1
            ElseIf Z >= 551 And Z <= 600 Then
                D(12) = D(12) + 1
            ElseIf Z >= 601 And Z <= 650 Then
                D(13) = D(13) + 1
            ElseIf Z >= 651 And Z <= 700 Then
                D(14) = D(14) + 1
            ElseIf Z >= 701 And Z <= 750 Then
                D(15) = D(15) + 1
            ElseIf Z >= 751 And Z <= 800 Then
                D(16) = D(16) + 1
            ElseIf Z >= 801 And Z <= 900 Then
                D(17) = D(17) + 1
            ElseIf Z >= 901 And Z <= 1000 Then
                D(18) = D(18) + 1
            ElseIf Z >= 1001 And Z <= 1200 Then
                D(19) = D(19) + 1
            ElseIf Z >= 1201 And Z <= 1400 Then
                D(20) = D(20) + 1
            ElseIf Z >= 1401 And Z <= 1600 Then
                D(21) = D(21) + 1
            ElseIf Z >= 1601 And Z <= 1800 Then
                D(22) = D(22) + 1
            ElseIf Z >= 1801 And Z <= 9999 Then
                D(23) = D(23) + 1
            End If
        Next

        ' Largest range count sets the vertical scale, as in DISPG4.
        MD = 0
        For I = 1 To 23
            If MD < D(I) Then MD = D(I)
        Next

        gr.FillRectangle(myBrush1, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        gr.DrawRectangle(myPen2, 50 * SLSCALEX, 1 * SLSCALEY, 549 * SLSCALEX, 155 * SLSCALEY)
        gr.DrawString(" 1-50 -100 -150 -200 -250 -300 -350 -400 -450 -500 -550 -600 -650 -700 -750 -800 -900-1000-1200-1400-1600-1800-2000-", myFont2, Brushes.Black, 45 * SLSCALEX, 158 * SLSCALEY)

        ' Skip the bars when no kind-3 count fell in any range, which avoids a zero scale.
        If MD = 0 Then
            Exit Sub
        End If

        PT2 = (MD / 152)
        W = 51

        For I = 1 To 23
            X = I * 24 + 30
            Y = Int(D(I) / PT2)
            ' Bars use the yellow brush; position and width match the other histograms.
            gr.FillRectangle(myBrush4, X * SLSCALEX, (155 - Y) * SLSCALEY, 17 * SLSCALEX, Y * SLSCALEY)
        Next

        '左側縦軸
        T2 = VB.Right("      " & Str(MD), 5) & "回"
        ' Range-count label, right-aligned in 5 characters.
        gr.DrawString(T2, myFont, Brushes.Black, 1 * SLSCALEX, 0 * SLSCALEY)

    End Sub



End Class
