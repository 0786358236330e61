' Menu and control event handlers for the main form. They load and save settings files, switch
' between panels and graph views, and keep form-level flags in step with the check boxes, radio
' buttons and combo boxes. A settings file is plain text with one setting per line: "P", a
' one-character key, then the value. MenuItem33 writes that format, and MenuItem32 reads it back
' by turning the leading "P" into "Q" and dispatching on the key. RDFNAME and RDIRECTORY carry the
' last file and folder from one dialog to the next. Setting a control's Checked during a load
' raises its CheckedChanged handler when the state changes, so many flags are set on two paths.
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Full path of the settings file last opened or saved. Save offers it as the default name;
    ''' while it is still unset, SKNAME plus ".DKD" is offered instead.
    ''' </summary>
    Dim RDFNAME As String
    ''' <summary>
    ''' Kept equal to TextBox11's text by TextBox11_TextChanged, and written to the file as the "P1"
    ''' line.
    ''' </summary>
    Dim SKNAME As String
    ''' <summary>
    ''' Graph mode that a button requests before BTCHG runs. Loading a file sets it to 1.
    ''' </summary>
    Dim NGRMODE As Integer
    ''' <summary>
    ''' Holds 1 to 4 to match RadioButton1, 3, 4 and 5. It is set both by the loader and by the
    ''' radio buttons' CheckedChanged handlers.
    ''' </summary>
    Dim CTSENSER As Integer
    Dim SINDISABLE As Integer
    Dim BNSTCFLG As Integer


    ''' <summary>
    ''' Reads a .DKD settings file line by line into the controls and the shared variables, then
    ''' redraws through SETGAMEN, SUDISP, SCCALC, BTCHG and DISPGALL. An empty file, or a read
    ''' error, jumps to label 1500, which closes file 1, shows an error and calls DTINIT.
    ''' </summary>
    Private Sub MenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem32.Click
        Dim M As String
        Dim KN1, KN2 As Integer

        Dim OPENDIALOG As New System.Windows.Forms.OpenFileDialog()
        OPENDIALOG.FileName = "*.DKD"
        OPENDIALOG.Title = "設定を開く"
        OPENDIALOG.InitialDirectory = RDIRECTORY
        OPENDIALOG.Filter = "DATAKING-PC DATA files(*.DKD)|*.DKD"
        OPENDIALOG.FilterIndex = 1
        OPENDIALOG.RestoreDirectory = False
        If OPENDIALOG.ShowDialog() = DialogResult.OK Then
            StatusBar1.Panels(1).Text = "設定を読み込み中････"
            Me.Refresh()
            FileOpen(1, OPENDIALOG.FileName, OpenMode.Input)
            ' A file that is already at end right after opening is treated as invalid, not as an
            ' empty set of settings.
            If EOF(1) Then GoTo 1500

            '　　設定ファイル名の保存
            RDFNAME = OPENDIALOG.FileName

            Dim STPOS1, STPOS2 As Integer

            While Not EOF(1)
                Try
                    M = LineInput(1)
                Catch ex As Exception
                    GoTo 1500
                End Try

                ' Saved lines start with "P"; they are renamed to "Q" so that a single Select
                ' handles them. A lone "P" is left as it is and ends the read through Case Else.
                If Len(M) <> 1 And Mid(M, 1, 1) = "P" Then Mid(M, 1, 1) = "Q"

                Select Case Mid(M, 1, 1)
                    Case "Q"
                        Select Case Mid(M, 2, 1)
                            Case "1"
                                ' With a two-character line such as "P1", Mid(M, 3, 0) gives an
                                ' empty name.
                                SKNAME = Mid(M, 3, Len(M) - 2)
                                TextBox11.Text = SKNAME
                            Case "2"
                                ' 成立モード
                                M = Mid(M, 3, 1)
                                If M = "1" Then
                                    ' Setting Checked raises CheckBox4_CheckedChanged when the
                                    ' state changes, which sets CTENABLE and calls SETGAMEN as
                                    ' well. For these flags "1" checks the box and any other value
                                    ' clears it.
                                    CheckBox4.Checked = 1
                                    CTENABLE = 1
                                Else
                                    CheckBox4.Checked = False
                                End If
                            Case "3"
                                ' COM
                                M = Mid(M, 3, 1)
                                ' Values other than 1 to 4 change no radio button and leave
                                ' CTSENSER as it was.
                                Select Case Val(M)
                                    Case 1
                                        RadioButton1.Checked = True
                                        CTSENSER = 1
                                    Case 2
                                        RadioButton3.Checked = True
                                        CTSENSER = 2
                                    Case 3
                                        RadioButton4.Checked = True
                                        CTSENSER = 3
                                    Case 4
                                        RadioButton5.Checked = True
                                        CTSENSER = 4
                                End Select
                            Case "4"
                                ' 型式名
                                M = Mid(M, 3, Len(M) - 2)
                                ' Val drops the leading space that Str writes on save, so " 12"
                                ' displays as "12". Text that does not parse becomes "0".
                                ComboBox3.Text = Val(M)
                            Case "5"
                                ' A型式名
                                M = Mid(M, 3, Len(M) - 2)
                                ComboBox4.Text = Val(M)
                            Case "6"
                                ' 最低出玉
                                M = Mid(M, 3, Len(M) - 2)
                                ComboBox1.Text = Val(M)
                            Case "7"
                                ' 当選金
                                M = Mid(M, 3, 1)
                                ' CTNAME is not set here. It follows only from
                                ' CheckBox5_CheckedChanged, which fires only if the box changes.
                                CheckBox5.Checked = (M = "1")
                            Case "8"
                                ' 大当り表示
                                M = Mid(M, 3, 1)
                                CheckBox6.Checked = (M = "1")
                            Case "9"
                                ' 出玉数
                                M = Mid(M, 3, Len(M) - 2)
                                ComboBox5.Text = Val(M)
                            Case "A"
                                ' SINケンアーム
                                M = Mid(M, 3, 1)
                                If M = "1" Then
                                    CheckBox1.Checked = True
                                    SINDISABLE = 1
                                Else
                                    CheckBox1.Checked = False
                                End If
                                ' NSFORMC is called even when CheckBox1's state did not change.
                                ' When it did change, CheckBox1_CheckedChanged has already called
                                ' it once.
                                Call NSFORMC()
                            Case "B"
                                ' ベストタイム
                                M = Mid(M, 3, 1)
                                ' A "0" clears the box, but BNSTCFLG is reset only through
                                ' CheckBox2_CheckedChanged, so it keeps its old value if the box
                                ' was already clear. HOKUTO and IN3MODE below follow the same
                                ' rule.
                                If M = "1" Then
                                    CheckBox2.Checked = True
                                    BNSTCFLG = 1
                                Else
                                    CheckBox2.Checked = False
                                End If
                            Case "C"
                                ' 交換率
                                M = Mid(M, 3, Len(M) - 2)
                                ComboBox6.Text = Val(M)
                                KOKAN = Val(M)
                                ' Only KOKAN is limited to 5 to 8; the combo box still shows the
                                ' raw value. For example, "PC 9" leaves ComboBox6 showing 9 while
                                ' KOKAN becomes 5.
                                If KOKAN < 5 Or KOKAN > 8 Then KOKAN = 5
                            Case "D"
                                ' 上限数
                                M = Mid(M, 3, Len(M) - 2)
                                ComboBox7.Text = Val(M)
                                ' RENCHAN takes the value without a range check, the same as in
                                ' ComboBox7_LostFocus.
                                RENCHAN = Val(M)
                            Case "E"
                                ' 北斗の拳
                                M = Mid(M, 3, 1)
                                If M = "1" Then
                                    CheckBox3.Checked = True
                                    HOKUTO = 1
                                Else
                                    CheckBox3.Checked = False
                                End If
                            Case "F"
                                ' チェーンモード
                                M = Mid(M, 3, 1)
                                If M = "1" Then
                                    CheckBox7.Checked = True
                                    IN3MODE = 1
                                Else
                                    CheckBox7.Checked = False
                                End If
                            Case "G"
                                ' 役データ読込
                                M = Mid(M, 3, Len(M) - 2)
                                ' 役№
                                KN1 = Val(Mid(M, 1, 2))
                                ' A row outside the arrays is skipped.
                                If KN1 < 0 Or KN1 > UBound(YAKSET1) Then Exit Select
                                ' ランプ №
                                KN2 = Val(Mid(M, 3, 2))
                                ' The value is a fixed-width record. For example, "0312015011"
                                ' gives row 3, lamp 12, class 0, 150 balls, and flags 1 and 1. A
                                ' field that fails its range check leaves that row's earlier value
                                ' in place.
                                If (KN2 >= 0 And KN2 <= 18) Then YAKSET1(KN1) = KN2
                                ' 遊技区分
                                KN2 = Val(Mid(M, 5, 1))
                                If (KN2 = 0 Or KN2 = 1) Then YAKSET2(KN1) = KN2
                                ' 獲得玉数
                                KN2 = Val(Mid(M, 6, 3))
                                If (KN2 >= 0 And KN2 <= 300) Then YAKSET3(KN1) = KN2
                                ' 連チャン区分
                                KN2 = Val(Mid(M, 9, 1))
                                If (KN2 = 0 Or KN2 = 1) Then YAKSET4(KN1) = KN2
                                ' セグ点灯区分
                                KN2 = Val(Mid(M, 10, 1))
                                If (KN2 = 0 Or KN2 = 1) Then YAKSET5(KN1) = KN2
                            ' Like the other flags, H sets CheckBox8 both ways, so a loaded "0"
                            ' clears it.
                            Case "H"
                                M = Mid(M, 3, 1)
                                If M = "1" Then
                                    CheckBox8.Checked = True
                                Else
                                    CheckBox8.Checked = False
                                End If
                        End Select
                    ' Any line that does not start with "P" or "Q", including a blank line, ends
                    ' the read silently, and the lines read so far are kept.
                    Case Else
                        Exit While
                End Select
                ' LIMFLG is checked after every line, so reading stops as soon as it is 1.
                If LIMFLG = 1 Then Exit While
            End While
            FileClose(1)

            ' 設定フォルダー処理
            STPOS1 = 1
            ' Finds the last backslash and keeps everything before it. For example,
            ' "C:\data\a.DKD": the first "\" is at 3, so STPOS2 = 4; the next is at 8, so STPOS2 =
            ' 9; no further "\" is found, so Mid(1, 7) = "C:\data". For "C:\a.DKD" the result is
            ' "C:", with no trailing backslash.
            If (InStr(OPENDIALOG.FileName, "\")) Then
                STPOS2 = InStr(OPENDIALOG.FileName, "\") + 1
                Do
                    STPOS1 = InStr(STPOS2, OPENDIALOG.FileName, "\")
                    If STPOS1 = 0 Then
                        RDIRECTORY = Mid(OPENDIALOG.FileName, 1, STPOS2 - 2)
                        Exit Do
                    End If
                    STPOS2 = STPOS1 + 1
                Loop
            Else
                RDIRECTORY = "C:\"
            End If

            ' 設定完了
            Call SETGAMEN()
            Call SUDISP()
            Call SCCALC()
            ' Resets the view to graph mode 1 the same way Button1 does, but without the GRMODE
            ' check, so the graph is always redrawn.
            NGRMODE = 1
            Call BTCHG()
            Call DISPGALL()
            ' The second form's displays are refreshed only while F2OPEN says it is open.
            If (F2OPEN = 1) Then
                FM2.F2PDISPALL()
                FM2.F2CDISPALL()
                FM2.YAKSWDISPALL()
            End If

            StatusBar1.Panels(1).Text = "設定を読み込みしました。"
            ' A successful load clears SKDFLG, so MenuItem7 asks no discard question until SKDFLG
            ' is set again.
            SKDFLG = 0

            Dim SB As Single
            ' Sleeps just over one second on the UI thread so the status text stays readable.
            ' Timer counts seconds as a Single; Abs ends the wait when it wraps at midnight.
            SB = Microsoft.VisualBasic.Timer
            Do
                System.Threading.Thread.Sleep(10)
            Loop Until Math.Abs(Microsoft.VisualBasic.Timer - SB) > 1
        End If

        Exit Sub

1500:
        FileClose(1)
        Call MSGDSP1("　ファイルが正しくありません。中断しました。", "設定を開く")
        Call DTINIT()
    End Sub


    ''' <summary>
    ''' Writes the current settings as "P"-prefixed lines that MenuItem32 can read back. Line order
    ''' does not matter to the loader, so "P9" being written before "P7" is harmless.
    ''' </summary>
    Private Sub MenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem33.Click
        Dim II, STPOS1, STPOS2 As Integer
        Dim M As String

        Dim SAVEDIALOG As New System.Windows.Forms.SaveFileDialog()
        If RDFNAME <> "" Then
            SAVEDIALOG.FileName = RDFNAME
        Else
            SAVEDIALOG.FileName = SKNAME & ".DKD"
        End If
        SAVEDIALOG.Title = "設定の保存"
        SAVEDIALOG.InitialDirectory = RDIRECTORY
        SAVEDIALOG.Filter = "DATAKING-PC DATA files(*.DKD)|*.DKD"
        SAVEDIALOG.FilterIndex = 1
        SAVEDIALOG.RestoreDirectory = True
        If SAVEDIALOG.ShowDialog() = DialogResult.OK Then
            StatusBar1.Panels(1).Text = "設定を保存中････"
            Me.Refresh()
            FileOpen(1, SAVEDIALOG.FileName, OpenMode.Output)
            PrintLine(1, "P1" & SKNAME)
            If CheckBox4.Checked Then
                M = "1"
            Else
                M = "0"
            End If
            PrintLine(1, "P2" & M)
            ' If no radio button is checked, "1" is written.
            M = "1"
            If RadioButton1.Checked Then M = "1"
            If RadioButton3.Checked Then M = "2"
            If RadioButton4.Checked Then M = "3"
            If RadioButton5.Checked Then M = "4"
            PrintLine(1, "P3" & M)
            ' Str puts a leading space before non-negative numbers, so 12 is written as "P4 12".
            ' The loader's Val skips that space.
            M = Str(Val(ComboBox3.Text))
            PrintLine(1, "P4" & M)
            M = Str(Val(ComboBox4.Text))
            PrintLine(1, "P5" & M)
            M = Str(Val(ComboBox1.Text))
            PrintLine(1, "P6" & M)
            M = Str(Val(ComboBox5.Text))
            PrintLine(1, "P9" & M)
            If CheckBox5.Checked Then
                M = "1"
            Else
                M = "0"
            End If
            PrintLine(1, "P7" & M)
            If CheckBox6.Checked Then
                M = "1"
            Else
                M = "0"
            End If
            PrintLine(1, "P8" & M)
            If CheckBox1.Checked Then
                M = "1"
            Else
                M = "0"
            End If
            PrintLine(1, "PA" & M)
            If CheckBox2.Checked Then
                M = "1"
            Else
                M = "0"
            End If
            PrintLine(1, "PB" & M)
            M = Str(Val(ComboBox6.Text))
            PrintLine(1, "PC" & M)
            M = Str(Val(ComboBox7.Text))
            PrintLine(1, "PD" & M)
            If CheckBox3.Checked Then
                M = "1"
            Else
                M = "0"
            End If
            PrintLine(1, "PE" & M)
            If CheckBox7.Checked Then
                M = "1"
            Else
                M = "0"
            End If
            PrintLine(1, "PF" & M)
            If CheckBox8.Checked Then
                M = "1"
            Else
                M = "0"
            End If
            PrintLine(1, "PH" & M)
            ' Writes rows 1 to 17, each as fields of widths 2, 2, 1, 3, 1 and 1. These match the
            ' offsets the "G" case reads: 1, 3, 5, 6, 9 and 10.
            For II = 1 To 17
                M = STR3(II, 2) & STR3(YAKSET1(II), 2) & STR3(YAKSET2(II), 1) & STR3(YAKSET3(II), 3) & STR3(YAKSET4(II), 1) & STR3(YAKSET5(II), 1)
                PrintLine(1, "PG" & M)
            Next II
            FileClose(1)

            '　　設定ファイル名の保存
            RDFNAME = SAVEDIALOG.FileName

            ' 設定フォルダー処理
            STPOS1 = 1
            ' Same last-backslash folder extraction as in the load handler.
            If (InStr(SAVEDIALOG.FileName, "\")) Then
                STPOS2 = InStr(SAVEDIALOG.FileName, "\") + 1
                Do
                    STPOS1 = InStr(STPOS2, SAVEDIALOG.FileName, "\")
                    If STPOS1 = 0 Then
                        RDIRECTORY = Mid(SAVEDIALOG.FileName, 1, STPOS2 - 2)
                        Exit Do
                    End If
                    STPOS2 = STPOS1 + 1
                Loop
            Else
                RDIRECTORY = "C:\"
            End If
            ' Saving marks the totals as unchanged, the same as a successful load.
            SKDFLG = 0

            StatusBar1.Panels(1).Text = "設定を保存しました。"

            Dim SB As Single
            ' The same wait of just over one second used after loading, so the status text can be
            ' read.
            SB = Microsoft.VisualBasic.Timer
            Do
                System.Threading.Thread.Sleep(10)
            Loop Until Math.Abs(Microsoft.VisualBasic.Timer - SB) > 1
        End If
    End Sub


    ''' <summary>
    ''' Shows Panel2 and disables six menu items, so no other panel or file action can start until
    ''' Button8 restores them. Does nothing while SKFLG is 1.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If SKFLG = 1 Then Exit Sub

        Panel2.BringToFront()
        Me.Refresh()
        ' The integer 0 converts to False for Enabled.
        MenuItem1.Enabled = 0
        MenuItem4.Enabled = 0
        MenuItem8.Enabled = 0
        MenuItem10.Enabled = 0
        MenuItem19.Enabled = 0 '"for chainMode
        MenuItem20.Enabled = 0 '"for chainMode
    End Sub

    ''' <summary>
    ''' Leaves Panel2 or Panel4 and returns to Panel1, re-enables the same six menu items, clears
    ''' the status text and calls DTINIT2.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Panel1.BringToFront()
        Me.Refresh()
        MenuItem1.Enabled = 1
        MenuItem4.Enabled = 1
        MenuItem8.Enabled = 1
        MenuItem10.Enabled = 1
        MenuItem19.Enabled = 1 '"ChainMode
        MenuItem20.Enabled = 1 '"ChainMode
        StatusBar1.Panels(1).Text = ""
        Call DTINIT2()
    End Sub

    ''' <summary>
    ''' Same lockout as MenuItem4, but brings Panel4 to the front.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        If SKFLG = 1 Then Exit Sub
        Panel4.BringToFront()
        Me.Refresh()
        MenuItem1.Enabled = 0
        MenuItem4.Enabled = 0
        MenuItem8.Enabled = 0
        MenuItem10.Enabled = 0
        MenuItem19.Enabled = 0 '"ChainMode
        MenuItem20.Enabled = 0 '"ChainMode
    End Sub


    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If SKFLG = 1 Then Exit Sub
        Call fREAD()
        Exit Sub
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        If SKFLG = 1 Then Exit Sub
        Call fSAVE()
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' Also fires when the loader sets TextBox11.Text, so SKNAME stays matched either way.
        SKNAME = TextBox11.Text
    End Sub

    ''' <summary>
    ''' When SKDFLG is 1, asks before discarding the totals; RES = 2 cancels. The SKFLG check runs
    ''' only after that question, and DTINIT runs only when neither of them stops it.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim MESS As String
        If SKDFLG = 1 Then
            MESS = "集計値が変更されています。現在の集計値を破棄しますか？"
            Call MSGDSP2(MESS, "集計データ破棄確認")
            If RES = 2 Then Exit Sub
        End If
        If SKFLG = 1 Then Exit Sub
        Call DTINIT()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If SKFLG = 1 Then Exit Sub
    End Sub


    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim HELPS As String
        ' Expects the help file to sit next to the executable.
        HELPS = System.Windows.Forms.Application.StartupPath & "\DATAKINGHELP.chm"
        System.Windows.Forms.Help.ShowHelp(Me, HELPS, HelpNavigator.Topic)
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/")
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Dim MVER As Version
        Dim iMLEFT, iMTOP As Integer
        Dim FM3 As Form3

        ' Opens Form3 as a modal dialog, offset 150 right and 80 down from this form's top-left
        ' corner.
        MVER = New System.Version(System.Windows.Forms.Application.ProductVersion)
        iMLEFT = Me.Left + 150
        iMTOP = Me.Top + 80
        FM3 = New Form3(iMLEFT, iMTOP)
        FM3.ShowDialog()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each graph button follows the same pattern: if GRMODE is not yet its mode, it sets NGRMODE,
    ''' calls BTCHG, draws its graph and moves focus to PictureBox2. Clicking the button for the
    ''' current mode does nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If GRMODE <> 1 Then
            NGRMODE = 1
            Call BTCHG()
            Call DISPGALL()
            PictureBox2.Focus()
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If GRMODE <> 2 Then
            NGRMODE = 2
            Call BTCHG()
            Call DISPG2()
            PictureBox2.Focus()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If GRMODE <> 3 Then
            NGRMODE = 3
            Call BTCHG()
            Call DISPG3()
            PictureBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Mode 4 draws with DISPG6, mode 5 with DISPG4 and mode 6 with DISPG5, so the mode number and
    ''' the routine's digit differ here.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If GRMODE <> 4 Then
            NGRMODE = 4
            Call BTCHG()
            Call DISPG6()
            PictureBox2.Focus()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If GRMODE <> 5 Then
            NGRMODE = 5
            Call BTCHG()
            Call DISPG4()
            PictureBox2.Focus()
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If GRMODE <> 6 Then
            NGRMODE = 6
            Call BTCHG()
            Call DISPG5()
            PictureBox2.Focus()
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If GRMODE <> 7 Then
            NGRMODE = 7
            Call BTCHG()
            Call DISPG7()
            PictureBox2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Selecting RadioButton5 also clears CheckBox6, so CheckBox6's handler, if any, runs after it.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked Then
            CheckBox6.Checked = 0
        End If
        If RadioButton5.Checked Then CTSENSER = 4
    End Sub

    ''' <summary>
    ''' Loading a file can reach this handler, so it calls SETGAMEN again on top of the loader's
    ''' final call.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked Then
            CTENABLE = 1
        Else
            CTENABLE = 0
        End If
        Call SETGAMEN()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then CTSENSER = 1
    End Sub


    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then CTSENSER = 2
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked Then
            CTNAME = 1
        Else
            CTNAME = 0
        End If
        Call SETGAMEN()
    End Sub


    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked Then CTSENSER = 3
    End Sub


    ''' <summary>
    ''' Keeps SINDISABLE as 0 or 1 and lets NSFORMC act on the new value.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            SINDISABLE = 1
        Else
            SINDISABLE = 0
        End If
        Call NSFORMC()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked Then
            BNSTCFLG = 1
        Else
            BNSTCFLG = 0
        End If
    End Sub
    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked Then
            IN3MODE = 1
        Else
            IN3MODE = 0
        End If
    End Sub
    ''' <summary>
    ''' Unlike the loader, which only sets HOKUTO, this handler also calls SETHOKUTO. A file load
    ''' therefore reaches SETHOKUTO only when CheckBox3 actually changes.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            HOKUTO = 1
        Else
            HOKUTO = 0
        End If
        Call SETHOKUTO()
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Call COMB6SET()
    End Sub

    Private Sub ComboBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.LostFocus
        Call COMB6SET()
    End Sub

    ''' <summary>
    ''' Accepts any value from 5 to 8 inclusive, decimals included because KVAL is a Single.
    ''' Anything else, including text that Val turns into 0, resets KOKAN to 5, sets the text to "5"
    ''' and selects item 0. It runs on both a selection change and a focus loss.
    ''' </summary>
    Public Sub COMB6SET()
        Dim KVAL As Single
        KVAL = Val(ComboBox6.Text)
        If KVAL >= 5 And KVAL <= 8 Then
            KOKAN = KVAL
        Else
            KOKAN = 5
            ComboBox6.Text = "5"
            ComboBox6.SelectedIndex = 0
        End If
    End Sub

    Private Sub ComboBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.LostFocus
        ' No range check: text that does not parse gives 0.
        RENCHAN = Val(ComboBox7.Text)
    End Sub

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox

End Class
