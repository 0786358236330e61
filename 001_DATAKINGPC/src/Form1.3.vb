Imports System.Threading.Thread
Imports Microsoft.Win32
Imports Microsoft.Win32.SafeHandles
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.Drawing.Color

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private RDBYTESU As Integer
    Private CCOUNT As Integer


    Private DSPON As Integer
    Private HTC As String

    Private GRMODE As Integer
    Private DSPM As String


    ''' <summary>
    ''' Each band's step is a quarter of its upper bound, so the axis spans about four grid lines;
    ''' e.g. 5000 falls in 4001 To 6000 and gets 1500.
    ''' </summary>
    Public Sub GRIDCALY(ByRef WKSABUN As Object)

        Select Case WKSABUN
            Case 0 To 2000
                GYGRID = 500
            Case 2001 To 4000
                GYGRID = 1000
            Case 4001 To 6000
                GYGRID = 1500
            Case 6001 To 8000
                GYGRID = 2000
            Case 8001 To 10000
                GYGRID = 2500
            Case 10001 To 12000
                GYGRID = 3000
            Case 12001 To 14000
                GYGRID = 3500
            Case 14001 To 16000
                GYGRID = 4000
            Case 16001 To 18000
                GYGRID = 4500
            Case 18001 To 20000
                GYGRID = 5000
            Case 20001 To 22000
                GYGRID = 5500
            Case 22001 To 24000
                GYGRID = 6000
            Case 24001 To 26000
                GYGRID = 6500
            Case 26001 To 28000
                GYGRID = 7000
            Case 28001 To 30000
                GYGRID = 7500
            Case 30001 To 32000
                GYGRID = 8000
            Case 32001 To 34000
                GYGRID = 8500
            Case 34001 To 36000
                GYGRID = 9000
            Case 36001 To 38000
                GYGRID = 9500
            Case 38001 To 40000
                GYGRID = 10000
            Case 40001 To 42000
                GYGRID = 10500
            Case 42001 To 44000
                GYGRID = 11000
            Case 44001 To 46000
                GYGRID = 11500
            Case 46001 To 48000
                GYGRID = 12000
            Case 48001 To 50000
                GYGRID = 12500
            Case 50001 To 52000
                GYGRID = 13000
            Case 52001 To 54000
                GYGRID = 13500
            Case 54001 To 56000
                GYGRID = 14000
            Case 56001 To 58000
                GYGRID = 14500
            Case 58001 To 60000
                GYGRID = 15000
            Case 60001 To 62000
                GYGRID = 15500
            Case 62001 To 64000
                GYGRID = 16000
            Case 64001 To 66000
                GYGRID = 16500
            Case 66001 To 68000
                GYGRID = 17000
            Case 68001 To 70000
                GYGRID = 17500
            Case 70001 To 72000
                GYGRID = 18000
            Case 72001 To 74000
                GYGRID = 18500
            Case 74001 To 76000
                GYGRID = 19000

            ' From here the bands widen (4000, then 16000, then 20000) but keep the quarter rule.
            Case 76001 To 80000
                GYGRID = 20000
            Case 80001 To 84000
                GYGRID = 21000

            Case 84001 To 100000
                GYGRID = 25000
            Case 100001 To 120000
                GYGRID = 30000
            Case 120001 To 140000
                GYGRID = 35000
            Case 140001 To 160000
                GYGRID = 40000
            Case 160001 To 180000
                GYGRID = 45000
            Case 180001 To 200000
                GYGRID = 50000
            Case 200001 To 220000
                GYGRID = 55000
            Case 220001 To 240000
                GYGRID = 60000
            ' Negative values and anything above 240000 land here and get 70000.
            Case Else
                GYGRID = 70000

        End Select


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        TM1SUB()

    End Sub

    Public Sub TM1SUB()

        ' While SKFLG is 0, ticks do nothing and no data is read.
        If SKFLG = 0 Then Exit Sub

        Dim N As Integer

        Dim DATA As String

        Dim COUNTBX As Integer
        Dim COUNTRX As Integer
        Dim COUNTXY As Integer

        ' These counts are captured before processing so the chart below is redrawn only when this
        ' tick changed one of them.
        COUNTBX = BCOUNT
        COUNTRX = RCOUNT
        COUNTXY = CCOUNT


        DSPON = 1


        DATA = ""
        GETDT(DATA)
        RDBYTESU = Len(DATA)
        ' An empty read leaves DPOS, the counts and the status bar untouched.
        If RDBYTESU = 0 Then Exit Sub

        ' DSPM is cleared per tick, so the status panel updates only if this batch set it.
        DSPM = ""
        For N = 1 To Len(DATA)

            HTC = Mid(DATA, N, 1)
            DSPON = 1
            ' Runs before the byte is stored and DPOS advances, so it sees the current character
            ' in HTC.
            DSHUKEI()

            SKDATA(DPOS) = Asc(HTC)

            ' Mode 1 draws per byte, while modes 2 to 7 redraw once after the loop.
            If GRMODE = 1 Then DISPGPART()

            DPOS += 1

        Next
        If DSPM <> "" Then StatusBar1.Panels(3).Text = "データ受信"


        SUDISP()


        If COUNTBX <> BCOUNT Or COUNTRX <> RCOUNT Or COUNTXY <> CCOUNT Then
            Select Case GRMODE

                Case 2
                    DISPG2()

                Case 3
                    DISPG3()

                Case 4
                    DISPG4()
                Case 5
                    DISPG5()

                Case 6
                    DISPG6()

                Case 7
                    DISPG7()

            End Select
        End If

    End Sub


End Class
