' Handles the counting side of the main form. It saves window geometry and display settings to the
' registry on close, toggles counting sessions with the device through a "V" request whose reply
' must begin with "RE", and stops sessions again. It records session markers into the SKDATA byte
' log and computes graph axis scaling. SKFLG, DPOS/SKDATA, the timers and the menu enable states
' are shared across these handlers, and start and stop must alternate so that each "S" marker is
' later closed by an "E".
Option Strict Off
Option Explicit On 
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナで生成されたコード "
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
	Friend WithEvents Button6 As System.Windows.Forms.Button
	Friend WithEvents Timer2 As System.Windows.Forms.Timer
	Friend WithEvents Timer3 As System.Windows.Forms.Timer
	Friend WithEvents Timer4 As System.Windows.Forms.Timer
	Friend WithEvents Timer5 As System.Windows.Forms.Timer
	Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
	Friend WithEvents Timer7 As System.Windows.Forms.Timer
#End Region
	Dim mblnPortOpen As Boolean
	''' <summary>
	''' When 1, Button6 refuses to start a session.
	''' </summary>
	Dim LIMFLG As Integer
	''' <summary>
	''' Byte log of session markers; DPOS is the next write index, and each writer advances it by
	''' one after storing.
	''' </summary>
	Dim SKDATA() As Byte
	Dim DPOS As Integer
	''' <summary>
	''' SKFLG is 1 while a session runs; Button6 uses it to decide between starting and stopping.
	''' </summary>
	Dim SKFLG, INCOUNT, INBCOUNT As Integer
	Dim BNFLG, RNFLG, CNFLG As Integer
	Dim GCMAX, GCMIN, GCSABUN As Integer
	Dim GYGRID, GYMING, GYMAXG As Integer
	Dim GYMINC, GYMAXC As Single
	Dim GYSTART As Integer
	Dim GYGRID1 As Single
	Dim GXGRID, GXSTART As Integer
	Dim GXGRID1 As Single
	Dim CTCC, CTCI(), CTCO() As Integer
	''' <summary>
	''' Set to 1 after a successful start and cleared at the beginning of SKSTOP.
	''' </summary>
	Dim REALTS As Integer
	Dim NCDCOUNT As Integer
	''' <summary>
	''' KIDOSU selects a settings slot: 0 writes window, COMM and FILE keys ending in 1 but SETC
	''' keys with no suffix, and 1 to 3 use suffixes 2 to 4. Any other value saves nothing. SYSCOM
	''' is first refreshed from ComboBox2, so the stored port is the current selection.
	''' </summary>
	Public Sub FORM_CLOSE(ByVal sender As Object, ByVal E As System.EventArgs) Handles Me.Closed
		SYSCOM = ComboBox2.SelectedIndex
		If KIDOSU = 0 Then
			SaveSetting("DTKING", "WINDOWPOSITION", "LEFT1", Me.Left)
			SaveSetting("DTKING", "WINDOWPOSITION", "TOP1", Me.Top)
			SaveSetting("DTKING", "WINDOWPOSITION", "FSIZEX1", Me.Width)
			SaveSetting("DTKING", "WINDOWPOSITION", "FSIZEY1", Me.Height)
			SaveSetting("DTKING", "COMM", "SYSCOM1", SYSCOM)
			SaveSetting("DTKING", "FILE", "DIRECTORY1", RDIRECTORY)

			SaveSetting("DTKING", "SETC", "SLSCALEQ", SLSCALEQ)
			SaveSetting("DTKING", "SETC", "SLBLINE", SLBLINE)
			SaveSetting("DTKING", "SETC", "SLRLINE", SLRLINE)
			SaveSetting("DTKING", "SETC", "SLBNSET", SLBNSET)
			SaveSetting("DTKING", "SETC", "PNMODES", PNMODES)
			SaveSetting("DTKING", "SETC", "MKSIZE", MKSIZE)
		ElseIf KIDOSU = 1 Then
			SaveSetting("DTKING", "WINDOWPOSITION", "LEFT2", Me.Left)
			SaveSetting("DTKING", "WINDOWPOSITION", "TOP2", Me.Top)
			SaveSetting("DTKING", "WINDOWPOSITION", "FSIZEX2", Me.Width)
			SaveSetting("DTKING", "WINDOWPOSITION", "FSIZEY2", Me.Height)
			SaveSetting("DTKING", "COMM", "SYSCOM2", SYSCOM)
			SaveSetting("DTKING", "FILE", "DIRECTORY2", RDIRECTORY)

			SaveSetting("DTKING", "SETC", "SLSCALEQ2", SLSCALEQ)
			SaveSetting("DTKING", "SETC", "SLBLINE2", SLBLINE)
			SaveSetting("DTKING", "SETC", "SLRLINE2", SLRLINE)
			SaveSetting("DTKING", "SETC", "SLBNSET2", SLBNSET)
			SaveSetting("DTKING", "SETC", "PNMODES2", PNMODES)
			SaveSetting("DTKING", "SETC", "MKSIZE2", MKSIZE)
		ElseIf KIDOSU = 2 Then
			SaveSetting("DTKING", "WINDOWPOSITION", "LEFT3", Me.Left)
			SaveSetting("DTKING", "WINDOWPOSITION", "TOP3", Me.Top)
			SaveSetting("DTKING", "WINDOWPOSITION", "FSIZEX3", Me.Width)
			SaveSetting("DTKING", "WINDOWPOSITION", "FSIZEY3", Me.Height)
			SaveSetting("DTKING", "COMM", "SYSCOM3", SYSCOM)
			SaveSetting("DTKING", "FILE", "DIRECTORY3", RDIRECTORY)

			SaveSetting("DTKING", "SETC", "SLSCALEQ3", SLSCALEQ)
			SaveSetting("DTKING", "SETC", "SLBLINE3", SLBLINE)
			SaveSetting("DTKING", "SETC", "SLRLINE3", SLRLINE)
			SaveSetting("DTKING", "SETC", "SLBNSET3", SLBNSET)
			SaveSetting("DTKING", "SETC", "PNMODES3", PNMODES)
			SaveSetting("DTKING", "SETC", "MKSIZE3", MKSIZE)
		ElseIf KIDOSU = 3 Then
			SaveSetting("DTKING", "WINDOWPOSITION", "LEFT4", Me.Left)
			SaveSetting("DTKING", "WINDOWPOSITION", "TOP4", Me.Top)
			SaveSetting("DTKING", "WINDOWPOSITION", "FSIZEX4", Me.Width)
			SaveSetting("DTKING", "WINDOWPOSITION", "FSIZEY4", Me.Height)
			SaveSetting("DTKING", "COMM", "SYSCOM4", SYSCOM)
			SaveSetting("DTKING", "FILE", "DIRECTORY4", RDIRECTORY)

			SaveSetting("DTKING", "SETC", "SLSCALEQ4", SLSCALEQ)
			SaveSetting("DTKING", "SETC", "SLBLINE4", SLBLINE)
			SaveSetting("DTKING", "SETC", "SLRLINE4", SLRLINE)
			SaveSetting("DTKING", "SETC", "SLBNSET4", SLBNSET)
			SaveSetting("DTKING", "SETC", "PNMODES4", PNMODES)
			SaveSetting("DTKING", "SETC", "MKSIZE4", MKSIZE)
		End If
	End Sub
	''' <summary>
	''' Timers are disabled before TM1SUB and TM7SUB run one final time directly, so no tick can
	''' interleave. The optional "b", "r" and "c""p" markers and the closing "E" are then appended.
	''' </summary>
	Public Sub SKSTOP()
		REALTS = 0
		Timer1.Enabled = False
		Timer2.Enabled = False
		Timer3.Enabled = False
		Timer4.Enabled = False
		Timer5.Enabled = False
		Timer7.Enabled = False
		Call TM1SUB()
		Call TM7SUB()
		If BNFLG = 1 Then
			SKDATA(DPOS) = AscW("b")
			DPOS = DPOS + 1
		End If
		If RNFLG = 1 Then
			SKDATA(DPOS) = AscW("r")
			DPOS = DPOS + 1
		End If

		If CNFLG = 1 Then
			SKDATA(DPOS) = AscW("c")
			DPOS = DPOS + 1
			SKDATA(DPOS) = AscW("p")
			DPOS = DPOS + 1
		End If

		SKDATA(DPOS) = AscW("E")
		DPOS = DPOS + 1
		BNFLG = 0
		RNFLG = 0
		CNFLG = 0
		INBCOUNT = 0

		' The CD clear step runs only when NCDCOUNT is nonzero.
		If NCDCOUNT <> 0 Then
			Call CDCLEAR()
		End If

		Dim CTCDX As Integer
		' Only indices 1 to 100 are reset; index 0 keeps its value.
		For CTCDX = 1 To 100
			CTCI(CTCDX) = 0 : CTCO(CTCDX) = 0
		Next
		CTCC = 0
		TextBox1.BackColor = Color.Black
		TextBox1.ForeColor = Color.Red
		TextBox2.BackColor = Color.Black
		TextBox2.ForeColor = Color.DeepSkyBlue
		TextBox3.BackColor = Color.Black
		TextBox3.ForeColor = Color.Yellow

		Call SUDISP()

	End Sub
	''' <summary>
	''' Toggles the session. Stopping re-enables the menus and the TextBox11 edit before SKSTOP
	''' runs. Starting checks LIMFLG, then performs the device handshake.
	''' </summary>
	Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click

		If SKFLG = 1 Then
			Timer1.Interval = 1000
			Timer1.Enabled = False
			Button6.Text = "集計開始(&S)"
			Button6.BackColor = Color.Blue
			StatusBar1.Panels(1).Text = "カウント停止しました。"
			StatusBar1.Panels(3).Text = ""

			MenuItem1.Enabled = True
			MenuItem4.Enabled = True
			MenuItem8.Enabled = True
			MenuItem10.Enabled = True
			MenuItem19.Enabled = True
			TextBox11.ReadOnly = False
			' SKSTOP's last pass of TM1SUB reads only while SKFLG is still 1.
			Call SKSTOP()
			SKFLG = 0
		Else
			'LIMITCHECK
			If LIMFLG = 1 Then
				StatusBar1.Panels(1).Text = "データがリミット条件を超えました。集計できません。"
				Exit Sub
			End If
			Button6.Text = "集計停止(&S)"
			Button6.BackColor = Color.Magenta
			PictureBox2.Focus()
			Me.Refresh()

			Dim STMP As String
			STMP = ""
			' One read is taken before "V" is sent, so pending input is consumed before the reply
			' is examined.
			GETDT(STMP)

			SENDDATA("V")

			Dim Idx As Integer
			' Polls up to 100 reads and stops at the first non-empty result.
			For Idx = 1 To 100
				GETDT(STMP)
				If STMP <> "" Then Exit For
				StatusBar1.Panels(1).Text = "データキング-PCの接続チェック中････"
			Next

			' Any reply not starting with "RE", including an empty one after all polls, aborts the
			' start: the button label reverts and the port is closed if it was open.
			If Mid(STMP, 1, 2) <> "RE" Then
				StatusBar1.Panels(1).Text = "データキング-PC本体の接続が確認できません。"
				Call Beep()
				Call GETDT(STMP)
				Me.Button6.Text = "集計開始(&S)"
				Me.Button6.BackColor = Color.Blue

				If mblnPortOpen = True Then
					Call RS_CLOSE()
					mblnPortOpen = False
				End If
				Exit Sub
			End If
			Timer1.Interval = 1000
			Timer1.Enabled = True
			Button6.Text = "集計停止(&S)"
			Button6.BackColor = Color.Magenta
			SKFLG = 1
			StatusBar1.Panels(1).Text = "カウントスタートしました。"
			StatusBar1.Panels(3).Text = "未受信"
			' The whole handshake reply is kept in HFVER.
			HFVER = STMP
			MenuItem1.Enabled = False
			MenuItem4.Enabled = False
			MenuItem8.Enabled = False
			MenuItem10.Enabled = False
			MenuItem19.Enabled = False
			TextBox11.ReadOnly = True

			' Opening marker matched by the "E" that SKSTOP writes.
			SKDATA(DPOS) = AscW("S")
			DPOS = DPOS + 1
			REALTS = 1
		End If
		PictureBox2.Focus()
		Me.Refresh()
	End Sub
	''' <summary>
	''' Applies the selected port through COMCHG and COMCHK. Menus, including MenuItem20, which
	''' Button6 never touches, are enabled only if RSER is still 0 afterwards.
	''' </summary>
	Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
		StatusBar1.Panels(1).Text = ""
		RSER = 0
		SYSCOM = ComboBox2.SelectedIndex
		Call COMCHG()
		Call COMCHK()
		If RSER = 0 Then
			Panel1.BringToFront()

			MenuItem1.Enabled = True
			MenuItem4.Enabled = True
			MenuItem8.Enabled = True
			MenuItem10.Enabled = True
			MenuItem19.Enabled = True
			MenuItem20.Enabled = True

		End If
	End Sub
	Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

	End Sub
	''' <summary>
	''' Derives vertical and horizontal grid steps and origins for the graph from GCMAX, GCMIN and
	''' the sample count.
	''' </summary>
	Public Sub SCCALC()

		Dim SHCOUNT As Integer
		If SLBNSET = 0 Then
			' Int floors the quotient, so INCOUNT 7 gives SHCOUNT 2.
			SHCOUNT = Int(INCOUNT / 3)
		Else
			SHCOUNT = TGCOUNT
		End If

		Dim IG0, IG1 As Single

		Dim GMAX1, GMIN1, GTMP1 As Integer
		' Rounds GCMAX up to a multiple of 500: for 1200, IG1 is 2.4, 1000 does not equal 1200, so
		' IG1 becomes 3 and GMAX1 is 1500. An exact 1000 stays 1000.
		If GCMAX <> 0 Then
			IG1 = GCMAX / 500
			If 500 * Int(IG1) <> GCMAX Then
				IG1 = Int(IG1) + 1
			End If
			GMAX1 = 500 * IG1
		Else
			GMAX1 = 0
		End If
		If GCMIN <> 0 Then
			' GCMIN goes through STR3 and Val before being rounded up the same way.
			GMIN1 = Val(STR3(GCMIN, 8))
			IG0 = GMIN1 / 500
			If 500 * Int(IG0) <> GMIN1 Then
				IG0 = Int(IG0) + 1
			End If
			GMIN1 = 500 * IG0
		Else
			GMIN1 = 0
		End If
		GTMP1 = GMAX1 + GMIN1
		Call GRIDCALY(GTMP1)

		' Repeats the round-up with the GYGRID in effect after GRIDCALY. The third pass below
		' repeats it again with the GYGRID from the second call.
		If GCMAX <> 0 Then
			IG1 = GCMAX / GYGRID
			If GYGRID * Int(IG1) <> GCMAX Then
				IG1 = Int(IG1) + 1
			End If
			GMAX1 = GYGRID * IG1
		Else
			GMAX1 = 0
		End If
		If GCMIN <> 0 Then
			GMIN1 = Val(STR3(GCMIN, 8))
			IG0 = GMIN1 / GYGRID
			If GYGRID * Int(IG0) <> GMIN1 Then
				IG0 = Int(IG0) + 1
			End If
			GMIN1 = GYGRID * IG0
		Else
			GMIN1 = 0
		End If
		GTMP1 = GMIN1 + GMAX1

		Call GRIDCALY(GTMP1)

		If GCMAX <> 0 Then
			IG1 = GCMAX / GYGRID
			If GYGRID * Int(IG1) <> GCMAX Then
				IG1 = Int(IG1) + 1
			End If
			GMAX1 = GYGRID * IG1
		Else
			GMAX1 = 0
		End If
		If GCMIN <> 0 Then
			GMIN1 = Val(STR3(GCMIN, 8))
			IG0 = GMIN1 / GYGRID
			If GYGRID * Int(IG0) <> GMIN1 Then
				IG0 = Int(IG0) + 1
			End If
			GMIN1 = GYGRID * IG0
		Else
			GMIN1 = 0
		End If

		GTMP1 = GMIN1 + GMAX1

		Call GRIDCALY(GTMP1)

		' Fewer than three grid steps in total gives a symmetric range of two steps above and
		' below zero.
		If GMIN1 / GYGRID + GMAX1 / GYGRID < 3 Then
			GYMING = GYGRID * 2 * (-1)
			GYMAXG = GYGRID * 2
		Else


			GYMAXC = GMAX1 / GYGRID
			Dim DJ0 As Integer

			If GYMAXC = Int(GMAX1 / GYGRID) Then
				GYMAXG = GYGRID * Int(GYMAXC) : DJ0 = Int(GYMAXC)
			Else
				GYMAXG = GYGRID * (Int(GYMAXC) + 1) : DJ0 = (Int(GYMAXC) + 1)
			End If
			GYMINC = GMIN1 / GYGRID
			' The range always spans four steps: with GYGRID 500 and GMAX1 1500, DJ0 is 3, GYMAXG
			' is 1500 and GYMING is -500.
			GYMING = (4 - DJ0) * GYGRID * (-1)


		End If

		' Each grid step covers 38 vertical units, matching the offsets 38, 76, 114 and 152 below.
		GYGRID1 = GYGRID / 38

		' Places the zero line by how many steps lie above it. GYMAXG of 0 is tested before GYMING
		' of 0, so it wins if both are zero.
		If GYMAXG = 0 Then
			GYSTART = 2 * SLSCALEY
		ElseIf GYMING = 0 Then
			GYSTART = 152 * SLSCALEY
		ElseIf GYMAXG - GYGRID = 0 Then
			GYSTART = 38 * SLSCALEY
		ElseIf GYMAXG - GYGRID * 2 = 0 Then
			GYSTART = 76 * SLSCALEY
		Else
			GYSTART = 114 * SLSCALEY
		End If

		' Total span of the data values, using the same STR3 and Val conversion of GCMIN.
		GCSABUN = GCMAX + Val(STR3(GCMIN, 8))

		' Each band's upper bound is exactly 2.5 times its GXGRID, for example 10000 to 4000, so
		' the count fills at most 2.5 grid steps; counts above 50000 keep 20000.
		Select Case SHCOUNT
			Case 0 To 1250
				GXGRID = 500
			Case 1251 To 1875
				GXGRID = 750
			Case 1876 To 2500
				GXGRID = 1000
			Case 2501 To 3125
				GXGRID = 1250
			Case 3126 To 3750
				GXGRID = 1500
			Case 3751 To 5000
				GXGRID = 2000
			Case 5001 To 6250
				GXGRID = 2500
			Case 6251 To 7500
				GXGRID = 3000
			Case 7501 To 8750
				GXGRID = 3500
			Case 8751 To 10000
				GXGRID = 4000
			Case 10001 To 11250
				GXGRID = 4500
			Case 11251 To 12500
				GXGRID = 5000
			Case 12501 To 15000
				GXGRID = 6000
			Case 15001 To 17500
				GXGRID = 7000
			Case 17501 To 20000
				GXGRID = 8000
			Case 20001 To 22500
				GXGRID = 9000
			Case 22501 To 25000
				GXGRID = 10000
			Case 25001 To 27500
				GXGRID = 11000
			Case 27501 To 30000
				GXGRID = 12000
			Case 30001 To 35000
				GXGRID = 14000
			Case 35001 To 40000
				GXGRID = 16000
			Case 40001 To 45000
				GXGRID = 18000
			Case 45001 To 50000
				GXGRID = 20000
			Case Else
				GXGRID = 20000
		End Select
		' Data count per horizontal unit, with 200 times SLSCALEX units per grid: SHCOUNT 3000
		' gives GXGRID 1250, and with SLSCALEX 1 that is 6.25.
		GXGRID1 = GXGRID / (200 * SLSCALEX)

		GXSTART = 51 * SLSCALEX

	End Sub
End Class
