' Program-wide state shared by the forms through public module fields, plus the application entry
' point. Form5, for instance, reads and writes YAKSET3, YAKSET4 and YAKSET5 at index YAKEDIT and
' positions itself from FM2X and FM2Y. main runs the message loop on the Form1 instance F11 and
' disposes it once that loop ends.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports System.IO

Module Module1
    ''' <summary>
    ''' VB array sizes are upper bounds, so each (30) array holds 31 elements, indices 0 to 30.
    ''' </summary>
    Public CYCOUNT1(30) As Integer
    Public CYCOUNT2(30) As Integer
    Public CYCOUNT3(30) As Integer
    Public CYCOUNT4(30) As Integer
    Public CYALL1 As Integer
    Public CYALL2 As Integer
    Public CYALL3 As Integer
    Public CYALL4 As Integer
    Public CYJAC As Integer
    Public CYSTOP As Integer

    Public SLSCALEX As Integer
    Public SLSCALEY As Integer
    Public SLSCALEQ As Integer
    Public SLPHONT As Integer
    Public SLPHONT2 As Integer
    Public SLDOT As Integer
    Public SLBNSET As Integer
    Public SLBLINE As Integer
    Public SLRLINE As Integer
    Public SLKLINE As Integer

    Public SLGCOUNT As Integer 'スロットのゲーム数
    Public CYMCOUNT As Integer
    Public RCYMCOUNT As Integer
    Public BSCOUNTIN As Integer
    Public BSCOUNTOUT As Integer

    Public BCOUNT As Integer
    Public RCOUNT As Integer

    Public F2OPEN As Integer
    Public F2X As Integer
    Public F2Y As Integer
    Public F1X As Integer
    Public F1Y As Integer
    Public F1W As Integer
    Public F1H As Integer
    Public IN3MODE As Integer
    Public IN3C As Integer
    Public RIN3C As Integer

    Public SYAKU As Integer
    Public SYAKUDISP As Process
    Public YAKC As Integer
    Public YAKEDIT As Integer

    Public s1 As Stream
    Public s2 As Stream
    Public s3 As Stream
    Public s4 As Stream
    Public s5 As Stream
    Public s6 As Stream
    Public s7 As Stream
    Public s8 As Stream
    Public s9 As Stream
    Public s10 As Stream
    Public s11 As Stream
    Public s12 As Stream
    Public s13 As Stream
    Public s14 As Stream
    Public s15 As Stream
    Public s16 As Stream
    Public s17 As Stream
    Public s18 As Stream
    ''' <summary>
    ''' YAKS and YAKG each hold 20001 entries, indices 0 to 20000. An index past that raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public YAKS(20000) As Integer
    Public YAKG(20000) As Integer

    ''' <summary>
    ''' YAKSW only reaches index 20, fewer than the 30 of the YAKSET arrays.
    ''' </summary>
    Public YAKSW(20) As Integer
    Public YAKSET1(30) As Integer
    Public YAKSET2(30) As Integer
    ''' <summary>
    ''' Form5 keeps one entry per index here. In YAKSET3, 0 is shown as "無し", and YAKSET4 and
    ''' YAKSET5 hold 1 or 0 from its two checkboxes.
    ''' </summary>
    Public YAKSET3(30) As Integer
    Public YAKSET4(30) As Integer
    Public YAKSET0(30) As Integer
    Public YAKSET5(30) As Integer

    Public YAKUPD As Integer
    ''' <summary>
    ''' LCG and LCY each have indices 0 to 2500.
    ''' </summary>
    Public LCG(2500) As Integer
    Public LCY(2500) As Integer
    Public FM2X As Integer
    Public FM2Y As Integer
    Public MKSIZE As Integer
    Public CREGENDF As Integer
    Public CREGCOUNT As Integer
    Public MBFLG As Integer
    Public MBEFLG As Integer
    Public MBCOUNT As Integer
    Public TGCOUNT As Integer
    Public HFVER As String

    ''' <summary>
    ''' F11 is created when the module is initialized, before main runs, and is the form main hands
    ''' to Application.Run.
    ''' </summary>
    Public F11 As New Form1()
    ''' <summary>
    ''' STAThread gives the UI thread the single-threaded apartment Windows Forms requires.
    ''' Application.Run returns only when F11 closes, after which Dispose releases it.
    ''' </summary>
    <STAThread()> Sub main()
        Application.Run(F11)
        F11.Dispose()
    End Sub
End Module
