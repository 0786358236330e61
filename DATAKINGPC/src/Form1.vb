' Main form that, on load, counts how many copies of the program are running and uses that index
' to read per-copy window bounds, port and display settings from the registry. It then loads
' embedded marker images and a fixed table, and shows one of three panels depending on two stored
' key settings before running the port check and condition setup. Message boxes go through MSGDSP1
' and MSGDSP2, which install a one-shot CBT hook so CBTProc can move the box to a point GMXYCAL
' computed near the window centre. The button the user picks lands in RES, which the closing
' handler reads to decide whether to cancel closing while totals are being edited. The remaining
' functions are small string helpers for trimming spaces, padding numbers, mapping ON/OFF text and
' formatting percentages.
Imports System.IO
Imports System.Math
Imports Microsoft
Imports System.ComponentModel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    Dim SKDFLG As Integer '//データセット編集中
    ''' <summary>
    ''' Zero-based index of this copy among processes of the same name (UBound of the process list,
    ''' so 0 when it runs alone); Form1_Load uses it to pick the title suffix and the registry keys
    ''' ending in 1 to 4.
    ''' </summary>
    Dim KIDOSU As Integer '//起動数
    Dim DTKEYCODE As String '//キーコード
    Dim DTKEY As String      '//キーコード
    Dim RDIRECTORY As String  '//起動フォルダ
    ''' <summary>
    ''' Index into ComboBox2's items, read from the registry and assigned to SelectedIndex on load.
    ''' </summary>
    Dim SYSCOM As Integer    '//現在設定されているコム
    Dim RSER As Integer
    Dim TSER As Integer
    Dim SELITEM As Integer
    Dim RSELITEM As Integer
    ''' <summary>
    ''' Screen position for the next hooked message box; GMXYCAL sets it, MSGDSP1 and MSGDSP2 shift
    ''' X left, and CBTProc applies it.
    ''' </summary>
    Dim GMXCL As Integer
    Dim GMYCL As Integer
    Dim MSG1 As String
    Dim MSGT As String
    ''' <summary>
    ''' Result of the last hooked message box; it is only assigned when the hook was installed, so
    ''' otherwise it keeps its earlier value.
    ''' </summary>
    Dim RES As Integer
    Dim TIM1FLG As Integer
    Dim ITMAX As Integer
    Dim KOKAN As Single
    Dim PNMODES As Integer
    Dim DMDC As Integer '//データモニター受信数
    Dim SLX1, SLY1 As Integer
    Dim SLBBGFLG, SLRBGFLG, SLBGC, SLRGC As Integer
    Dim GIN, GIN2, GIN3, GOUT, GXCP As Integer
    Dim NLMODE, MKMAX As Integer
    Dim RGYGRID, RGYSTART, RGXGRID As Integer
    Dim LNPX(), LNPY(), SLPB(), SLPK() As Integer
    Dim GDTH As String
    Dim DATAREAD As System.Threading.Thread
    Dim m_ModemPort As Integer
    Dim m_CommPort As New Rs232()
    Dim CTHPOS, BNCOUNT, NSETI, BMARK, BIGENABLE, REGENABLE As Integer
    Dim HGTCOUNT As Integer '//平常時（BIG・REG外）のメダル投入数
    Dim SINCHECKG, CT3CHECKG, CTBIG, BRESET, RRESET, CRESET As Integer
    Dim BSFLG1, BSFLG2, MAXLOW As Integer

    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Repeatedly removes one leading character while it is a half-width or full-width
    ''' (ideographic) space; the GoTo jumps to Loop to test the new first character. An empty string
    ''' gives an empty Mid result and ends the loop, so "" comes back unchanged.
    ''' </summary>
    Public Function SPCUTF(ByVal X As String) As String
        Do
            If Mid(X, 1, 1) = " " Then
                X = Microsoft.VisualBasic.Right(X, Len(X) - 1)
                GoTo 100
            End If
            If Mid(X, 1, 1) = "　" Then
                X = Microsoft.VisualBasic.Right(X, Len(X) - 1)
                GoTo 100
            End If
            Exit Do
100:
        Loop
        Return X
    End Function
    Public Function SPCUTB(ByVal X As String) As String
        Do
            If Microsoft.VisualBasic.Right(X, 1) = " " Then
                X = Microsoft.VisualBasic.Left(X, (Len(X) - 1))
                GoTo 110
            End If
            If Microsoft.VisualBasic.Right(X, 1) = "　" Then
                X = Microsoft.VisualBasic.Left(X, (Len(X) - 1))
                GoTo 110
            End If
            Exit Do
110:
        Loop
        Return X
    End Function
    Public Function SPCUTFB(ByVal X As String) As String
        X = SPCUTB(X)
        X = SPCUTF(X)
        Return X
    End Function
    ''' <summary>
    ''' Str puts a leading space before non-negative numbers; dropping the first character removes
    ''' it, e.g. 42 gives "42".
    ''' </summary>
    Public Function STR1(ByVal X As Integer) As String '//数字戻り値１
        Dim Y As String
        Dim Z As Integer
        Y = Str(X)
        Z = Len(Y)
        STR1 = Microsoft.VisualBasic.Right(Y, Z - 1)
        Return STR1
    End Function

    ''' <summary>
    ''' Right-aligns the digits in a field L characters wide by padding with spaces on the left,
    ''' e.g. X=42, L=5 gives "   42"; only ten pad spaces exist, and when the digits are longer than
    ''' L, Right keeps only the last L characters.
    ''' </summary>
    Public Function STR2(ByVal X As Integer, ByVal L As Single) As String '//数字戻り値２（右スペース）
        Dim Y As String
        Y = Str(X)
        Y = Microsoft.VisualBasic.Right(Y, Len(Y) - 1)
        STR2 = Microsoft.VisualBasic.Right("          " & Y, L)
        Return STR2
    End Function

    ''' <summary>
    ''' Same as STR2 but pads with zeros, e.g. X=42, L=5 gives "00042".
    ''' </summary>
    Public Function STR3(ByVal X As Integer, ByVal L As Single) As String '/数字戻り値２（右ゼロ）
        Dim Y As String
        Y = Str(X)
        Y = Microsoft.VisualBasic.Right(Y, Len(Y) - 1)
        STR3 = Microsoft.VisualBasic.Right("0000000000" & Y, L)
        Return STR3
    End Function

    ''' <summary>
    ''' InStr returns a position, and any non-zero position counts as True. "OFF" is tested last, so
    ''' text that contains both words gives 1, and text with neither gives the default 0.
    ''' </summary>
    Public Function CHGONOFF(ByVal CK As String) As Integer '//スイッチオンオフ結果　0:オン　1:オフ
        If InStr(CK, "ON") Then CHGONOFF = 0
        If InStr(CK, "OFF") Then CHGONOFF = 1
        Return CHGONOFF
    End Function

    Public Function CHGOFFON(ByVal CK As String) As Integer '//スイッチオフオン結果　1:オン　0:オフ
        If InStr(CK, "ON") Then CHGOFFON = 1
        If InStr(CK, "OFF") Then CHGOFFON = 0
        Return CHGOFFON
    End Function

    ''' <summary>
    ''' Any value other than 0 or 1 returns Nothing, because neither branch assigns.
    ''' </summary>
    Public Function SETOFFON(ByVal SCK As Integer) As String '//オンオフ設定値戻り値　0:"OFF"　1:"ON"
        If SCK = 0 Then SETOFFON = "OFF"
        If SCK = 1 Then SETOFFON = "ON"
        Return SETOFFON
    End Function

    Public Function SETONOFF(ByVal SCK As Integer) As String '//オンオフ設定値戻り値　0:"ON"　1:"OFF"
        If SCK = 0 Then SETONOFF = "ON"
        If SCK = 1 Then SETONOFF = "OFF"
        Return SETONOFF
    End Function

    ''' <summary>
    ''' Formats X/Y as a percentage with two decimals, or "" when X or Y is 0 or the scaled value is
    ''' out of range.
    ''' </summary>
    Public Function PCENT(ByVal X As Integer, ByVal Y As Integer) As String
        Dim Y1 As String
        Dim Y2 As Integer
        PCENT = ""
        If (X = 0) Or (Y = 0) Then
            GoTo 902
        End If
        Dim X1 As Integer
        ' The ratio is scaled by 10000 and rounded into an Integer, e.g. X=1, Y=3 gives 3333;
        ' Str(3333) is " 3333", so the result is " 33.33%" with the leading space Str adds.
        X1 = (X / Y) * 10000
        ' Scaled values of 100 or less (ratios up to 1%, and all negatives) and values of
        ' 100000000 or more return "", which also keeps Y2 - 2 from going below 1.
        If (X1 >= 100000000) Or (X1 <= 100) Then
            GoTo 902
        End If
        Y1 = Str(X1)
        Y2 = Len(Y1)
        PCENT = Mid(Y1, 1, Y2 - 2) & "." & Mid(Y1, Y2 - 1, 2) & "%"
902:
        Return PCENT
    End Function

    ''' <summary>
    ''' Opens the embedded GIF resources MARK1 to MARK18 as streams into s1 to s18 and fills entries
    ''' 1 to 17 of YAKSET0 with fixed values. Resource names are prefixed with the assembly name,
    ''' and GetManifestResourceStream returns Nothing for a name that is not embedded.
    ''' </summary>
    Public Sub PDTSET()
        Dim ASM1 As System.Reflection.Assembly
        ASM1 = System.Reflection.Assembly.GetExecutingAssembly()
        s1 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK1.gif")
        s2 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK2.gif")
        s3 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK3.gif")
        s4 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK4.gif")
        s5 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK5.gif")
        s6 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK6.gif")
        s7 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK7.gif")
        s8 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK8.gif")
        s9 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK9.gif")
        s10 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK10.gif")
        s11 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK11.gif")
        s12 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK12.gif")
        s13 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK13.gif")
        s14 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK14.gif")
        s15 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK15.gif")
        s16 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK16.gif")
        s17 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK17.gif")
        s18 = ASM1.GetManifestResourceStream(ASM1.GetName().Name & ".MARK18.gif")

        YAKSET0(1) = 18
        YAKSET0(2) = 1
        YAKSET0(3) = 18
        YAKSET0(4) = 1
        YAKSET0(5) = 18
        YAKSET0(6) = 2
        YAKSET0(7) = 18
        YAKSET0(8) = 4
        YAKSET0(9) = 18
        YAKSET0(10) = 3
        YAKSET0(11) = 18
        YAKSET0(12) = 18
        YAKSET0(13) = 18
        YAKSET0(14) = 18
        YAKSET0(15) = 18
        YAKSET0(16) = 10
        YAKSET0(17) = 11

        Return
    End Sub
#Region "全画面表示の為の宣言＆ルーチン"
    Private Const SWP_NOACTIVATE As Integer = 16
    ''' <summary>
    ''' Handle returned by SetWindowsHookEx; 0 means the hook was not installed, and CBTProc uses it
    ''' to unhook itself.
    ''' </summary>
    Private intHookProcHandle As Integer
    Private Declare Function SetWindowsHookEx Lib "user32" Alias "SetWindowsHookExA" (ByVal idHook As Integer, ByVal lpfn As tagCBTProc, ByVal hmod As IntPtr, ByVal dwThreadId As Integer) As Integer
    Private Declare Function UnhookWindowsHookEx Lib "user32" (ByVal hHook As Integer) As Integer
    Private Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As IntPtr
    Private Declare Function GetCurrentThreadId Lib "kernel32" () As Integer
    Private Declare Function SetWindowPos Lib "user32" (ByVal hwnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    ''' <summary>
    ''' Hook callback for the WH_CBT hook (type 5) installed by MSGDSP1 and MSGDSP2. On nCode 5
    ''' (HCBT_ACTIVATE), wParam is the window being activated, the message box, and it is moved to
    ''' GMXCL, GMYCL. Flags &amp;H1 and &amp;H4 keep its size and Z-order. The hook is then removed,
    ''' so only the first window activated is moved. It always returns 0, which lets the activation
    ''' proceed.
    ''' </summary>
    Private Function CBTProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As Integer) As Integer
        On Error Resume Next
        If nCode = 5 Then
            SetWindowPos(wParam, IntPtr.Zero, GMXCL, GMYCL, 0, 0, SWP_NOACTIVATE Or &H1 Or &H4)
            UnhookWindowsHookEx(intHookProcHandle)
        End If
        CBTProc = 0
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Shows an information box placed near the form centre. The X position is moved left by 2 per
    ''' message character plus 30. The CBT hook is installed on the current UI thread before MsgBox,
    ''' so activating the box triggers CBTProc. If the hook cannot be installed, no box is shown at
    ''' all.
    ''' </summary>
    Private Sub MSGDSP1(ByVal MSG1, ByVal MSGT)
        GMXYCAL()
        GMXCL = GMXCL - Len(MSG1) * 2
        GMXCL = GMXCL - 30
        Dim hInst As IntPtr
        Dim hThreadID As Integer
        hInst = GetWindowLong(Me.Handle, -6)   ' GWL_HINSTANCE = (-6)
        hThreadID = GetCurrentThreadId()
        intHookProcHandle = SetWindowsHookEx(5, AddressOf CBTProc, hInst, hThreadID)
        If intHookProcHandle Then
            RES = MsgBox(MSG1, MsgBoxStyle.Information, MSGT)
        End If
    End Sub

    ''' <summary>
    ''' OK/Cancel variant of MSGDSP1 without the extra 30 offset. RES becomes 1 for OK and 2 for
    ''' Cancel, which Form1_Closing checks.
    ''' </summary>
    Private Sub MSGDSP2(ByVal MSG1, ByVal MSGT)
        GMXYCAL()
        GMXCL = GMXCL - Len(MSG1) * 2
        Dim hInst As IntPtr
        Dim hThreadID As Integer
        hInst = GetWindowLong(Me.Handle, -6)   ' GWL_HINSTANCE = (-6)
        hThreadID = GetCurrentThreadId()
        intHookProcHandle = SetWindowsHookEx(5, AddressOf CBTProc, hInst, hThreadID)
        If intHookProcHandle Then
            RES = MsgBox(MSG1, MsgBoxStyle.OKCancel, MSGT)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' With Left 100 and Width 640 the result is 420 - 100 = 320. A negative result is replaced by
    ''' 10.
    ''' </summary>
    Public Sub GMXYCAL()
        GMXCL = Me.Left + Me.Width / 2 - 100 '全画面
        If GMXCL < 0 Then GMXCL = 10
        ' Same rule for the vertical position, using Top and Height; the fractional half size is
        ' rounded when it is stored in the Integer field.
        GMYCL = Me.Top + Me.Height / 2 - 100 '全画面
        If GMYCL < 0 Then GMYCL = 10
    End Sub
    ''' <summary>
    ''' Startup sequence: limit the number of copies, read per-copy settings, clamp them, pause with
    ''' the splash panel in front, run DTINIT, then choose the panel from the two stored keys.
    ''' COMCHK, SETCONDITION and SETCDGAMEN run only when the CODE key matches.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SLSCALEQ = 5
        SLPHONT = 9
        SLDOT = 1
        Dim FWX, FWY
        Dim DRVX As String
        Dim MSG1 As String
        Dim AP() As Process
        Dim APN As String = Process.GetCurrentProcess.ProcessName
        AP = Process.GetProcessesByName(APN)
        KIDOSU = UBound(AP)
        ' UBound above 3 means five or more processes with this name, including this one, so this
        ' copy closes before reading any settings.
        If KIDOSU > 3 Then
            MSG1 = "このアプリケーションを４つ以上起動するとこはできません。"
            MsgBox(MSG1, MsgBoxStyle.Exclamation)
            Me.Close() '終了する
            Exit Sub
        End If
        Select Case KIDOSU
            Case 0
            Case 1
                Me.Text = "データキング－ＰＣ Ｖ３(2)"
            Case 2
                Me.Text = "データキング－ＰＣ Ｖ３(3)"
            Case 3
                Me.Text = "データキング－ＰＣ Ｖ３(4)"
        End Select
        ' Loads the marker streams and table before the per-copy settings are read.
        PDTSET() '定型値設定
        Select Case KIDOSU
            Case 0
                Me.Left = GetSetting("DTKING", "WINDOWPOSITION", "LEFT1", 0)
                Me.Top = GetSetting("DTKING", "WINDOWPOSITION", "TOP1", 0)
                ' Val turns stored text into a number; a width or height below 100 falls back to
                ' 640 by 480. Numeric settings read with a "" default become 0 when missing.
                FWX = Val(GetSetting("DTKING", "WINDOWPOSITION", "FSIZEX1", 640))
                FWY = Val(GetSetting("DTKING", "WINDOWPOSITION", "FSIZEY1", 480))
                If FWX < 100 Then FWX = 640
                If FWY < 100 Then FWY = 480
                Me.Width = FWX
                Me.Height = FWY
                SYSCOM = Val(GetSetting("DTKING", "COMM", "SYSCOM1", ""))
                RDIRECTORY = GetSetting("DTKING", "FILE", "DIRECTORY1", "")
                ' This overwrites the 5 assigned at the start of the method, so a missing value
                ' becomes 0 and is then reset to 5 by the range check below.
                SLSCALEQ = Val(GetSetting("DTKING", "SETC", "SLSCALEQ", ""))
                SLBLINE = Val(GetSetting("DTKING", "SETC", "SLBLINE", ""))
                SLRLINE = Val(GetSetting("DTKING", "SETC", "SLRLINE", ""))
                SLBNSET = Val(GetSetting("DTKING", "SETC", "SLBNSET", ""))
                PNMODES = Val(GetSetting("DTKING", "SETC", "PNMODES", ""))
                MKSIZE = Val(GetSetting("DTKING", "SETC", "MKSIZE", ""))
            Case 1
                Me.Left = GetSetting("DTKING", "WINDOWPOSITION", "LEFT2", 0)
                Me.Top = GetSetting("DTKING", "WINDOWPOSITION", "TOP2", 0)
                FWX = Val(GetSetting("DTKING", "WINDOWPOSITION", "FSIZEX2", 640))
                FWY = Val(GetSetting("DTKING", "WINDOWPOSITION", "FSIZEY2", 480))
                If FWX < 100 Then FWX = 640
                If FWY < 100 Then FWY = 480
                Me.Width = FWX
                Me.Height = FWY
                SYSCOM = Val(GetSetting("DTKING", "COMM", "SYSCOM2", ""))
                RDIRECTORY = GetSetting("DTKING", "FILE", "DIRECTORY2", "")
                SLSCALEQ = Val(GetSetting("DTKING", "SETC", "SLSCALEQ2", ""))
                SLBLINE = Val(GetSetting("DTKING", "SETC", "SLBLINE2", ""))
                SLRLINE = Val(GetSetting("DTKING", "SETC", "SLRLINE2", ""))
                SLBNSET = Val(GetSetting("DTKING", "SETC", "SLBNSET2", ""))
                PNMODES = Val(GetSetting("DTKING", "SETC", "PNMODES2", ""))
                MKSIZE = Val(GetSetting("DTKING", "SETC", "MKSIZE2", ""))
            Case 2
                Me.Left = GetSetting("DTKING", "WINDOWPOSITION", "LEFT3", 0)
                Me.Top = GetSetting("DTKING", "WINDOWPOSITION", "TOP3", 0)
                FWX = Val(GetSetting("DTKING", "WINDOWPOSITION", "FSIZEX3", 640))
                FWY = Val(GetSetting("DTKING", "WINDOWPOSITION", "FSIZEY3", 480))
                If FWX < 100 Then FWX = 640
                If FWY < 100 Then FWY = 480
                Me.Width = FWX
                Me.Height = FWY
                SYSCOM = Val(GetSetting("DTKING", "COMM", "SYSCOM3", ""))
                RDIRECTORY = GetSetting("DTKING", "FILE", "DIRECTORY3", "")
                SLSCALEQ = Val(GetSetting("DTKING", "SETC", "SLSCALEQ3", ""))
                SLBLINE = Val(GetSetting("DTKING", "SETC", "SLBLINE3", ""))
                SLRLINE = Val(GetSetting("DTKING", "SETC", "SLRLINE3", ""))
                SLBNSET = Val(GetSetting("DTKING", "SETC", "SLBNSET3", ""))
                PNMODES = Val(GetSetting("DTKING", "SETC", "PNMODES3", ""))
                MKSIZE = Val(GetSetting("DTKING", "SETC", "MKSIZE3", ""))
            Case 3
                Me.Left = GetSetting("DTKING", "WINDOWPOSITION", "LEFT4", 0)
                Me.Top = GetSetting("DTKING", "WINDOWPOSITION", "TOP4", 0)
                FWX = Val(GetSetting("DTKING", "WINDOWPOSITION", "FSIZEX4", 640))
                FWY = Val(GetSetting("DTKING", "WINDOWPOSITION", "FSIZEY4", 480))
                If FWX < 100 Then FWX = 640
                If FWY < 100 Then FWY = 480
                Me.Width = FWX
                Me.Height = FWY
                SYSCOM = Val(GetSetting("DTKING", "COMM", "SYSCOM4", ""))
                RDIRECTORY = GetSetting("DTKING", "FILE", "DIRECTORY4", "")
                SLSCALEQ = Val(GetSetting("DTKING", "SETC", "SLSCALEQ4", ""))
                SLBLINE = Val(GetSetting("DTKING", "SETC", "SLBLINE4", ""))
                SLRLINE = Val(GetSetting("DTKING", "SETC", "SLRLINE4", ""))
                SLBNSET = Val(GetSetting("DTKING", "SETC", "SLBNSET4", ""))
                PNMODES = Val(GetSetting("DTKING", "SETC", "PNMODES4", ""))
                MKSIZE = Val(GetSetting("DTKING", "SETC", "MKSIZE4", ""))
        End Select
        ' KOKAN is not read from the registry here; any value outside 5 to 8, including the
        ' default 0, becomes 5 before it is shown in ComboBox6.
        If KOKAN < 5 Or KOKAN > 8 Then KOKAN = 5
        ComboBox6.Text = KOKAN
        If SLSCALEQ < 1 Or SLSCALEQ > 5 Then
            SLSCALEQ = 5
        End If
        If MKSIZE = 0 Then MKSIZE = 2
        DTKEY = GetSetting("DTKING", "WINDOWPOSITION", "BODER", 0)
        DTKEYCODE = GetSetting("DTKING", "WINDOWPOSITION", "CODE", 0)
        ' SYSCOM must be a valid item index of ComboBox2; setting SelectedIndex out of range
        ' throws.
        ComboBox2.SelectedIndex = SYSCOM
        StatusBar1.Panels(4).Text = ComboBox2.Text
        Me.Show()
        TIM1FLG = 0
        Panel3.BringToFront()
        Me.Refresh()
        Me.Show()
        PictureBox9.Refresh()
        Dim TMST As Single
        ' Waits about two seconds, asleep, with Panel3 in front; Abs ends the wait when Timer wraps
        ' at midnight. No window messages are handled during the wait.
        TMST = Microsoft.VisualBasic.Timer
LOOPX:
        If Math.Abs(Microsoft.VisualBasic.Timer - TMST) > 2 Then GoTo OUTLOOPX
        System.Threading.Thread.Sleep(10)
        GoTo LOOPX
OUTLOOPX:
        ITMAX = 40
        SELITEM = 99
        RSELITEM = 99
        TSER = 0
        RSER = 0
        ' Keeps the current directory up to and including its first backslash, e.g. "D:\work"
        ' gives "D:\". It falls back to "C:\" when no backslash is found at position 2 or later.
        ' The result is the default for RDIRECTORY.
        DRVX = CurDir()
        Dim DIRWK As Integer
        DIRWK = InStr(DRVX, "\")
        If DIRWK < 2 Then DRVX = "C:\" Else DRVX = Mid(DRVX, 1, DIRWK)

        If RDIRECTORY = "" Then RDIRECTORY = DRVX
        DTINIT() '初期化
        Button7.Show()
        Button11.Hide()
        Label16.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        ' If the stored CODE setting differs from the fixed value, the menus are disabled, Panel5
        ' is shown and the method returns before the port check and setup calls.
        If DTKEYCODE <> "58923611" Then
            Label23.Text = ""
            MenuItem1.Enabled = False
            MenuItem4.Enabled = False
            MenuItem8.Enabled = False
            MenuItem10.Enabled = False
            MenuItem12.Enabled = False
            MenuItem19.Enabled = False
            Panel5.BringToFront()
            Me.Refresh()
            Me.Show()
            Exit Sub
        End If
        ' If the stored BODER value does not match, Panel4 asks the user to connect the hardware,
        ' set the port and press the check button (Button11). In that state, only MenuItem12 is
        ' enabled among these menu items.
        If DTKEY <> "1122" Then
            Panel4.BringToFront()
            Button7.Hide()
            Button11.Show()
            Label16.Text = "インストール直後はデータキング-ＰＣのハードウエアーの認識が"
            Label17.Text = "１回だけ必要となります。ハードウェアーを接続し電源をＯＮにして"
            Label18.Text = "接続しているポートを設定し［認識チェック］のボタンを押してください。"
            MenuItem1.Enabled = False
            MenuItem4.Enabled = False
            MenuItem8.Enabled = False
            MenuItem10.Enabled = False
            MenuItem12.Enabled = True
            Me.Refresh()
        Else
            Button7.Show()
            Button11.Hide()
            Label16.Text = ""
            Label17.Text = ""
            Label18.Text = ""
            Label19.Text = ""
            MenuItem1.Enabled = True
            MenuItem4.Enabled = True
            MenuItem8.Enabled = True
            MenuItem10.Enabled = True
            MenuItem12.Enabled = True
            Panel1.BringToFront()
            Me.Refresh()
            PictureBox2.Focus()
        End If
        COMCHK() '通信チェック
        SETCONDITION() '測定条件設定
        SETCDGAMEN()
        Exit Sub
    End Sub

    ''' <summary>
    ''' While SKDFLG is 1, closing asks for confirmation with MSGDSP2; a Cancel result (RES = 2)
    ''' sets e.Cancel so the form stays open. With SKDFLG at any other value, the form closes
    ''' without asking.
    ''' </summary>
    Public Sub Form1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim MSG1 As String
        If SKDFLG = 1 Then
            MSG1 = "集計値が変更されています。終了しますか？"
            MSGDSP2(MSG1, "終了")
            If RES = 2 Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

End Class
