' Updates an installed program from files embedded in this updater. On load, the form probes
' drives C:, A:, B: and D:, in that order, for the program's executable under a fixed Program
' Files folder. The first match sets the folder and three target paths, which Button1_Click later
' relies on. Button1 is enabled only after a match, so the copy always has targets. Each embedded
' resource (help file, alarm sound, executable) is read whole into memory and written with
' FileMode.Create, which creates or truncates the target. Button2 closes the form.
Imports System.IO					'バイナリＩ／Ｏクラスを使用するため
Imports System.Reflection			'アセンブリ情報ｸﾗｽのインポート
Imports System

Public Class Form1

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Set by Form1_Load and read by Button1_Click; the three full paths always share this folder's
    ''' drive, so one update never mixes drives.
    ''' </summary>
    Private DFR As String			'バージョンアップ元ドライブ
    Private DFN1 As String			'バージョンアップ元フルパス(1)
    Private DFN2 As String			'バージョンアップ元フルパス(2)
    Private DFN3 As String			'バージョンアップ元フルパス(3)

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = "只今、インストール状況を確認中･･･"
        Button1.Enabled = False
        Button2.Enabled = True
        ' Refresh and Show paint the status text before the file checks, which run while the load
        ' handler still holds the UI thread.
        Refresh()
        Show()

        DFR = "C:\Program Files\ELROVIA\DATAKING-PC\"
        DFN1 = "C:\Program Files\ELROVIA\DATAKING-PC\DATAKINGPC.exe"
        DFN2 = "C:\Program Files\ELROVIA\DATAKING-PC\DATAKINGHELP.chm"
        DFN3 = "C:\Program Files\ELROVIA\DATAKING-PC\ALARM.WAV"

        ' Only the executable decides the drive; a missing help or sound file there is simply
        ' created by the copy.
        If File.Exists(DFN1) = False Then
            DFR = "A:\Program Files\ELROVIA\DATAKING-PC\"
            DFN1 = "A:\Program Files\ELROVIA\DATAKING-PC\DATAKINGPC.exe"
            DFN2 = "A:\Program Files\ELROVIA\DATAKING-PC\DATAKINGHELP.chm"
            DFN3 = "A:\Program Files\ELROVIA\DATAKING-PC\ALARM.WAV"
            If File.Exists(DFN1) = False Then
                DFR = "B:\Program Files\ELROVIA\DATAKING-PC\"
                DFN1 = "B:\Program Files\ELROVIA\DATAKING-PC\DATAKINGPC.exe"
                DFN2 = "B:\Program Files\ELROVIA\DATAKING-PC\DATAKINGHELP.chm"
                DFN3 = "B:\Program Files\ELROVIA\DATAKING-PC\ALARM.WAV"
                If File.Exists(DFN1) = False Then
                    DFR = "D:\Program Files\ELROVIA\DATAKING-PC\"
                    DFN1 = "D:\Program Files\ELROVIA\DATAKING-PC\DATAKINGPC.exe"
                    DFN2 = "D:\Program Files\ELROVIA\DATAKING-PC\DATAKINGHELP.chm"
                    DFN3 = "D:\Program Files\ELROVIA\DATAKING-PC\ALARM.WAV"
                    If File.Exists(DFN1) = False Then
                        ' Button1 stays disabled from the start of this handler, so on this path
                        ' no update can be started and only Button2 works.
                        Label1.Text = "ドライブA: B: C: D: にDATAKINGPCのインストールが確認できませんでした。"
                        Button2.Enabled = True
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Example: if the executable exists only under D:, the C:, A: and B: checks fail in turn
        ' and DFR ends as the D: folder shown in the label.
        Button1.Enabled = True
        Button2.Enabled = True
        Label1.Text = DFR & "に更新インストールします。"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Label1.Text = "只今、更新プログラムをインストール中････"
        ' Both buttons are disabled so that a second click cannot start overlapping writes and the
        ' form cannot be closed partway through the copy.
        Button1.Enabled = False
        Button2.Enabled = False
        Refresh()

        '現在の実行中のアセンブリから必要な情報を取得する
        Dim myAssembly As System.Reflection.Assembly
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        'HELPファイル書き込み処理
        Dim oStream As System.IO.Stream = myAssembly.GetManifestResourceStream("DKUP11.DATAKINGHELP.chm")

        Dim reader As System.IO.BinaryReader = New System.IO.BinaryReader(oStream)   '指定された値で初期化されて、入力ファイルに書き込む
        Dim fsFile As Object = New System.IO.FileStream(DFN2, IO.FileMode.Create)		'指定された値で初期化されて、出力ファイルをちにんする
        Dim writer As Object = New System.IO.BinaryWriter(fsFile)					'指定された値で初期化されて、ファイルストリームに書き込む
        ' BaseStream.Length gives the resource's full size, so one ReadBytes call takes the whole
        ' file into the buffer.
        Dim buffer() As Byte = reader.ReadBytes(reader.BaseStream.Length)							'ファイル全体を読み
        writer.Write(buffer)						'バッファに書き込む
        ' Closing the BinaryWriter also closes its FileStream, which flushes the bytes to the
        ' target file.
        writer.Close()								'ライタをクローズ＆リリースする
        reader.Close()								'リーダをクローズ＆リリースする
        '警告サウンド書き込み処理
        Dim myAssembly3 As System.Reflection.Assembly
        myAssembly3 = System.Reflection.Assembly.GetExecutingAssembly()
        Dim oStream3 As System.IO.Stream = myAssembly3.GetManifestResourceStream("DKUP11.ALARM.WAV")
        Dim reader3 As System.IO.BinaryReader = New System.IO.BinaryReader(oStream3)
        Dim fsFile3 As Object = New System.IO.FileStream(DFN3, IO.FileMode.Create)
        Dim writer3 As Object = New System.IO.BinaryWriter(fsFile3)
        Dim buffer3() As Byte = reader3.ReadBytes(reader3.BaseStream.Length)
        writer3.Write(buffer3)
        writer3.Close()
        reader3.Close()

        '実行ファイル書き込み処理
        Dim myAssembly2 As System.Reflection.Assembly
        myAssembly2 = System.Reflection.Assembly.GetExecutingAssembly()
        Dim oStream2 As System.IO.Stream = myAssembly.GetManifestResourceStream("DKUP11.DATAKINGPC.exe")
        Dim reader2 As System.IO.BinaryReader = New System.IO.BinaryReader(oStream2)
        Dim fsFile2 As Object = New System.IO.FileStream(DFN1, IO.FileMode.Create)
        Dim writer2 As Object = New System.IO.BinaryWriter(fsFile2)
        Dim buffer2() As Byte = reader2.ReadBytes(reader2.BaseStream.Length)
        writer2.Write(buffer2)

        writer2.Close()
        reader2.Close()

        Refresh()
        Label1.Text = "更新インストールは完了しました。"
        ' Button2 now reads as an exit button and is re-enabled once all three files are written.
        Button2.Text = "終  了"
        Button2.Enabled = True
    End Sub

    ''' <summary>
    ''' The same button cancels before the update or exits after it.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub
End Class
