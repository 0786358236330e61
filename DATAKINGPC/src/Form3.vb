Option Strict Off
Option Explicit On 

Public Class Form3
    Inherits System.Windows.Forms.Form

    ' Opens with its top-left corner at (iLeft, iTop).
    Public Sub New(ByVal iLeft As Integer, ByVal iTop As Integer)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.Left = iLeft
        Me.Top = iTop
        Label2.Text = "Version " & Application.ProductVersion
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
