' Handles the serial link to an external unit on a COM port, along with a fixed machine preset,
' printing a results summary and choosing display scales from the window size. Every send and read
' goes through SENDDATA or GETDT. Each of these first calls COMCHK, which opens the port through
' RS_OPEN when mblnPortOpen is False and reports failure through RSER. Reads pass through RS_READ,
' which runs RS_READ2 on a worker thread that fills the shared GDTH buffer. The recognition and
' monitor handlers all run the same handshake: drain input, send "V", poll for a reply starting
' with "RE", then send "R" and start a 500 ms timer that decodes one-character signals.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub SETHOKUTO()


        ' The preset only runs when HOKUTO is 1. Each checkbox and the form-level flag it mirrors
        ' are set together, so the screen and the logic stay in step.
        If HOKUTO = 1 Then   'ＭＡＸＩＭＵＭの設定（ＣＴ間のホクトと起動時は他の機種利用）

            CheckBox7.Checked = False   'ＤＯ−ＢＯ（Ⅲすべて）なし
            IN3MODE = 0

            CheckBox1.Checked = False     'ＣＴ分離なし
            SINDISABLE = 0

            CheckBox2.Checked = False   'タイトル別ボーナス比較なし
            BNSTCFLG = 0

            ' The Integer 20 is converted implicitly to the text "20"; RENCHAN is set separately,
            ' so it does not depend on the combo box parsing its text back.
            ComboBox7.Text = 20    'ＣＴの回数２０
            RENCHAN = 20

            'ヤメ時サイン【表(赤)】
            YAKSET1(1) = 18
            YAKSET1(2) = 1
            YAKSET1(3) = 18
            YAKSET1(4) = 1
            YAKSET1(5) = 18
            YAKSET1(6) = 2
            YAKSET1(7) = 18
            YAKSET1(8) = 18
            YAKSET1(9) = 18
            YAKSET1(10) = 3
            YAKSET1(11) = 18
            YAKSET1(12) = 18
            YAKSET1(13) = 18
            YAKSET1(14) = 18
            YAKSET1(15) = 18
            YAKSET1(16) = 10
            YAKSET1(17) = 18

            'ヤメ時サイン【グラフ】
            YAKSET2(1) = 0
            YAKSET2(2) = 1
            YAKSET2(3) = 0
            YAKSET2(4) = 1
            YAKSET2(5) = 0
            YAKSET2(6) = 1
            YAKSET2(7) = 0
            YAKSET2(8) = 0
            YAKSET2(9) = 0
            YAKSET2(10) = 0
            YAKSET2(11) = 0
            YAKSET2(12) = 0
            YAKSET2(13) = 0
            YAKSET2(14) = 0
            YAKSET2(15) = 0
            YAKSET2(16) = 0
            YAKSET2(17) = 0

            'ヤメ時サイン【裏(青)】
            YAKSET3(1) = 0
            YAKSET3(2) = 32
            YAKSET3(3) = 0
            YAKSET3(4) = 32
            YAKSET3(5) = 0
            YAKSET3(6) = 32
            YAKSET3(7) = 0
            YAKSET3(8) = 0
            YAKSET3(9) = 0
            YAKSET3(10) = 0
            YAKSET3(11) = 0
            YAKSET3(12) = 0
            YAKSET3(13) = 0
            YAKSET3(14) = 0
            YAKSET3(15) = 0
            YAKSET3(16) = 0
            YAKSET3(17) = 0

            'ヤメ時サイン【共通】
            YAKSET4(1) = 0
            YAKSET4(2) = 1
            YAKSET4(3) = 0
            YAKSET4(4) = 1
            YAKSET4(5) = 0
            YAKSET4(6) = 1
            YAKSET4(7) = 0
            YAKSET4(8) = 0
            YAKSET4(9) = 0
            YAKSET4(10) = 0
            YAKSET4(11) = 0
            YAKSET4(12) = 0
            YAKSET4(13) = 0
            YAKSET4(14) = 0
            YAKSET4(15) = 0
            YAKSET4(16) = 0
            YAKSET4(17) = 0

        End If


        ' This redraw runs whether or not the preset was applied, so calling SETHOKUTO with HOKUTO
        ' other than 1 still refreshes the game-count colours and all graphs.
        SETGAMEN()   'ゲーム数色の設定
        ' The FM2 refresh calls are made only while F2OPEN is 1.
        If F2OPEN = 1 Then   'ゲームデータ分離
            FM2.F2DISP()
            FM2.F2PDISPALL()
            FM2.F2CDISPALL()

        End If

        DISPGALL()

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click

        'PRINT以外でのnoteサイズコピーの場合は一時的にスケーリングを１にする。
        Dim res As DialogResult
        ' The current scale mode is saved so that it can be restored after printing. Forcing
        ' SLSCALEQ to 1 and calling SLSET makes the page use scale 1 while the dialog and print
        ' run.
        Dim OLDSLSCALEQ As Integer
        OLDSLSCALEQ = SLSCALEQ
        If SLSCALEX <> 1 Or SLSCALEY <> 1 Then
            SLSCALEQ = 1
            SLSET()
        End If

        res = PrintDialog1.ShowDialog   '印刷するプリンターの選択
        If res = DialogResult.OK Then

            'プリント実行
            PrintDocument1.Print()
        End If

        ' The previous mode is restored and SLSET runs again only when the mode was actually
        ' changed above. If SLSCALEQ was already 1, neither restore step happens.
        If OLDSLSCALEQ <> SLSCALEQ Then
            SLSCALEQ = OLDSLSCALEQ
            SLSET()
        End If

    End Sub

    ''' <summary>
    ''' Builds one printed page. The text lines are stepped 15 units apart down the page, with extra
    ''' gaps between groups. Below them comes a caption chosen by GRMODE, then the bitmap currently
    ''' held by PictureBox1 is drawn at (10, 200).
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        'プリントデータを準備
        Dim MFont As New Font("ＭＳ ゴシック", 11, FontStyle.Regular)


        e.Graphics.DrawString("【 " & TextBox11.Text & " 】", MFont, Brushes.Black, 10, 10)    '機種名
        e.Graphics.DrawString("BIG COUNT:" & STR2(Val(TextBox1.Text), 3) & " 確率:" & TextBox8.Text, MFont, Brushes.Black, 25, 30)
        e.Graphics.DrawString("REG COUNT:" & STR2(Val(TextBox2.Text), 3) & " 確率:" & TextBox9.Text, MFont, Brushes.Black, 25, 45)
        ' The third count line is printed only when CTENABLE is 1, and CTNAME picks the "CT" or
        ' "AT" label for it.
        If CTENABLE = 1 Then
            If CTNAME = 0 Then
                e.Graphics.DrawString("CT  COUNT:" & STR2(Val(TextBox3.Text), 3) & " 確率:" & TextBox10.Text, MFont, Brushes.Black, 25, 60)
            Else
                e.Graphics.DrawString("AT  COUNT:" & STR2(Val(TextBox3.Text), 3) & " 確率:" & TextBox10.Text, MFont, Brushes.Black, 25, 60)
            End If
        End If
        e.Graphics.DrawString("GAME  COUNT:" & TextBox7.Text, MFont, Brushes.Black, 25, 80)
        e.Graphics.DrawString("TOTAL COUNT:" & TextBox12.Text, MFont, Brushes.Black, 25, 95)
        e.Graphics.DrawString("IN    :" & TextBox4.Text, MFont, Brushes.Black, 25, 115)
        e.Graphics.DrawString("OUT   :" & TextBox5.Text, MFont, Brushes.Black, 25, 130)
        e.Graphics.DrawString("差玉　:" & TextBox6.Text, MFont, Brushes.Black, 25, 145)
        e.Graphics.DrawString("出玉率:" & TextBox14.Text, MFont, Brushes.Black, 25, 160)

        Dim bm As Bitmap
        Dim ST1 As String
        ' GRMODE values 1 to 8 each get a caption; case 8 follows CTNAME the same way as the count
        ' line above. Any other value leaves ST1 unassigned.
        Select Case GRMODE
            Case 1
                ST1 = "＜スランプグラフ＞"
            Case 2
                ST1 = "＜ボーナス間グラフ＞"
            Case 3
                ST1 = "＜ＢＩＧ間グラフ＞"
            Case 4
                ST1 = "＜ＲＥＧ間グラフ＞"
            Case 5
                ST1 = "＜ボーナス分布グラフ＞"
            Case 6
                ST1 = "＜ＢＩＧ分布グラフ＞"
            Case 7
                ST1 = "＜ＲＥＧ分布グラフ＞"
            Case 8
                If CTNAME = 0 Then
                    ST1 = "＜ＣＴ分布グラフ＞"
                Else
                    ST1 = "＜ＡＴ分布グラフ＞"

                End If


        End Select
        e.Graphics.DrawString(ST1, MFont, Brushes.Black, 20, 180)
        With PictureBox1
            bm = .Image
        End With
        e.Graphics.DrawImage(bm, 10, 200)

    End Sub

    ''' <summary>
    ''' Runs the one-time hardware recognition. Any open port is closed and reopened, then the unit
    ''' must answer "V" with a reply starting "RE". On success, DTKEY is set and stored in the BODER
    ''' setting, and the editing menus are unlocked.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click

        '初回シリアル認識
        RSER = 0
        COMCHG()       '通信ポート変更チェック
        COMCHK()       '通信ポートチェック

        ' The handshake runs only if COMCHK opened the port; COMCHK has already reported a failure
        ' itself.
        If RSER = 0 Then

            Dim RES As String
            Dim CHKX As Integer
            RES = ""
            ' This first read discards anything already waiting in the input, so a stale reply
            ' cannot pass the "RE" check below.
            GETDT(RES)

            'キャンセルボタン消去
            Button11.Hide()


            SENDDATA("V")       'データリクエスト
            ' Up to 50 reads are tried, stopping at the first non-empty one. The label update and
            ' Refresh keep the form painted during the blocking loop.
            For CHKX = 1 To 50
                GETDT(RES)
                If RES <> "" Then Exit For
                Label19.Text = "データキング-PCの接続チェック中････"
                Refresh()
            Next

            ' Mid works on the 1-based first two characters. An empty reply, or one such as "XRE",
            ' fails the check.
            If Mid(RES, 1, 2) <> "RE" Then
                Label19.Text = "データキング-PCの接続が確認できません。"
                Beep()
                ' After a failed check the input is drained again and the port is closed, so the
                ' next try starts from a closed port.
                GETDT(RES)

                'キャンセルボタン表示
                Button11.Show()
                If mblnPortOpen = True Then
                    RS_CLOSE()
                    mblnPortOpen = False
                End If

                Exit Sub

            End If

            DTKEY = "1122"
            ' SaveSetting stores the value in the per-user VB application settings under
            ' DTKING/WINDOWPOSITION, where later runs can read it back.
            SaveSetting("DTKING", "WINDOWPOSITION", "BODER", "1122")

            'ソフトウエアーキーコードボタン表示
            Button7.Show()

            'キャンセルボタン消去
            Button11.Hide()

            'メッセージ消去
            Label16.Text = ""
            Label17.Text = ""
            Label18.Text = ""
            Label19.Text = ""

            '編集可
            MenuItem1.Enabled = True
            MenuItem4.Enabled = True
            MenuItem8.Enabled = True
            MenuItem10.Enabled = True


            'メインタイトル表示
            Panel1.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Checks the code typed into TextBox15 against a fixed value after passing it through SPCUTB.
    ''' On a match, the code is saved, the stored BODER value is cleared, and the recognition panel
    ''' is shown with the menus locked until Button11 succeeds.
    ''' </summary>
    Private Sub Button12_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        DTKEYCODE = TextBox15.Text   'ソフトウエアーキーコードの確認
        Label23.Text = ""
        SPCUTB(DTKEYCODE)
        If DTKEYCODE = "58923611" Then
            SaveSetting("DTKING", "WINDOWPOSITION", "CODE", "58923611")    'ソフトウエアーキーコード
            SaveSetting("DTKING", "WINDOWPOSITION", "BODER", "")
            DTKEY = ""

            ' DTKEY has just been cleared, so this branch is taken after every correct code.
            If DTKEY <> "1122" Then

                'パネ番号４を表示する(ソフトキーコード入力)
                Panel4.BringToFront()

                'ソフトウエアーキーコードボタン消去
                Button7.Hide()

                'キャンセルボタン表示
                Button11.Show()

                'メッセージセット
                Label16.Text = "インストール直後はデータキング-ＰＣのハードウエアーの認識が"
                Label17.Text = "１回だけ必要となります。ハードウェアーを接続し電源をＯＮにして"
                Label18.Text = "接続しているポートを設定し［認識チェック］のボタンを押してください。"

                'ポップアップメニューを使用不可にする
                MenuItem1.Enabled = False
                MenuItem4.Enabled = False
                MenuItem8.Enabled = False
                MenuItem10.Enabled = False
                ' MenuItem12 is the only menu item this handler leaves enabled.
                MenuItem12.Enabled = True

                Refresh()


            End If
            'ソフトウエアーキー番号が違う
        Else
            Label23.Text = "ソフトウエアーキーコードが違います。"
            Refresh()

        End If

    End Sub

    Private Sub Button13_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        '終了
        Close()
    End Sub

    ''' <summary>
    ''' Opens the light-sensor monitor on Panel6. The "V"/"RE" handshake is checked first; if it
    ''' fails, the port is closed and the menus and main panel are restored. Otherwise "R" is sent
    ''' and Timer5 starts polling.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        'モニター
        Dim WW As Integer

        MenuItem1.Enabled = False
        MenuItem4.Enabled = False
        MenuItem8.Enabled = False
        MenuItem10.Enabled = False
        MenuItem19.Enabled = False
        MenuItem20.Enabled = False
        Panel6.BringToFront()

        StatusBar1.Panels(1).Text = ""    'メッセージ初期化
        StatusBar1.Panels(3).Text = ""
        Refresh()
        ' Refresh and Show make the new panel visible before the blocking polling loop below.
        Show()

        Label33.Text = "OFF"   'ＯＦＦセット

        'データが来ているのか確認
        Dim RECDT As String
        RECDT = ""
        GETDT(RECDT)


        SENDDATA("V")       'データリクエスト
        ' This loop polls up to 100 times, twice the limit used during recognition. There is no
        ' Refresh inside it, so the status text may not repaint until the loop ends.
        For WW = 1 To 100
            GETDT(RECDT)
            If RECDT <> "" Then Exit For
            StatusBar1.Panels(1).Text = "データキング-PCの接続チェック中････"

        Next WW

        If Mid(RECDT, 1, 2) <> "RE" Then
            StatusBar1.Panels(1).Text = "データキング-PC本体の接続が確認できません。"
            Beep()
            GETDT(RECDT)
            'モニタ中止で戻る
            If mblnPortOpen = True Then
                RS_CLOSE()
                mblnPortOpen = False
            End If

            Panel1.BringToFront()
            MenuItem1.Enabled = True
            MenuItem4.Enabled = True
            MenuItem8.Enabled = True
            MenuItem10.Enabled = True
            MenuItem19.Enabled = True
            MenuItem20.Enabled = True
            Refresh()

            Exit Sub
        End If

        'モニターリクエスト送信
        SENDDATA("R")


        ' Timer5 ticks every 500 ms and reads whatever has arrived since the last tick. Button14
        ' is what stops it.
        Timer5.Interval = 500
        Timer5.Enabled = True


    End Sub

    ''' <summary>
    ''' Stops the light-sensor monitor and brings back the main panel and the six menu items
    ''' disabled by MenuItem16. The port is left as it is.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click


        '接続タイマー停止
        Timer5.Enabled = False

        'メッセージ初期化
        StatusBar1.Panels(3).Text = ""
        StatusBar1.Panels(1).Text = ""
        Panel1.BringToFront()
        MenuItem1.Enabled = True
        MenuItem4.Enabled = True
        MenuItem8.Enabled = True
        MenuItem10.Enabled = True
        MenuItem19.Enabled = True
        MenuItem20.Enabled = True
        Refresh()

    End Sub

    ''' <summary>
    ''' Each tick reads all pending characters and looks only at "P" and "p". The last one in the
    ''' batch decides the label, so "PpP" ends as ON, and a batch with neither leaves it unchanged.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer5.Tick
        'タイマー間隔０．５秒

        'データの読み込み
        Dim RECDT, WK As String
        Dim CHKX As Integer
        RECDT = ""
        GETDT(RECDT)

        RDBYTESU = Len(RECDT)
        If RDBYTESU <> 0 Then
            StatusBar1.Panels(3).Text = "データ受信"

            'データ内容をチェック
            DSPM = ""
            For CHKX = 1 To Len(RECDT)
                WK = Mid(RECDT, CHKX, 1)
                If WK = "P" Then Label33.Text = "ON"   '光センサーON状態
                If WK = "p" Then Label33.Text = "OFF"  '光センサーOFF状態
            Next

        End If


    End Sub

    ''' <summary>
    ''' Closes the port if it is open, so the next COMCHK reopens it with the port currently
    ''' selected in SYSCOM.
    ''' </summary>
    Public Sub COMCHG()
        'ポートチェック

        If mblnPortOpen = True Then
            RS_CLOSE()
            mblnPortOpen = False    '通信ポートクローズのタイミングをとる
        End If


    End Sub

    ''' <summary>
    ''' Opens the port only when mblnPortOpen is False, and treats any nonzero RSER as failure. RSER
    ''' is reset only inside RS_OPEN, so when the port is already open, an earlier RS_SEND failure
    ''' still counts here as an open failure.
    ''' </summary>
    Public Sub COMCHK()


        'ポートが使用可能かをチェック
        Dim WSTR As String

        StatusBar1.Panels(4).Text = ComboBox2.Text
        WSTR = ComboBox2.Text

        If mblnPortOpen = False Then
            ' SYSCOM is passed on to RS_OPEN, which adds 1 before opening, so a SYSCOM of 0 opens
            ' port 1.
            RS_OPEN(SYSCOM)
        End If   'ポートオープンできるか！
        If RSER <> 0 Then

            'ソフトウエアーキーコード入力パネル表示
            Panel4.BringToFront()
            Refresh()


            ' MSGDSP2 shows the error. A RES value of 2 afterwards closes the whole form; any
            ' other value leaves the form open with editing menus locked.
            MSGDSP2(WSTR & "を開けませんでした。(キャンセルで中断終了)　　", "通信エラー")

            Beep()
            MenuItem1.Enabled = False
            MenuItem4.Enabled = False
            MenuItem8.Enabled = False
            MenuItem10.Enabled = False

            mblnPortOpen = False
            If RES = 2 Then
                Close()
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The check after the write is what turns an exception caught in RS_SEND (RSER = 1) into the
    ''' user-visible error and menu lockout from COMCHK.
    ''' </summary>
    Public Sub SENDDATA(ByVal TG As String)

        '通信データの書き込み

        COMCHK()       '通信ポートチェック
        RS_SEND(TG)


        COMCHK()       '通信ポートチェック


    End Sub

    ''' <summary>
    ''' TG is emptied before the read, so the caller gets "" when nothing arrived. RDBYTESU is left
    ''' holding the length of this read.
    ''' </summary>
    Public Sub GETDT(ByRef TG As String)

        '通信データの読み込み

        COMCHK()       '通信ポートチェック

        TG = ""
        RS_READ(TG)

        RDBYTESU = Len(TG)



    End Sub

    ''' <summary>
    ''' The string is sent as ASCII bytes, so any character outside ASCII is replaced during
    ''' encoding. A failed write only sets RSER; reporting it is left to the caller's next COMCHK.
    ''' </summary>
    Public Sub RS_SEND(ByVal SD As String)



        'データの送信

        Try

            m_CommPort.Write(System.Text.Encoding.ASCII.GetBytes(SD))

        Catch ex As Exception

            RSER = 1

        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Reads into the form-level GDTH buffer, which RS_READ copies out after this thread finishes.
    ''' The loop keeps reading single bytes until Read returns -1 or throws; either way ends the
    ''' read without an error.
    ''' </summary>
    Public Sub RS_READ2()


        'データの受信

        '通信データの初期化
        Dim cRcvData As String ' データ格納用変数
        GDTH = ""        '通信受信データ初期化
        ' データを無くなるまで格納
        Try
            While m_CommPort.Read(1) <> -1     ' データがある場合実行するループ
                ' Each pass appends one character made with Chr from the first byte of the port's
                ' input buffer, so multi-byte data arrives as separate characters.
                cRcvData = Chr(m_CommPort.InputStream(0)) '最初の１文字を取り出す。
                GDTH += cRcvData      'データをＧＤＴＨに格納

            End While
        Catch

            '何もしない

        End Try

        cRcvData = ""


    End Sub

    ''' <summary>
    ''' The thread is joined right after it starts, so this call blocks like a direct call to
    ''' RS_READ2. GDTH is copied only after the join, when the worker has finished writing it.
    ''' </summary>
    Public Sub RS_READ(ByRef GD As String)
        'データの読み込み

        DATAREAD = New System.Threading.Thread(AddressOf RS_READ2)
        'もし、スレッドの優先度指定をする場合、Startメソッドを呼ぶ前に行ってください。
        DATAREAD.Priority = Threading.ThreadPriority.Lowest
        'スレッド処理開始
        DATAREAD.Start()
        'スレッド処理が終わる(もしくは時間が経過する)まで待機
        DATAREAD.Join() ' <== 処理待ちの記述
        GD = GDTH


    End Sub

    ''' <summary>
    ''' Opens the port numbered CP + 1 at 9600 baud, 8 data bits, no parity, 1 stop bit, with a 4096
    ''' buffer. On any exception, RSER becomes 1 and mblnPortOpen stays False, which COMCHK reports.
    ''' </summary>
    Public Sub RS_OPEN(ByVal CP As Integer)

        RSER = 0

        m_ModemPort = CP + 1

        RSER = 0

        Try


            m_CommPort.Open(m_ModemPort, 9600, 8, _
                Rs232.DataParity.Parity_None, _
                Rs232.DataStopBit.StopBit_1, _
               4096)
            mblnPortOpen = True

        Catch ex As Exception

            RSER = 1
            mblnPortOpen = False

        End Try

    End Sub

    ''' <summary>
    ''' Writes SD, waits 50 ms for the reply to arrive, collects bytes the same way RS_READ2 does,
    ''' and then closes the port. Errors from the write or the close are swallowed, leaving GD with
    ''' whatever was read.
    ''' </summary>
    Public Sub RS_SENDREAD(ByRef SD As String, ByRef GD As String)

        'データの送信

        Try


            m_CommPort.Write(System.Text.Encoding.ASCII.GetBytes(SD))


            'データの受信

            '通信データの初期化

            System.Threading.Thread.Sleep(50)

            GD = ""        '通信受信データ初期化
            ' データを無くなるまで格納
            Try
                While m_CommPort.Read(1) <> -1     ' データがある場合実行するループ
                    Dim sTempStr As String '一時的な文字列を格納用
                    sTempStr = Chr(m_CommPort.InputStream(0)) '最初の１文字を取り出す。
                    GD = GD & sTempStr      'データをＧＤに格納

                End While
            Catch ex As Exception

                '何もしない

            End Try

            m_CommPort.Close()

        Catch ex As Exception

        Finally


        End Try

    End Sub

    ''' <summary>
    ''' The flag is cleared before Close, so even if Close throws, COMCHK will still try to reopen
    ''' the port next time.
    ''' </summary>
    Public Sub RS_CLOSE()
        mblnPortOpen = False
        m_CommPort.Close()
    End Sub

    ''' <summary>
    ''' Probes a port by opening, clearing and closing it. Unlike RS_OPEN, the number is used
    ''' without adding 1. It returns False on any exception, and also if a port already opened
    ''' through m_CommPort makes this Open throw.
    ''' </summary>
    Private Function COMPORTCHK(ByVal ComPort As Integer) As Boolean
        Try

            m_CommPort.Open(ComPort, 9600, 8, _
                Rs232.DataParity.Parity_None, _
                Rs232.DataStopBit.StopBit_1, _
               4096)
            m_CommPort.ClearInputBuffer()
            m_CommPort.Close()
            Return True

        Catch ex As Exception

            Return False

        End Try


    End Function


    ''' <summary>
    ''' Opens the full signal monitor on Panel7. It does nothing while SKFLG is 1; otherwise it runs
    ''' the same handshake as MenuItem16 and starts Timer6 instead of Timer5.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        'モニター
        Dim WW As Integer
        If SKFLG = 1 Then Exit Sub   '初期化不可

        Panel7.BringToFront()

        MenuItem1.Enabled = False
        MenuItem4.Enabled = False
        MenuItem8.Enabled = False
        MenuItem10.Enabled = False
        MenuItem19.Enabled = False
        MenuItem20.Enabled = False

        Refresh()
        Show()

        'データが来ているのか確認
        Dim RECDT As String
        RECDT = ""
        GETDT(RECDT)


        SENDDATA("V")       'データリクエスト
        For WW = 1 To 100
            GETDT(RECDT)
            If RECDT <> "" Then Exit For
            StatusBar1.Panels(1).Text = "データキング-PCの接続チェック中････"

        Next WW

        If Mid(RECDT, 1, 2) <> "RE" Then
            StatusBar1.Panels(1).Text = "データキング-PC本体の接続が確認できません。"
            Beep()
            GETDT(RECDT)
            'モニタ中止で戻る
            If mblnPortOpen = True Then
                RS_CLOSE()
                mblnPortOpen = False
            End If

            Panel1.BringToFront()
            MenuItem1.Enabled = True
            MenuItem4.Enabled = True
            MenuItem8.Enabled = True
            MenuItem10.Enabled = True
            MenuItem19.Enabled = True
            MenuItem20.Enabled = True
            Refresh()

            Exit Sub
        End If

        'モニターリクエスト送信
        SENDDATA("R")


        Timer6.Interval = 500
        Timer6.Enabled = True

        StatusBar1.Panels(1).Text = "データモニター中です。"
        StatusBar1.Panels(3).Text = ""
    End Sub


    ''' <summary>
    ''' Every received character adds one to DMDC and inserts a line at index 0, so the newest
    ''' signal appears at the top of ListBox2. Each letter pair maps to a start or end event, and
    ''' any other character is logged as unknown.
    ''' </summary>
    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick
        'タイマー間隔０．５秒

        'データの読み込み
        Dim RECDT, WK As String
        Dim CHKX As Integer
        RECDT = ""
        GETDT(RECDT)

        RDBYTESU = Len(RECDT)
        If RDBYTESU <> 0 Then
            StatusBar1.Panels(3).Text = "データ受信"

            'データ内容をチェック
            DSPM = ""
            For CHKX = 1 To Len(RECDT)
                WK = Mid(RECDT, CHKX, 1)
                DMDC = DMDC + 1
                ' When DMDC reaches exactly 100000, the rest of that tick's batch is dropped; the
                ' counter is reset only by Button15.
                If DMDC = 100000 Then Exit Sub
                If WK = "P" Then   '光センサーON状態
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": 光センサーＯＮ検出")
                ElseIf WK = "p" Then   '光センサーOFF状態
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": 光センサーＯＦＦ検出")
                ElseIf WK = "B" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": ＢＩＧボーナス開始検出")
                ElseIf WK = "b" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": ＢＩＧボーナス終了検出")
                ElseIf WK = "R" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": ＲＥＧボーナス開始検出")
                ElseIf WK = "r" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": ＲＥＧボーナス終了検出")
                ElseIf WK = "C" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": ＣＴ(ＡＴ)ボーナス開始検出")
                ElseIf WK = "c" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": ＣＴ(ＡＴ)ボーナス終了検出")
                ElseIf WK = "I" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": メダル１枚投入検出")
                ElseIf WK = "O" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": メダル１枚払い出し検出")
                ElseIf WK = "S" Then
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": 本体電源ＯＮ検出")
                Else
                    ListBox2.Items.Insert(0, STR3(DMDC, 5) & ": 未知の信号を検出")
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Clearing the list together with the counter keeps the displayed numbers starting again from
    ''' 1.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ListBox2.Items.Clear()
        DMDC = 0
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        '接続タイマー停止
        Timer6.Enabled = False

        Panel1.BringToFront()
        MenuItem1.Enabled = True
        MenuItem4.Enabled = True
        MenuItem8.Enabled = True
        MenuItem10.Enabled = True
        MenuItem19.Enabled = True
        MenuItem20.Enabled = True

        'メッセージ初期化
        StatusBar1.Panels(1).Text = ""
        StatusBar1.Panels(3).Text = ""
        Refresh()
    End Sub

    ''' <summary>
    ''' Rescales only when SLSCALEQ is 5. The graph is redrawn only if SLAUTOCAL changed the X or Y
    ''' factor, so resizes inside the same size band cost nothing.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Dim OLDGSX, OLDGSY As Integer
        If SLSCALEQ <> 5 Then Exit Sub

        OLDGSX = SLSCALEX    '変換前の値
        OLDGSY = SLSCALEY

        SLAUTOCAL()         'フォント倍率を決める
        If OLDGSX = SLSCALEX And OLDGSY = SLSCALEY Then Exit Sub    'スケールに変化なし

        GDISPLAY()   'スピンコントロール値が変化した場合のグラフ再表示

    End Sub
    ''' <summary>
    ''' Picks the scale factor, fonts, dot width and MKCSIZE from the outer window width and height.
    ''' For example, 800 × 600 falls in the 700–1000 width band and the 500–699 height band, giving
    ''' scale 2 and font 14.
    ''' </summary>
    Public Sub SLAUTOCAL()
        Dim WW, HH As Integer

        WW = Me.Width
        HH = Me.Height

        Select Case WW


            Case 0 To 699
                Select Case HH
                    Case 0 To 500      '横 699 縦 500

                        SLSCALEX = 1        '倍率X=1
                        SLSCALEY = 1        '倍率Y=1
                        SLPHONT = 8         'フォントサイズ
                        SLPHONT2 = 7        'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 8           'タイトル領域中央表示の文字列の長さ

                    Case Else         '横 921 縦 500<=

                        SLSCALEX = 2        '倍率X=2
                        SLSCALEY = 2        '倍率Y=2
                        SLPHONT = 14         'フォントサイズ
                        SLPHONT2 = 14        'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 10           'タイトル領域中央表示の文字列の長さ

                End Select

            Case 700 To 1000
                Select Case HH

                    Case 0 To 499      '横 701 - 999 縦 プリントスケールの倍率X=1

                        SLSCALEX = 1        '倍率X=1
                        SLSCALEY = 1        '倍率Y=1
                        SLPHONT = 8         'フォントサイズ
                        SLPHONT2 = 7        'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 8           'タイトル領域中央表示の文字列の長さ

                    Case 500 To 699   '横 1024 縦 768 

                        SLSCALEX = 2        '倍率X=2
                        SLSCALEY = 2        '倍率Y=2
                        SLPHONT = 14         'フォントサイズ
                        SLPHONT2 = 14        'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 10          'タイトル領域中央表示の文字列の長さ

                    Case Else

                        SLSCALEX = 3        'プリントスケールの倍率X=3
                        SLSCALEY = 3        'プリントスケールの倍率Y=3
                        SLPHONT = 20         'フォントサイズ
                        SLPHONT2 = 21        'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 14          'タイトル領域中央表示の文字列の長さ

                End Select

            ' Select Case takes the first matching case, so widths 900 to 1000 are already handled
            ' by the 700–1000 branch, and this branch only sees widths 1001 to 1280.
            Case 900 To 1280

                Select Case HH

                    Case 0 To 499      '横 701 - 999 縦 プリントスケールの倍率X=1

                        SLSCALEX = 1        '倍率X=1
                        SLSCALEY = 1        '倍率Y=1
                        SLPHONT = 8        'フォントサイズ
                        SLPHONT2 = 7        'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 8          'タイトル領域中央表示の文字列の長さ

                    Case 500 To 799   '横 1281～1439 縦 768

                        SLSCALEX = 2        '倍率X=2
                        SLSCALEY = 2        '倍率Y=2
                        SLPHONT = 14         'フォントサイズ
                        SLPHONT2 = 14         'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 10          'タイトル領域中央表示の文字列の長さ


                    Case Else

                        SLSCALEX = 3        '倍率X=3
                        SLSCALEY = 3        '倍率Y=3
                        SLPHONT = 20        'フォントサイズ
                        SLPHONT2 = 21        'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 14          'タイトル領域中央表示の文字列の長さ

                End Select


            ' Widths of 1281 and up are the only ones that can reach scale 4 and font 28, which
            ' needs a height above 1024.
            Case Else

                Select Case HH


                    Case 0 To 499   '横 1600 縦 900または1200   

                        SLSCALEX = 1        '倍率X=1
                        SLSCALEY = 1        '倍率Y=1
                        SLPHONT = 8         'フォントサイズ
                        SLPHONT2 = 7         'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 8        'タイトル領域中央表示の文字列の長さ

                    Case 500 To 699      '横 1600(1792) 縦 900または1200(1400)

                        SLSCALEX = 2        '倍率X=2
                        SLSCALEY = 2        '倍率Y=2
                        SLPHONT = 14         'フォントサイズ
                        SLPHONT2 = 14         'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 10        'タイトル領域中央表示の文字列の長さ

                    Case 700 To 1024    '横 1600(1792) 縦 1024(1400)

                        SLSCALEX = 3        '倍率X=3
                        SLSCALEY = 3        '倍率Y=3
                        SLPHONT = 20         'フォントサイズ
                        SLPHONT2 = 21         'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 14        'タイトル領域中央表示の文字列の長さ

                    Case Else

                        SLSCALEX = 4        '倍率X=4
                        SLSCALEY = 4        '倍率Y=4
                        SLPHONT = 28         'フォントサイズ
                        SLPHONT2 = 28         'フォントサイズ
                        SLDOT = 1           'ドット幅
                        MKCSIZE = 16        'タイトル領域中央表示の文字列の長さ

                End Select

        End Select
    End Sub
    ''' <summary>
    ''' SCCALC runs before the graph is redrawn. The NGRMODE numbers do not match the routine
    ''' numbers in order (4 goes to DISPG6, 5 to DISPG4, 6 to DISPG5), and values outside 1 to 7
    ''' redraw nothing.
    ''' </summary>
    Public Sub GDISPLAY()   'スピンコントロール値が変化した場合のグラフ再表示

        SCCALC()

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

        ' Focus is moved to PictureBox2 after every redraw, whichever graph was drawn.
        PictureBox2.Focus()

    End Sub
End Class
