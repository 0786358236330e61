Option Strict Off
Option Explicit On 

Public Class Form2
    Inherits System.Windows.Forms.Form

    ' One row per YAKSET index: 1 to 15 are payout counts, 20 is more than 15 (count and
    ' probability only), 16 is after BB and 17 after RB. The arrays are indexed by that number.
    Dim ROWIDX() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 20, 16, 17}
    Dim CNTLBL(20) As Label
    Dim PRBLBL(20) As Label
    Dim SETLBL(20) As Label
    Dim MRKCHK(20) As CheckBox
    Dim SETBTN(20) As Button

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim R, X, Y As Integer
        Dim L As Label
        For R = 0 To ROWIDX.Length - 1
            X = ROWIDX(R)
            Y = 24 + R * 22

            L = New Label
            Select Case X
                Case 16
                    L.Text = "BB後"
                Case 17
                    L.Text = "RB後"
                Case 20
                    L.Text = "15枚超"
                Case Else
                    L.Text = X & "枚"
            End Select
            L.Location = New Point(8, Y + 2)
            L.Size = New Size(56, 16)
            Me.Controls.Add(L)

            CNTLBL(X) = New Label
            CNTLBL(X).Location = New Point(64, Y + 2)
            CNTLBL(X).Size = New Size(56, 16)
            CNTLBL(X).TextAlign = ContentAlignment.TopRight
            Me.Controls.Add(CNTLBL(X))

            PRBLBL(X) = New Label
            PRBLBL(X).Location = New Point(124, Y + 2)
            PRBLBL(X).Size = New Size(72, 16)
            PRBLBL(X).TextAlign = ContentAlignment.TopRight
            Me.Controls.Add(PRBLBL(X))

            If X <> 20 Then
                MRKCHK(X) = New CheckBox
                MRKCHK(X).Location = New Point(210, Y)
                MRKCHK(X).Size = New Size(20, 18)
                MRKCHK(X).Tag = X
                Me.Controls.Add(MRKCHK(X))
                AddHandler MRKCHK(X).CheckedChanged, AddressOf MRKCHK_CheckedChanged

                SETLBL(X) = New Label
                SETLBL(X).Location = New Point(240, Y + 2)
                SETLBL(X).Size = New Size(60, 16)
                Me.Controls.Add(SETLBL(X))

                SETBTN(X) = New Button
                SETBTN(X).Location = New Point(300, Y)
                SETBTN(X).Size = New Size(44, 21)
                SETBTN(X).Text = "設定"
                SETBTN(X).Tag = X
                Me.Controls.Add(SETBTN(X))
                AddHandler SETBTN(X).Click, AddressOf SETBTN_Click
            End If
        Next
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opens to the right of Form1, at its top.
        Me.Left = F1X + F1W
        Me.Top = F1Y
        F2OPEN = 1
        F2DISP()
        YAKSWDISPALL()
    End Sub

    Private Sub Form2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        F2OPEN = 0
    End Sub

    ''' <summary>
    ''' Refreshes counts and probabilities.
    ''' </summary>
    Public Sub F2DISP()
        F2CDISPALL()
        F2PDISPALL()
    End Sub

    Public Sub F2CDISPALL()
        Dim R As Integer
        For R = 0 To ROWIDX.Length - 1
            CNTLBL(ROWIDX(R)).Text = CYCOUNT1(ROWIDX(R))
        Next
    End Sub

    ''' <summary>
    ''' Probability of each row as 1/x of all games (TGCOUNT); "1/-" while the count is 0.
    ''' </summary>
    Public Sub F2PDISPALL()
        Dim R, C As Integer
        For R = 0 To ROWIDX.Length - 1
            C = CYCOUNT1(ROWIDX(R))
            If C = 0 Then
                PRBLBL(ROWIDX(R)).Text = "1/-"
            Else
                PRBLBL(ROWIDX(R)).Text = "1/" & Format(TGCOUNT / C, "0.0")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the chart mark switch (YAKSET2) and the Form5 settings (YAKSET3 to YAKSET5) of
    ''' entries 1 to 17.
    ''' </summary>
    Public Sub YAKSWDISPALL()
        Dim X As Integer
        For X = 1 To 17
            MRKCHK(X).Checked = (YAKSET2(X) <> 0)
            SETDISP(X)
        Next
    End Sub

    ' Countdown games ("-" for none), then 音 when it sounds and 停 when it stops auto-play.
    Private Sub SETDISP(ByVal X As Integer)
        Dim M As String
        If YAKSET3(X) = 0 Then
            M = "-"
        Else
            M = YAKSET3(X) & "G"
        End If
        If YAKSET4(X) <> 0 Then M = M & " 音"
        If YAKSET5(X) <> 0 Then M = M & " 停"
        SETLBL(X).Text = M
    End Sub

    ' The slump chart of the owner redraws with or without that entry's marks.
    Private Sub MRKCHK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sender.Checked Then
            YAKSET2(sender.Tag) = 1
        Else
            YAKSET2(sender.Tag) = 0
        End If
        If Owner IsNot Nothing Then CType(Owner, Form1).DISPGALL()
    End Sub

    Private Sub SETBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim FM5 As Form5
        YAKEDIT = sender.Tag
        FM2X = Me.Left
        FM2Y = Me.Top
        FM5 = New Form5()
        FM5.ShowDialog()
        FM5.Dispose()
        SETDISP(YAKEDIT)
    End Sub
End Class
