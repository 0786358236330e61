' Loads and saves the session file (.DKD), exports the list view as CSV, and moves the white
' highlight among seven buttons in BTCHG. fSAVE writes settings as lines tagged "P" plus one
' character, then rows of YAKSET values, then one line per SKDATA entry. fREAD reads those lines
' back: it renames the "P" tag to "Q", pushes each setting into its control and variable, and
' replays each one-character line through DSHUKEI. The three file routines share RDFNAME and
' RDIRECTORY for the next dialog's default name and folder. Each closes file number 1 on both its
' success path and its L1 path. fREAD and fSAVE clear SKDFLG, which fREAD checks before it
' discards the current data.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "データ集計ボタン色変更"
    '********************************
    '   データ集計ボタン色変更
    '********************************
    Public Sub BTCHG()

        ' The old mode's button is greyed before the new one is whitened, so the previous
        ' highlight is removed first; a GRMODE outside 1 to 7 changes no colour.
        Select Case GRMODE
            Case 1
                Button1.BackColor = Color.Silver
            Case 2
                Button9.BackColor = Color.Silver
            Case 3
                Button2.BackColor = Color.Silver
            Case 4
                Button3.BackColor = Color.Silver
            Case 5
                Button4.BackColor = Color.Silver
            Case 6
                Button5.BackColor = Color.Silver
            Case 7
                Button10.BackColor = Color.Silver
        End Select
        ' Callers must set NGRMODE before calling. Both Select blocks use the same mapping: 1 is
        ' Button1, 2 is Button9, 3 is Button2 and so on up to 7, which is Button10.
        GRMODE = NGRMODE
        Select Case GRMODE
            Case 1
                Button1.BackColor = Color.White
            Case 2
                Button9.BackColor = Color.White
            Case 3
                Button2.BackColor = Color.White
            Case 4
                Button3.BackColor = Color.White
            Case 5
                Button4.BackColor = Color.White
            Case 6
                Button5.BackColor = Color.White
            Case 7
                Button10.BackColor = Color.White
        End Select
    End Sub
#End Region

#Region "集計データファイル読み込み"
    '*******************************
    '　集計データファイル読み込み処理
    '*******************************
    Public Sub fREAD()
        Dim msg As String
        Dim strx As String
        Dim OpenFileDialog1 = New OpenFileDialog()
        '------------------------
        '集計データを保存している
        '場合のみ警告を出す
        '----------------
        If SKDFLG = 1 Then
            ' The user is asked only when SKDFLG is 1; if RES is 2 after MSGDSP2, the routine
            ' returns before any dialog opens and the current data is untouched.
            msg = "集計値が変更されています。現在の集計値を破棄しますか？"
            MSGDSP2(msg, "集計データ破棄確認")
            If RES = 2 Then Exit Sub
        End If
        '-----------------------
        'ファイルＯＰＥＮコモンダイアログ
        '-----------------------
        OpenFileDialog1.FileName = "*.DKD"

        OpenFileDialog1.Title = "集計データを開く"
        ' RDIRECTORY holds the folder of the last file this form read or wrote. With
        ' RestoreDirectory False, the working directory stays at the folder chosen in the dialog.
        OpenFileDialog1.InitialDirectory = RDIRECTORY
        OpenFileDialog1.Filter = _
            "DATAKING-PC DATA files(*.DKD)|*.DKD"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = False

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            StatusBar1.Panels(1).Text = "集計ファイルを読み込み中････"
            Refresh()
            Dim KN1 As Integer
            FileOpen(1, OpenFileDialog1.FileName, OpenMode.Input)
            ' An empty file counts as invalid: L1 closes it, shows the error and calls DTINIT.
            If EOF(1) Then GoTo L1
            ' State is reset before the first line so replayed entries fill SKDATA from position
            ' 0. RDFNAME is taken now, so fSAVE and the CSV export later offer this name.
            Call DTINIT()
            DPOS = 0
            DSPON = 0
            RDFNAME = OpenFileDialog1.FileName
            Do Until EOF(1) = True
                Try
                    ' A read error aborts through L1, which calls DTINIT again after the message.
                    strx = LineInput(1)
                Catch
                    GoTo L1
                End Try
                ' fSAVE tags settings with "P", and they are renamed to "Q" here so both go
                ' through the same dispatch. The length test keeps a one-character line "P", which
                ' is a data entry, out of the settings branch.
                If Len(strx) <> 1 And Mid(strx, 1, 1) = "P" Then
                    Mid(strx, 1, 1) = "Q"
                End If
                Select Case Mid(strx, 1, 1)
                    Case "Q"
                        Select Case Mid(strx, 2, 1)
                            Case "1"
                                ' The name is everything after the two-character tag, so "Q1Game"
                                ' gives "Game".
                                SKNAME = Mid(strx, 3, Len(strx) - 2)
                                TextBox11.Text = SKNAME
                            Case "2"
                                strx = Mid(strx, 3, 1)
                                ' For the flag settings, "1" checks the control (its handler sets
                                ' the variable too) and any other value clears it.
                                If strx = "1" Then
                                    CheckBox4.Checked = True
                                    CTENABLE = 1
                                Else
                                    CheckBox4.Checked = False
                                End If
                            Case "3"
                                strx = Mid(strx, 3, 1)
                                ' Values other than 1 to 4 leave the radio buttons and CTSENSER as
                                ' they were.
                                Select Case Val(strx)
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
                                strx = Mid(strx, 3, Len(strx) - 2)
                                ' Val skips the leading space that Str wrote when saving, so "Q4
                                ' 300" shows 300; text that is not a number shows 0.
                                ComboBox3.Text = Val(strx)
                            Case "5"
                                strx = Mid(strx, 3, Len(strx) - 2)
                                ComboBox4.Text = Val(strx)
                            Case "6"
                                strx = Mid(strx, 3, Len(strx) - 2)
                                ComboBox1.Text = Val(strx)
                            Case "7"
                                strx = Mid(strx, 3, 1)
                                If strx = "1" Then
                                    CheckBox5.Checked = True
                                Else
                                    CheckBox5.Checked = False
                                End If
                            Case "8"
                                strx = Mid(strx, 3, 1)
                                If strx = "1" Then
                                    CheckBox6.Checked = True
                                Else
                                    CheckBox6.Checked = False
                                End If
                            Case "9"
                                strx = Mid(strx, 3, Len(strx) - 2)
                                ComboBox5.Text = Val(strx)
                            Case "A"
                                strx = Mid(strx, 3, 1)
                                If strx = "1" Then
                                    CheckBox1.Checked = True
                                    SINDISABLE = 1
                                Else
                                    CheckBox1.Checked = False
                                End If
                                ' NSFORMC runs after either branch, so it sees the CheckBox1 state
                                ' just set.
                                NSFORMC()
                            Case "B"
                                strx = Mid(strx, 3, 1)
                                If strx = "1" Then
                                    CheckBox2.Checked = True
                                    BNSTCFLG = 1
                                Else
                                    CheckBox2.Checked = False
                                End If
                            Case "C"
                                strx = Mid(strx, 3, Len(strx) - 2)
                                ComboBox6.Text = Val(strx)
                                ' The combo box keeps the raw value while KOKAN is forced into 5
                                ' to 8. A saved "PC 10" shows 10 but sets KOKAN to 5; "PC 6" gives
                                ' 6 in both.
                                KOKAN = Val(strx)
                                If KOKAN < 5 Or KOKAN > 8 Then
                                    KOKAN = 5
                                End If
                            Case "D"
                                strx = Mid(strx, 3, Len(strx) - 2)
                                ComboBox7.Text = Val(strx)
                                ' RENCHAN takes the value without a range check.
                                RENCHAN = Val(strx)
                            Case "E"
                                strx = Mid(strx, 3, 1)
                                If strx = "1" Then
                                    CheckBox3.Checked = True
                                    HOKUTO = 1
                                Else
                                    CheckBox3.Checked = False
                                End If
                            Case "F"
                                strx = Mid(strx, 3, 1)
                                If strx = "1" Then
                                    CheckBox7.Checked = True
                                    IN3MODE = 1
                                Else
                                    CheckBox7.Checked = False
                                End If
                            Case "G"
                                strx = Mid(strx, 3, Len(strx) - 2)
                                ' With the tag removed, the columns are fixed: 1–2 row, 3–4
                                ' YAKSET1, 5 YAKSET2, 6–8 YAKSET3, 9 YAKSET4 and 10 YAKSET5. For
                                ' example, "0312101500" gives row 3 the values 12, 1, 150, 0 and
                                ' 0.
                                KN1 = Val(Mid(strx, 1, 2))
                                ' A row outside the arrays is skipped.
                                If KN1 < 0 Or KN1 > UBound(YAKSET1) Then Exit Select
                                Dim KN2 As Integer = Val(Mid(strx, 3, 2))
                                ' Each field is checked on its own. A field out of range keeps the
                                ' value its array already had, while the row's other fields are
                                ' still taken.
                                If (KN2 >= 0) And (KN2 <= 18) Then
                                    YAKSET1(KN1) = KN2
                                End If
                                KN2 = Val(Mid(strx, 5, 1))
                                If (KN2 = 0) Or (KN2 = 1) Then
                                    YAKSET2(KN1) = KN2
                                End If
                                KN2 = Val(Mid(strx, 6, 3))
                                If (KN2 >= 0) And (KN2 <= 300) Then
                                    YAKSET3(KN1) = KN2
                                End If
                                KN2 = Val(Mid(strx, 9, 1))
                                If (KN2 = 0) Or (KN2 = 1) Then
                                    YAKSET4(KN1) = KN2
                                End If
                                KN2 = Val(Mid(strx, 10, 1))
                                If (KN2 = 0) Or (KN2 = 1) Then
                                    YAKSET5(KN1) = KN2
                                End If
                            Case "H"
                                '合成確率表示判定
                                strx = Mid(strx, 3, 1)
                                If strx = "1" Then
                                    CheckBox8.Checked = True
                                Else
                                    CheckBox8.Checked = False
                                End If
                        End Select
                    Case Else
                        ' Only non-empty one-character lines are data entries; longer lines not
                        ' tagged "Q" are skipped. Each entry is stored as its character code at
                        ' DPOS and handed to DSHUKEI through HTC, in file order.
                        If strx <> "" And Len(strx) = 1 Then
                            SKDATA(DPOS) = Asc(strx)
                            HTC = strx
                            Call DSHUKEI()
                            DPOS += 1
                        End If
                End Select
                ' Once LIMFLG is 1, the loop stops and the remaining lines are not read; the file
                ' is still closed and the screens are refreshed below.
                If LIMFLG = 1 Then Exit Do
            Loop
            FileClose(1)
            Dim STPOS1, STPOS2 As Integer
            STPOS1 = 1
            ' This finds the last backslash and keeps the path before it. For "C:\data\a.DKD", the
            ' backslashes are at 3 and 8, so STPOS2 ends at 9 and the result is Mid(…,1,7) =
            ' "C:\data". For "C:\a.DKD" the result is "C:".
            If InStr(OpenFileDialog1.FileName, "\") Then
                STPOS2 = InStr(OpenFileDialog1.FileName, "\") + 1
                Do While STPOS1 <> 0
                    STPOS1 = InStr(STPOS2, OpenFileDialog1.FileName, "\")
                    If STPOS1 = 0 Then
                        RDIRECTORY = Mid(OpenFileDialog1.FileName, 1, STPOS2 - 2)
                        Exit Do
                    End If
                    STPOS2 = STPOS1 + 1
                Loop
            Else
                RDIRECTORY = "C:\"
            End If
            ' These refreshes run only after every entry has been replayed. The view then switches
            ' to mode 1 by setting NGRMODE before BTCHG, as BTCHG requires.
            Call SETGAMEN()
            Call SUDISP()
            Call SCCALC()
            NGRMODE = 1
            Call BTCHG()
            '================================
            '  調整画面を表示している場合
            '  ボタンの値と収支金額の再計算
            '================================
            Call DISPGALL()

            ' FM2 is refreshed only while F2OPEN is 1.
            If F2OPEN = 1 Then
                Call FM2.F2PDISPALL()
                Call FM2.F2CDISPALL()
                Call FM2.YAKSWDISPALL()
            End If

            StatusBar1.Panels(1).Text = "集計ファイルを読み込みしました。"
            ' With SKDFLG cleared, the next fREAD will not ask before discarding this data.
            SKDFLG = 0
            Dim start As Single
            ' Microsoft.VisualBasic.Timer counts seconds since midnight; Abs ends the wait when it
            ' wraps at midnight. This loop holds the UI thread, asleep, for about one second after
            ' the status text is set.
            start = Microsoft.VisualBasic.Timer
            Do While Math.Abs(Microsoft.VisualBasic.Timer - start) <= 1
                System.Threading.Thread.Sleep(10)
            Loop
        End If
        Exit Sub
L1:
        ' Reached from the empty-file check and from a failed LineInput, both with file number 1
        ' open, so it must be closed here before the number can be reused.
        FileClose(1)
        MSGDSP1("　ファイルが正しくありません。中断しました。", "集計データを開く")
        DTINIT()
    End Sub
#End Region

#Region "集計データファイル保存"
    '*******************************
    '　集計データ保存処理
    '*******************************
    Public Sub fSAVE()
        Dim OUTSTR As String
        Dim LAV1 As String
        Dim strx As String
        '-----------------------
        'ファイル保存コモンダイアログ
        '-----------------------
        Dim SaveFileDialog1 = New SaveFileDialog()
        ' The last file read or saved is offered again; if there is none, the offer is SKNAME plus
        ' ".DKD".
        If RDFNAME <> "" Then
            SaveFileDialog1.FileName = RDFNAME
        Else
            SaveFileDialog1.FileName = SKNAME & ".DKD"
        End If

        SaveFileDialog1.Title = "集計データの保存"
        SaveFileDialog1.InitialDirectory = RDIRECTORY
        SaveFileDialog1.Filter = _
            "DATAKING-PC DATA files(*.DKD)|*.DKD"
        SaveFileDialog1.FilterIndex = 1
        ' Unlike fREAD, RestoreDirectory True puts the working directory back after the dialog
        ' closes.
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            StatusBar1.Panels(1).Text = "集計ファイルを保存中････"
            Refresh()
            FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
            ' Settings come first, each tagged "P" and one character that fREAD dispatches on.
            ' Because fREAD dispatches on that character and not on position, writing P9 before P7
            ' does not affect loading.
            PrintLine(1, "P1" & SKNAME)
            '調整画面別ウィンドウ表示 
            If CheckBox4.Checked = True Then
                strx = "1"
            Else
                strx = "0"
            End If
            PrintLine(1, "P2" & strx)
            'シリアルポート
            strx = "1"
            If RadioButton1.Checked = True Then
                strx = "1"
            End If
            If RadioButton3.Checked = True Then
                strx = "2"
            End If
            If RadioButton4.Checked = True Then
                strx = "3"
            End If
            If RadioButton5.Checked = True Then
                strx = "4"
            End If
            PrintLine(1, "P3" & strx)
            'BB確率分母
            strx = Str(Val(ComboBox3.Text))
            PrintLine(1, "P4" & strx)
            'RB確率分母
            strx = Str(Val(ComboBox4.Text))
            PrintLine(1, "P5" & strx)
            'CT・AT・MD確率分母
            strx = Str(Val(ComboBox1.Text))
            PrintLine(1, "P6" & strx)
            '連チャン回数上限値
            strx = Str(Val(ComboBox5.Text))
            PrintLine(1, "P9" & strx)

            If CheckBox5.Checked = True Then
                strx = "1"
            Else
                strx = "0"
            End If
            PrintLine(1, "P7" & strx)

            If CheckBox6.Checked = True Then
                strx = "1"
            Else
                strx = "0"
            End If
            PrintLine(1, "P8" & strx)

            If CheckBox1.Checked = True Then
                strx = "1"
            Else
                strx = "0"
            End If
            PrintLine(1, "PA" & strx)

            If CheckBox2.Checked = True Then
                strx = "1"
            Else
                strx = "0"
            End If
            PrintLine(1, "PB" & strx)

            '個数交換レート
            strx = Str(Val(ComboBox6.Text))
            PrintLine(1, "PC" & strx)
            '玉レート
            strx = Str(Val(ComboBox7.Text))
            PrintLine(1, "PD" & strx)
            If CheckBox3.Checked = True Then
                strx = "1"
            Else
                strx = "0"
            End If
            PrintLine(1, "PE" & strx)
            If CheckBox7.Checked = True Then
                strx = "1"
            Else
                strx = "0"
            End If
            PrintLine(1, "PF" & strx)
            If CheckBox8.Checked = True Then
                strx = "1"
            Else
                strx = "0"
            End If
            PrintLine(1, "PH" & strx)

            Dim II As Integer
            ' Rows 1 to 17 are written, each starting with its row number, and row 0 is not
            ' written. The second arguments to STR3 (2, 2, 1, 3, 1, 1) match the column widths
            ' fREAD slices from a "G" line.
            For II = 1 To 17
                LAV1 = STR3(II, 2) & STR3(YAKSET1(II), 2) & STR3(YAKSET2(II), 1) & _
                 STR3(YAKSET3(II), 3) & STR3(YAKSET4(II), 1) & STR3(YAKSET5(II), 1)
                PrintLine(1, "PG" & LAV1)
            Next
            ' Each entry goes out as one character on its own line, in SKDATA order, which is the
            ' order fREAD replays; a write failure jumps to L1.
            For II = 0 To DPOS - 1
                OUTSTR = Chr(SKDATA(II))
                Try
                    PrintLine(1, OUTSTR)
                Catch
                    GoTo L1
                End Try
            Next
            FileClose(1)
            'save filename
            RDFNAME = SaveFileDialog1.FileName
            Dim STPOS1, STPOS2 As Integer
            STPOS1 = 1
            ' Same last-backslash scan as in fREAD.
            If InStr(SaveFileDialog1.FileName, "\") Then
                STPOS2 = InStr(SaveFileDialog1.FileName, "\") + 1
                Do While STPOS1 <> 0
                    STPOS1 = InStr(STPOS2, SaveFileDialog1.FileName, "\")
                    If STPOS1 = 0 Then
                        RDIRECTORY = Mid(SaveFileDialog1.FileName, 1, STPOS2 - 2)
                        Exit Do
                    End If
                    STPOS2 = STPOS1 + 1
                Loop
            Else
                RDIRECTORY = "C:\"
            End If
            ' Clearing SKDFLG marks the data as saved for fREAD's discard prompt.
            SKDFLG = 0
            StatusBar1.Panels(1).Text = "集計ファイルを保存しました。"
            Dim start As Single
            ' Same one-second pause as in fREAD.
            start = Microsoft.VisualBasic.Timer
            Do While Math.Abs(Microsoft.VisualBasic.Timer - start) <= 1
                System.Threading.Thread.Sleep(10)
            Loop
        End If
        Exit Sub
L1:
        ' Reached from a failed entry write; RDFNAME, RDIRECTORY and SKDFLG are left unchanged.
        FileClose(1)
        MSGDSP1("　ファイルが正しく書き込めません。中断しました。", "集計データを保存")
    End Sub
#End Region

#Region "データ一覧を保存"
    '************************************
    '　データ一覧を保存（メニュー選択）　
    '************************************
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Dim DANNO As String
        Dim GAM As String
        Dim STAT As String
        Dim SYUR As String
        Dim REN As String
        Dim GTot As String
        Dim COUNT As String
        Dim FAK As String
        Dim EIGYO As String
        Dim SHUBO As String
        Dim BBV As String
        Dim RBV As String
        Dim CTV As String
        Dim ALLV As String
        '------------------------------
        'ファイル保存コモンダイアログ
        '------------------------------
        Dim SaveFileDialog1 = New SaveFileDialog()
        ' Starts from the same name the .DKD dialogs use, and the extension is swapped below.
        If RDFNAME <> "" Then
            SaveFileDialog1.FileName = RDFNAME
        Else
            SaveFileDialog1.FileName = SKNAME & ".CSV"
        End If
        Dim STPOS2 As Integer
        ' Scans back from the end for the last "." and replaces everything from it with ".CSV", so
        ' "C:\data\a.DKD" becomes "C:\data\a.CSV". A name with no dot is left as it is.
        STPOS2 = Len(SaveFileDialog1.FileName)
        Do While STPOS2 >= 1
            If Mid(SaveFileDialog1.FileName, STPOS2, 1) = "." Then
                SaveFileDialog1.FileName = Strings.Left(SaveFileDialog1.FileName, STPOS2 - 1)
                SaveFileDialog1.FileName = SaveFileDialog1.FileName & ".CSV"
                Exit Do
            End If
            STPOS2 = STPOS2 - 1
        Loop

        SaveFileDialog1.Title = "BONUS履歴データの保存"
        SaveFileDialog1.InitialDirectory = RDIRECTORY
        SaveFileDialog1.Filter = _
            "CSV files(*.CSV)|*.CSV"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            StatusBar1.Panels(1).Text = "BONUS履歴データの保存中････"
            Refresh()
            FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
            Try
                ' Fourteen headings, matching the fourteen sub-items read for each row below.
                PrintLine(1, "NO.,G,種別,獲得数,連,累計G数,COUNTER,出玉率,営業率,収支金額,BB確率,RB確率,CT･AT･MD確率,合成確率")
            Catch
                GoTo L1
            End Try
            Dim cnt As Integer
            ' Rows run from index BPOS - 1 down to 0, so the file lists the list view in reverse
            ' index order. BPOS must not exceed the item count, and each item needs sub-items 0 to
            ' 13.
            For cnt = BPOS - 1 To 0 Step -1
                DANNO = ListView1.Items(cnt).SubItems(0).Text
                GAM = ListView1.Items(cnt).SubItems(1).Text
                STAT = ListView1.Items(cnt).SubItems(2).Text
                SYUR = ListView1.Items(cnt).SubItems(3).Text
                REN = ListView1.Items(cnt).SubItems(4).Text
                GTot = ListView1.Items(cnt).SubItems(5).Text
                COUNT = ListView1.Items(cnt).SubItems(6).Text
                FAK = ListView1.Items(cnt).SubItems(7).Text
                EIGYO = ListView1.Items(cnt).SubItems(8).Text
                SHUBO = ListView1.Items(cnt).SubItems(9).Text
                BBV = ListView1.Items(cnt).SubItems(10).Text
                RBV = ListView1.Items(cnt).SubItems(11).Text
                CTV = ListView1.Items(cnt).SubItems(12).Text
                ALLV = ListView1.Items(cnt).SubItems(13).Text
                Try
                    ' Fields are joined with commas exactly as the list view shows them.
                    PrintLine(1, _
            DANNO & "," & GAM & "," & STAT & "," & SYUR & "," & REN & "," & GTot & "," & COUNT & "," & FAK & "," & EIGYO & "," & SHUBO & "," & BBV & "," & RBV & "," & CTV & "," & ALLV)
                Catch
                    GoTo L1
                End Try
            Next
            FileClose(1)
            Dim STPOS1 As Integer
            STPOS1 = 1
            ' Same last-backslash scan as in fREAD, so the next dialog opens in this folder. This
            ' routine never changes RDFNAME, so the next .DKD save still offers the session file's
            ' name.
            If InStr(SaveFileDialog1.FileName, "\") Then
                STPOS2 = InStr(SaveFileDialog1.FileName, "\") + 1
                Do While STPOS1 <> 0
                    STPOS1 = InStr(STPOS2, SaveFileDialog1.FileName, "\")
                    If STPOS1 = 0 Then
                        RDIRECTORY = Mid(SaveFileDialog1.FileName, 1, STPOS2 - 2)
                        Exit Do
                    End If
                    STPOS2 = STPOS1 + 1
                Loop
            Else
                RDIRECTORY = "C:\"
            End If
            StatusBar1.Panels(1).Text = "BONUS履歴データをファイルに保存しました。"
            Dim start As Single
            ' Same one-second pause as in fREAD.
            start = Microsoft.VisualBasic.Timer
            Do While Math.Abs(Microsoft.VisualBasic.Timer - start) <= 1
                System.Threading.Thread.Sleep(10)
            Loop
        End If
        Exit Sub
L1:
        ' Reached on a failed header or row write; RDIRECTORY keeps its previous value.
        FileClose(1)
        MSGDSP1("　ファイルが正しく書き込めません。中断しました。", "BOUNS履歴データを保存")
    End Sub
#End Region


End Class
