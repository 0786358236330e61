' Stands in for the outside serial-port class (Rs232) the counter program was built with.
' Only the members the program calls are here.
'
' On this machine port N is the file COM<N> in the current directory (socat makes it a link to
' a pseudo-terminal; Mono's SerialPort cannot open one), so the port is read and written as a
' file. A background thread moves incoming bytes into a queue; Read waits on that queue for a
' short time. The thread waits for data with poll() (with a timeout), so it never sits inside a
' blocking read and Close can stop it at once. A plain file named COM<N> works too: its content
' is read, then reads time out.
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices

Public Class Rs232

    Public Enum DataParity
        Parity_None = 0
    End Enum

    Public Enum DataStopBit
        StopBit_1 = 1
    End Enum

    ' How long Read waits for a byte before it gives up and returns -1.
    Private Const ReadTimeoutMs As Integer = 40
    ' How often the reader thread looks at the stop flag.
    Private Const PollMs As Integer = 20
    Private Const FileBufferSize As Integer = 4096

    <StructLayout(LayoutKind.Sequential)>
    Private Structure PollFd
        Public fd As Integer
        Public events As Short
        Public revents As Short
    End Structure
    Private Const POLLIN As Short = 1

    Private Declare Function poll Lib "libc" (ByRef fds As PollFd, ByVal nfds As UInteger, ByVal timeout As Integer) As Integer

    Private mStream As FileStream
    Private mReader As Thread
    Private mStop As Boolean
    Private ReadOnly mQueue As New Queue()   ' received bytes, guarded by SyncLock mQueue
    Private ReadOnly mIoLock As New Object()  ' one FileStream call at a time
    Private mInput As Byte() = New Byte(0) {}

    ''' <summary>The bytes taken by the last Read.</summary>
    Public ReadOnly Property InputStream() As Byte()
        Get
            Return mInput
        End Get
    End Property

    ''' <summary>Opens port COM&lt;port&gt;; throws when it cannot be opened.</summary>
    Public Sub Open(ByVal port As Integer, ByVal baud As Integer, ByVal dataBits As Integer,
                    ByVal parity As DataParity, ByVal stopBit As DataStopBit, ByVal bufferSize As Integer)
        ' The line settings have no meaning for a file; socat's pty is raw already.
        Close()
        Dim path As String = System.IO.Path.Combine(Directory.GetCurrentDirectory(), "COM" & port)
        mStream = New FileStream(path, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, FileBufferSize)
        SyncLock mQueue
            mQueue.Clear()
        End SyncLock
        mStop = False
        mReader = New Thread(AddressOf ReaderLoop)
        mReader.IsBackground = True
        mReader.Name = "Rs232 reader COM" & port
        mReader.Start()
    End Sub

    Public Sub Write(ByVal bytes As Byte())
        If mStream Is Nothing Then Throw New InvalidOperationException("port not open")
        SyncLock mIoLock
            mStream.Write(bytes, 0, bytes.Length)
            mStream.Flush()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes up to count received bytes into InputStream and returns how many; waits up to
    ''' ReadTimeoutMs for the first one and returns -1 when none arrives.
    ''' </summary>
    Public Function Read(ByVal count As Integer) As Integer
        If mStream Is Nothing Then Throw New InvalidOperationException("port not open")
        Dim deadline As Integer = Environment.TickCount + ReadTimeoutMs
        SyncLock mQueue
            While mQueue.Count = 0
                Dim left As Integer = deadline - Environment.TickCount
                If left <= 0 Then Return -1
                Monitor.Wait(mQueue, left)
            End While
            Dim n As Integer = Math.Min(Math.Max(count, 1), mQueue.Count)
            Dim got(n - 1) As Byte
            For i As Integer = 0 To n - 1
                got(i) = CByte(mQueue.Dequeue())
            Next
            mInput = got
            Return n
        End SyncLock
    End Function

    Public Sub ClearInputBuffer()
        SyncLock mQueue
            mQueue.Clear()
        End SyncLock
    End Sub

    ''' <summary>Stops the reader and closes the file; does nothing when not open.</summary>
    Public Sub Close()
        mStop = True
        If mReader IsNot Nothing Then
            mReader.Join(1000)
            mReader = Nothing
        End If
        If mStream IsNot Nothing Then
            SyncLock mIoLock
                mStream.Close()
            End SyncLock
            mStream = Nothing
        End If
    End Sub

    Private Sub ReaderLoop()
        Dim fs As FileStream = mStream
        Dim pfd As PollFd
        pfd.fd = fs.SafeFileHandle.DangerousGetHandle().ToInt32()
        pfd.events = POLLIN
        ' More than the FileStream's own buffer, so each read goes straight to the file and
        ' nothing stays hidden in that buffer where poll cannot see it.
        Dim buf(FileBufferSize * 2 - 1) As Byte
        Try
            While Not Volatile.Read(mStop)
                pfd.revents = 0
                Dim r As Integer = poll(pfd, 1, PollMs)
                If r <= 0 Then Continue While          ' timeout (or EINTR): look at the flag
                Dim n As Integer
                SyncLock mIoLock
                    If mStop Then Exit While
                    n = fs.Read(buf, 0, buf.Length)
                End SyncLock
                If n <= 0 Then
                    ' end of a plain file: wait for more, as a line with nothing to say
                    Thread.Sleep(PollMs)
                    Continue While
                End If
                SyncLock mQueue
                    For i As Integer = 0 To n - 1
                        mQueue.Enqueue(buf(i))
                    Next
                    Monitor.PulseAll(mQueue)
                End SyncLock
            End While
        Catch ex As Exception
            ' The line went away (e.g. socat ended): reads now time out, writes fail.
        End Try
    End Sub

End Class
