Imports System.IO
Imports System.Reflection
Imports DATAKINGPC

''' <summary>
''' Reaches Form1's private members, answers the modal dialogs the program opens, and runs the
''' device stand-in behind COM1 in the working directory.
''' </summary>
Module Ui
    Const ALL As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>Texts of the message boxes answered so far.</summary>
    Public Said As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Private WithEvents Watch As New Timer With {.Interval = 10}
    Private Device As Process
    Private ReadOnly Made As New List(Of Form)

    ''' <summary>Form1 behind the key check, set up as Form1_Load sets it up before the check.</summary>
    Function Behind() As Form1
        SLSCALEQ = 5
        MKSIZE = 2
        Dim f As New Form1()
        Made.Add(f)
        f.PDTSET()
        f.DTINIT()
        Return f
    End Function

    Function Peek(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, ALL).GetValue(o)
    End Function

    Sub Poke(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetField(name, ALL).SetValue(o, value)
    End Sub

    Function Run(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, ALL).Invoke(o, args)
    End Function

    ''' <summary>Raises the Click event as a click by the user does.</summary>
    Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", ALL).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Puts the codes in SKDATA as a recorded session and recalculates it as Button8 does.
    ''' </summary>
    Sub Replay(ByVal f As Form1, ByVal codes As String)
        Dim sk As Byte() = Peek(f, "SKDATA")
        For i = 0 To codes.Length - 1
            sk(i) = AscW(codes(i))
        Next
        Poke(f, "DPOS", codes.Length)
        f.DTINIT2()
    End Sub

    ''' <summary>
    ''' Queues answers for the next modal dialogs, in order: a DialogResult for a message box or
    ''' the print dialog, a file path for a file dialog, an Action(Of Form) for the program's own.
    ''' </summary>
    Sub Answer(ByVal ParamArray a() As Object)
        For Each x In a
            Answers.Enqueue(x)
        Next
        Watch.Start()
    End Sub

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not d.Modal OrElse Answers.Count = 0 Then Continue For
            Dim a = Answers.Dequeue()
            If TypeOf a Is Action(Of Form) Then
                ' One of the program's own dialogs: the test works it.
                CType(a, Action(Of Form))(d)
            ElseIf TypeOf a Is String Then
                ' A file dialog: its file name box takes the path, then its accept button.
                Dim box = Controls(d).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                box.Text = a
                CType(d.AcceptButton, Button).PerformClick()
            ElseIf d.GetType().Name = "DialogForm" Then
                ' The print dialog: its OK applies the chosen printer.
                If a = DialogResult.OK Then CType(d.AcceptButton, Button).PerformClick() Else d.DialogResult = a
            Else
                Said.Add(Peek(d, "msgbox_text"))
                d.DialogResult = a
            End If
        Next
        If Answers.Count = 0 Then Watch.Stop()
    End Sub

    Private Function Controls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    ''' <summary>Handles window messages for a while, as the running program would.</summary>
    Sub Pump(ByVal seconds As Double, Optional ByVal done As Func(Of Boolean) = Nothing)
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do While DateTime.Now < until
            Application.DoEvents()
            If done IsNot Nothing AndAlso done() Then Exit Do
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Starts the device stand-in behind COM1 with the given codes, as the README's start command
    ''' does; the log of what it received goes to device.log.
    ''' </summary>
    Sub StartDevice(ByVal codes As String)
        File.WriteAllText("codes.txt", codes)
        File.Delete("device.log")
        Dim repo = Environment.GetEnvironmentVariable("DK_REPO")
        Dim p As New ProcessStartInfo("socat", "pty,link=COM1,raw,echo=0 ""EXEC:" & repo & "/stubs/device codes.txt""")
        p.UseShellExecute = False
        p.EnvironmentVariables("DK_STUB_LOG") = Path.GetFullPath("device.log")
        Device = Process.Start(p)
        Pump(5, Function() File.Exists("COM1"))
    End Sub

    Sub CloseAll()
        If Device IsNot Nothing Then
            Device.Kill()
            Device.WaitForExit()
            Device = Nothing
        End If
        File.Delete("COM1")
        For Each d As Form In Application.OpenForms.Cast(Of Form).Concat(Made).ToList()
            d.Dispose()
        Next
        Made.Clear()
        F2OPEN = 0
        Answers.Clear()
        Said.Clear()
    End Sub
End Module
