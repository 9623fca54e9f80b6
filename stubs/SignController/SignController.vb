' SignController: a stand-in for the sign's controller (the board behind the LED destination
' signs), for running SmartSign2 and its tests without the device. It makes a pseudo-terminal
' through libc, links its slave side as /dev/ttyUSB0 (or the path given as the first argument,
' which Mono's SerialPort.GetPortNames lists) and answers the commands of the Messages
' (MSGloader) and Audio dialogs as they expect them. What it is sent is kept in memory and given
' back when read; erase empties the message memory.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Module SignController
    ' libc, named apart from this module's own Send/Receive (VB names ignore case).
    Private Declare Function LcOpenpt Lib "libc.so.6" Alias "posix_openpt" (flags As Integer) As Integer
    Private Declare Function LcGrantpt Lib "libc.so.6" Alias "grantpt" (fd As Integer) As Integer
    Private Declare Function LcUnlockpt Lib "libc.so.6" Alias "unlockpt" (fd As Integer) As Integer
    Private Declare Function LcPtsname Lib "libc.so.6" Alias "ptsname" (fd As Integer) As IntPtr
    Private Declare Function LcOpen Lib "libc.so.6" Alias "open" (<MarshalAs(UnmanagedType.LPStr)> path As String, flags As Integer) As Integer
    Private Declare Function LcTcgetattr Lib "libc.so.6" Alias "tcgetattr" (fd As Integer, termios As Byte()) As Integer
    Private Declare Sub LcCfmakeraw Lib "libc.so.6" Alias "cfmakeraw" (termios As Byte())
    Private Declare Function LcTcsetattr Lib "libc.so.6" Alias "tcsetattr" (fd As Integer, action As Integer, termios As Byte()) As Integer
    Private Declare Function LcRead Lib "libc.so.6" Alias "read" (fd As Integer, buf As Byte(), count As IntPtr) As IntPtr
    Private Declare Function LcWrite Lib "libc.so.6" Alias "write" (fd As Integer, buf As Byte(), count As IntPtr) As IntPtr
    Private Declare Function LcPoll Lib "libc.so.6" Alias "poll" (ByRef pfd As PollFd, nfds As UInteger, timeout As Integer) As Integer
    Private Declare Function LcIoctl Lib "libc.so.6" Alias "ioctl" (fd As Integer, request As ULong, ByRef arg As Integer) As Integer

    <StructLayout(LayoutKind.Sequential)>
    Private Structure PollFd
        Public Fd As Integer
        Public Events As Short
        Public REvents As Short
    End Structure

    Private Const O_RDWR_NOCTTY As Integer = &H102
    Private Const FIONREAD As ULong = &H541BUL
    Private Const Ident As String = "STM32_V1"
    Private Const MaxAudioCode As Integer = 23    ' Chr(19)..Chr(23): 16000..256000 blocks of 32 bytes
    Private Const Patience As Integer = 5000      ' ms of silence that end a transfer

    Private master As Integer
    Private slave As Integer
    Private linkPath As String
    Private slaveName As String
    Private ReadOnly latin1 As Encoding = Encoding.Latin1
    Private frames As New List(Of Byte())          ' the message memory, 128-byte frames (2 a message)
    Private audio As Byte() = Array.Empty(Of Byte)() ' the audio memory, as written
    Private ReadOnly signals As New List(Of PosixSignalRegistration)

    Function Main(args As String()) As Integer
        linkPath = If(args.Length > 0, args(0), "/dev/ttyUSB0")
        master = LcOpenpt(O_RDWR_NOCTTY)
        If master < 0 OrElse LcGrantpt(master) <> 0 OrElse LcUnlockpt(master) <> 0 Then Return Fail("posix_openpt/grantpt/unlockpt")
        slaveName = Marshal.PtrToStringAnsi(LcPtsname(master))
        ' The slave stays open here too, so the pty never hangs up between the program's opens.
        slave = LcOpen(slaveName, O_RDWR_NOCTTY)
        If slave < 0 Then Return Fail("open " & slaveName)
        MakeRaw(master) : MakeRaw(slave)

        Dim link As New IO.FileInfo(linkPath)
        If link.LinkTarget IsNot Nothing Then
            link.Delete()                      ' a stale link left by a killed run
        ElseIf link.Exists Then
            Return Fail(linkPath & " exists and is not a symbolic link")
        End If
        IO.File.CreateSymbolicLink(linkPath, slaveName)
        For Each s In {PosixSignal.SIGINT, PosixSignal.SIGTERM, PosixSignal.SIGHUP}
            signals.Add(PosixSignalRegistration.Create(s, Sub(c) RemoveLink()))
        Next
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(o, e) RemoveLink()
        Log(linkPath & " -> " & slaveName)
        Idle()
        Return 0
    End Function

    ' Sends "FS" every 300 ms and waits for a command: "FSVAMA" and five more characters.
    Private Sub Idle()
        Dim pending As String = ""
        Dim lastFs As Long = 0
        Do
            If Environment.TickCount64 - lastFs >= 300 Then
                ' Not while nobody reads: a closed port would pile up FS in the slave's queue.
                Dim queued As Integer = 0
                If LcIoctl(slave, FIONREAD, queued) <> 0 OrElse queued < 16 Then Send("FS")
                lastFs = Environment.TickCount64
            End If
            Dim got As Byte() = Receive(300)
            If got.Length = 0 Then Continue Do
            pending &= latin1.GetString(got)
            Dim k As Integer = pending.IndexOf("FSVAMA", StringComparison.Ordinal)
            If k < 0 Then
                pending = pending.Substring(Math.Max(0, pending.Length - 5))
            ElseIf pending.Length >= k + 11 Then
                Dim cmd As String = pending.Substring(k, 11)
                pending = ""
                Command(cmd)
                lastFs = Environment.TickCount64
            End If
        Loop
    End Sub

    Private Sub Command(cmd As String)
        Select Case cmd
            Case "FSVAMATEXTO"             ' 128-byte frames, "AC" each, until a COMOFF frame
                Send(Ident)
                Dim got As New List(Of Byte())
                Dim f As Byte()
                Do
                    f = ReceiveExact(128, Patience)
                    If f Is Nothing OrElse IsComOff(f) Then Exit Do
                    got.Add(f)
                    Send("AC")
                Loop
                frames = got
                Log(cmd & ": keeps " & frames.Count & " frames" & If(f Is Nothing, " (no COMOFF frame came)", ""))
            Case "FSVAMATREAD"             ' frame count (high byte first), then a frame per "AC"
                Send(Ident & ChrW(frames.Count \ 256) & ChrW(frames.Count Mod 256))
                Dim sent As Integer = 0
                For Each f In frames
                    Send(f)
                    sent += 1
                    If Not Acked(sent = frames.Count) Then Exit For
                Next
                Log(cmd & ": sent " & sent & " of " & frames.Count & " frames")
            Case "FSVAMAERAST"             ' "AC" when the erase starts, "AC" when done, then a COMOFF frame
                Send(Ident)
                ' The dialog discards its input 100 ms after the command; a Cancel before the
                ' first "AC" sends the COMOFF frame at once.
                If Receive(500, 128).Length > 0 Then
                    ReceiveExact(128, 2000)
                    Log(cmd & ": cancelled")
                    Return
                End If
                Send("AC")
                frames.Clear()
                Thread.Sleep(1000)
                Send("AC")
                Log(cmd & ": message memory erased" & If(ReceiveExact(128, Patience) Is Nothing, " (no COMOFF frame came)", ""))
            Case "FSVAMAVOICE"             ' 32-byte blocks, "AC" each ("ER" when full), until COMOFF (33 bytes)
                Send(Ident)
                Dim mem As New IO.MemoryStream
                Do
                    Dim b As Byte() = ReceiveExact(32, Patience)
                    If b Is Nothing Then Exit Do
                    If IsComOff(b) Then ReceiveExact(1, 300) : Exit Do
                    If mem.Length + 32 > Blocks(MaxAudioCode) * 32L Then Send("ER") : Continue Do
                    mem.Write(b, 0, 32)
                    Send("AC")
                Loop
                audio = mem.ToArray()
                Log(cmd & ": keeps " & audio.Length \ 32 & " audio blocks")
            Case "FSVAMAVREAD"             ' memory size code after the identity, then a 32-byte block per "AC"
                Dim code As Integer = 19
                While code < MaxAudioCode AndAlso Blocks(code) * 32L < audio.Length
                    code += 1
                End While
                Send(Ident & ChrW(code))
                ' The dialog reads the identity with ReadExisting 100 ms after the command, so the
                ' first block must come later or it is swallowed with the identity.
                Thread.Sleep(500)
                Dim n As Integer = Blocks(code), sent As Integer = 0
                Dim b(31) As Byte
                For k As Integer = 0 To n - 1
                    Array.Fill(b, CByte(&HFF))   ' unwritten memory reads as erased flash
                    If k * 32 < audio.Length Then Array.Copy(audio, k * 32, b, 0, Math.Min(32, audio.Length - k * 32))
                    Send(b)
                    sent += 1
                    If Not Acked(sent = n) Then Exit For
                Next
                Log(cmd & ": sent " & sent & " of " & n & " audio blocks")
            Case Else
                Send(Ident)
                Log(cmd & ": unknown command")
        End Select
    End Sub

    Private Function Blocks(code As Integer) As Integer
        Return 16000 << (code - 19)
    End Function

    Private Function IsComOff(b As Byte()) As Boolean
        Return latin1.GetString(b, 0, 6) = "COMOFF"
    End Function

    ' "AC" goes on; anything else ("CCCCC" cancels) or silence stops the transfer. The "AC" after
    ' the last frame is only waited for a moment: MSGloader.Leer calls DiscardOutBuffer right
    ' after writing it, which on a pty can throw it away.
    Private Function Acked(last As Boolean) As Boolean
        Dim r As Byte() = ReceiveExact(2, If(last, 1000, Patience))
        If r IsNot Nothing AndAlso latin1.GetString(r) = "AC" Then Return True
        Log(If(r Is Nothing, "no answer", "got """ & latin1.GetString(r) & """") & " instead of ""AC""")
        Return False
    End Function

    Private Sub Send(s As String)
        Send(latin1.GetBytes(s))
    End Sub

    Private Sub Send(b As Byte())
        Dim done As Integer = 0
        While done < b.Length
            Dim part As Byte() = If(done = 0, b, b.Skip(done).ToArray())
            Dim n As Long = LcWrite(master, part, New IntPtr(part.Length)).ToInt64()
            If n < 0 Then
                If Marshal.GetLastWin32Error() = 4 Then Continue While   ' EINTR
                Throw New IO.IOException("write: errno " & Marshal.GetLastWin32Error())
            End If
            done += CInt(n)
        End While
    End Sub

    ' What has arrived within timeoutMs (at most max bytes), or an empty array.
    Private Function Receive(timeoutMs As Integer, Optional max As Integer = 4096) As Byte()
        Dim p As New PollFd With {.Fd = master, .Events = 1}   ' POLLIN
        If LcPoll(p, 1UI, timeoutMs) <= 0 OrElse (p.REvents And 1) = 0 Then
            If (p.REvents And &H18) <> 0 Then Thread.Sleep(timeoutMs)  ' POLLHUP/POLLERR: don't spin
            Return Array.Empty(Of Byte)()
        End If
        Dim buf(max - 1) As Byte
        Dim n As Long = LcRead(master, buf, New IntPtr(max)).ToInt64()
        If n <= 0 Then Return Array.Empty(Of Byte)()
        ReDim Preserve buf(CInt(n) - 1)
        Return buf
    End Function

    ' Exactly count bytes, or Nothing if they don't come within timeoutMs.
    Private Function ReceiveExact(count As Integer, timeoutMs As Integer) As Byte()
        Dim result As New List(Of Byte)(count)
        Dim deadline As Long = Environment.TickCount64 + timeoutMs
        While result.Count < count
            Dim left As Long = deadline - Environment.TickCount64
            If left <= 0 Then Return Nothing
            result.AddRange(Receive(CInt(left), count - result.Count))
        End While
        Return result.ToArray()
    End Function

    Private Sub MakeRaw(fd As Integer)
        Dim t(255) As Byte                         ' larger than struct termios
        If LcTcgetattr(fd, t) = 0 Then
            LcCfmakeraw(t)
            LcTcsetattr(fd, 0, t)                  ' TCSANOW
        End If
    End Sub

    Private Sub RemoveLink()
        Try
            Dim link As New IO.FileInfo(linkPath)
            If link.LinkTarget = slaveName Then link.Delete()
        Catch
        End Try
    End Sub

    Private Sub Log(s As String)
        Console.WriteLine("SignController: " & s)
    End Sub

    Private Function Fail(what As String) As Integer
        Console.Error.WriteLine("SignController: " & what & " failed (errno " & Marshal.GetLastWin32Error() & ")")
        Return 1
    End Function
End Module
