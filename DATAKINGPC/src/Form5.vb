' A modal-style dialog that edits the settings for one entry, chosen by the shared index YAKEDIT,
' in the module arrays YAKSET3, YAKSET4 and YAKSET5. On load it copies those three values into a
' combo box and two checkboxes. Button1 writes the controls back into the arrays and closes.
' Button2 closes without saving. When ComboBox1 loses focus, its text is range-checked before any
' save.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic

Public Class Form5
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places the dialog 50 pixels right of and 70 pixels below the position held in FM2X and
        ' FM2Y.
        Me.Top = FM2Y + 70
        Me.Left = FM2X + 50

        ' Str adds a leading space for positive numbers, so YAKEDIT 3 shows " 3枚払出時の". Values 16
        ' and 17 get fixed wording, and any other value leaves the label blank.
        Select Case YAKEDIT
            Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15
                Me.Label2.Text = Str(YAKEDIT) & "枚払出時の"
            Case 16
                Me.Label2.Text = "BB終了後の"
            Case 17
                Me.Label2.Text = "RB終了後の"
            Case Else
                Me.Label2.Text = ""
        End Select


        'カウントダウン回数をセット
        If YAKSET3(YAKEDIT) = 0 Then
            ' A stored zero is shown as "無し". Button1 reads the text back with Val, which yields 0
            ' for that text, so zero round-trips unchanged.
            ComboBox1.Text = "無し"
        Else
            ComboBox1.Text = YAKSET3(YAKEDIT)
        End If
        ComboBox1.Refresh()


        'ヤク入賞時に音を立てるかをセット
        If YAKSET4(YAKEDIT) = 0 Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If

        'ヤク成立時にAUTO停止するかをセット
        If YAKSET5(YAKEDIT) = 0 Then
            CheckBox2.Checked = False
        Else
            CheckBox2.Checked = True
        End If
        Label2.Focus()
        Me.Refresh()
        ' YAKUPD is cleared on every load, and nothing in this form sets it again.
        YAKUPD = 0
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Val keeps only the leading digits, so "12abc" stores 12 and non-numeric text stores 0.
        ' No upper bound is enforced here, only in ComboBox1_LostFocus.
        YAKSET3(YAKEDIT) = Val(ComboBox1.Text)

        If CheckBox1.Checked = True Then
            YAKSET4(YAKEDIT) = 1
        Else
            YAKSET4(YAKEDIT) = 0
        End If

        If CheckBox2.Checked = True Then
            YAKSET5(YAKEDIT) = 1
        Else
            YAKSET5(YAKEDIT) = 0
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing is written back, so the arrays keep the values they had when the dialog opened.
        Me.Close()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    Private Sub ComboBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.LostFocus
        Dim k As Integer
        k = Val(ComboBox1.Text)
        ' A count above 300 is replaced by "無し", and the sound checkbox is cleared too. Values up
        ' to 300 stay as typed.
        If k > 300 Then
            k = 0
            ComboBox1.Text = "無し"
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

    End Sub
End Class
