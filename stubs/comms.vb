' Stand-in for the outside serial-port class "comms" that the program drives the dyno with.
' It keeps only the members the program calls. Port n is the file COM<n> in the folder the program
' started in (a pseudo-terminal link made by socat, see README): it is opened as a file, and a
' reader thread queues what arrives, since Mono's SerialPort cannot open a pseudo-terminal here.
Imports System.IO
Imports System.Threading
Imports System.Collections.Generic

Public Class comms
    Public Enum DataParity
        Parity_None = 0
    End Enum

    Public Enum DataStopBit
        StopBit_1 = 1
    End Enum

    Private ReadOnly folder As String = Directory.GetCurrentDirectory()
    Private stream As FileStream
    Private reader As Thread
    Private ReadOnly queue As New Queue(Of Byte)
    Private lastRead As Byte() = New Byte() {}
    Private bufferSize As Integer = 32000

    ' Read timeout in milliseconds
    Public Property Timeout As Integer = 1000

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return stream IsNot Nothing
        End Get
    End Property

    ' The bytes that the last successful Read got
    Public ReadOnly Property InputStream As Byte()
        Get
            Return lastRead
        End Get
    End Property

    Public Sub Open(port As Integer, baud As Integer, dataBits As Integer, parity As DataParity, stopBits As DataStopBit, bufferSize As Integer)
        Close()
        Dim path As String = System.IO.Path.Combine(folder, "COM" & port)
        If Not File.Exists(path) Then Throw New IOException("COM" & port & ": port not found")
        Me.bufferSize = Math.Max(bufferSize, 32000)
        stream = New FileStream(path, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        reader = New Thread(AddressOf ReadLoop)
        reader.IsBackground = True
        reader.Start(stream)
    End Sub

    Private Structure PollFd
        Public fd As Integer
        Public events As Short
        Public revents As Short
    End Structure
    Private Declare Function poll Lib "libc" (ByRef fds As PollFd, ByVal nfds As UInteger, ByVal timeout As Integer) As Integer

    ' Reads only what poll says is there, so that it stops soon after Close, before the file is
    ' closed: a read left waiting would take bytes from the port opened next
    Private Sub ReadLoop(port As Object)
        Dim s As FileStream = CType(port, FileStream)
        Dim buf(4095) As Byte
        Dim p As New PollFd With {.fd = s.SafeFileHandle.DangerousGetHandle().ToInt32(), .events = 1}
        Try
            Do While stream Is s
                If poll(p, 1, 100) <= 0 Then Continue Do
                Dim n As Integer = s.Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                SyncLock queue
                    For i As Integer = 0 To n - 1
                        If queue.Count < bufferSize Then queue.Enqueue(buf(i))
                    Next
                    Monitor.PulseAll(queue)
                End SyncLock
            Loop
        Catch
        End Try
    End Sub

    Public Sub Close()
        Dim s As FileStream = stream
        stream = Nothing
        If s IsNot Nothing Then
            reader.Join()
            Try
                s.Dispose()
            Catch
            End Try
        End If
        SyncLock queue
            queue.Clear()
        End SyncLock
    End Sub

    ' The ports there are, by the names the program parses ("COM<n>")
    Public Function GetPortNames() As String()
        Dim names As New List(Of String)
        For Each f As String In Directory.GetFiles(folder, "COM*")
            f = System.IO.Path.GetFileName(f)
            If IsNumeric(Mid(f, 4)) Then names.Add(f)
        Next
        Return names.ToArray()
    End Function

    ' Waits at most Timeout ms for n bytes; returns how many came, or -1 when none did
    Public Function Read(n As Integer) As Integer
        Dim got As New List(Of Byte)
        Dim limit As DateTime = DateTime.Now.AddMilliseconds(Timeout)
        SyncLock queue
            Do While got.Count < n
                If queue.Count > 0 Then
                    got.Add(queue.Dequeue())
                Else
                    Dim left As Integer = CInt((limit - DateTime.Now).TotalMilliseconds)
                    If left <= 0 OrElse Not Monitor.Wait(queue, left) Then
                        If queue.Count = 0 Then Exit Do
                    End If
                End If
            Loop
        End SyncLock
        If got.Count = 0 Then Return -1
        lastRead = got.ToArray()
        Return got.Count
    End Function

    Public Sub Write(buf As Byte())
        Dim s As FileStream = stream
        If s Is Nothing Then Exit Sub
        Try
            s.Write(buf, 0, buf.Length)
            s.Flush()
        Catch
        End Try
    End Sub

    ' Each character goes out as one byte (the inverse of Chr)
    Public Sub Write(text As String)
        Dim buf(text.Length - 1) As Byte
        For i As Integer = 0 To text.Length - 1
            buf(i) = CByte(Asc(text(i)) And &HFF)
        Next
        Write(buf)
    End Sub
End Class
