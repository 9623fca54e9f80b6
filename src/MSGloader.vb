Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Form that turns a file of serialized messages into 128-byte frames, sends them to a serial
''' device or writes them to a raw file, reads messages back from the device, or erases it. A
''' timer-driven background scan picks the port and enables the device buttons between operations.
''' </summary>
Public Class MSGloader
    ''' <summary>
    ''' Path of the file last loaded by Button1. Grabar and Grabar_Fichero do nothing unless this
    ''' file still exists.
    ''' </summary>
    Dim Archivo As String = ""
    ''' <summary>
    ''' Port name found by the background scan. It is cleared at the start of every scan and stays
    ''' empty when no device answered.
    ''' </summary>
    Dim PuertoSerie As String = ""
    Dim DatosStr() As Byte
    ''' <summary>
    ''' Set by a click on a button whose tooltip reads "Cancel". The send, read and erase loops poll
    ''' it while pumping messages with Application.DoEvents.
    ''' </summary>
    Dim Cancel_All As Boolean = False
    Dim Fichero_Leido As Boolean = False
    ''' <summary>
    ''' Button5's tooltip, kept apart from Tip_Inicial because FinGrabar restores Tip_Inicial onto
    ''' Button2.
    ''' </summary>
    Dim Tip_Inicialv As String = ""
    Dim Tip_Inicial As String = ""
    ''' <summary>
    ''' Temporary file next to the executable, where Leer serializes what it read; FinLeer copies it
    ''' to the file the user picks.
    ''' </summary>
    Dim Filtmp As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\temp1.tmp"
    ''' <summary>
    ''' Messages deserialized by Button1. Their count sets how many frames of DatosStr are sent or
    ''' written.
    ''' </summary>
    Dim MSGS() As Editor.Mensaje

    ''' <summary>
    ''' Maps each character to one byte. Code points 0-255 pass through and 256-511 drop by 256,
    ''' undoing ASCII8Decoding's shift; for example, ChrW(266) gives 10. A code point above 511
    ''' stays above 255, and the Byte assignment throws.
    ''' </summary>
    Private Function ASCII8Encoding(ByVal tmp As String) As Byte()
        Dim out(0 To tmp.Length - 1) As Byte
        Dim tmpIn As Integer
        For i As Integer = 0 To tmp.Length - 1
            tmpIn = AscW(tmp(i))
            If tmpIn > 255 Then tmpIn -= 256
            out(i) = tmpIn
        Next
        Return out
    End Function
    ''' <summary>
    ''' Decodes up to count bytes starting at init. Bytes 1-31 become characters 257-287, and bytes
    ''' 32-255 keep their code point. A 0 byte ends the text with ChrW(1) appended as an end marker,
    ''' which Leer looks for.
    ''' </summary>
    Private Function ASCII8Decoding(ByRef Arr As Byte(), ByVal init As Integer, ByVal count As Integer) As String
        Dim out As String = ""
        Dim tmp As Integer
        For i As Integer = init To init + (count - 1)
            tmp = Arr(i)
            If tmp < 32 And tmp <> 0 Then tmp += 256
            If tmp = 0 Then
                tmp = 1
                out &= Convert.ToChar(tmp)
                Exit For
            End If
            out &= ChrW(tmp)
        Next
        Return out
    End Function
    ''' <summary>
    ''' Loads the chosen file with BinaryFormatter, with types resolved through MensajeBinder, and
    ''' builds DatosStr from it. Nothing is sent until Button2 or Button5 is clicked.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FD As New OpenFileDialog
        Dim checkSum As Double = 0
        Try
            With FD
                .Filter = "All SmartSign   (*.SS2, *.SS3, *.SS4, *.SS5, *.SS6, *.SS7)|*.ss*|NORRATRA900 WE   (*.SS2)|*.SS2|NORRATRA900 NL   (*.SS3)|*.SS3|NORRATRA900 RU-PL   (*.SS4)|*.SS4|NORRATRA700 WE   (*.SS5)|*.SS5|NORRATRA700 NL   (*.SS6)|*.SS6|NORRATRA700 RU-PL   (*.SS7)|*.SS7"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    If IO.File.Exists(.FileName) Then
                        Stat.Text = String1.Text
                        Me.Refresh()
                        Archivo = .FileName
                        Dim stream As New IO.FileStream(Archivo, IO.FileMode.Open)
                        Dim formatter As New BinaryFormatter
                        formatter.Binder = New Editor.MensajeBinder
                        Try
                            MSGS = CType(formatter.Deserialize(stream), Editor.Mensaje())
                        Finally
                            stream.Close()
                        End Try
                        ProgressBar.Value = 0
                        ProgressBar.Maximum = MSGS.Length * 2
                        Dim counter As Integer = 0
                        Dim Bytes(128) As Byte
                        Dim Cadena As String = ""
                        For i As Integer = 0 To MSGS.Length - 1
                            ' A message with no title is filled as blank: title " ", 16 lines of
                            ' ten spaces, scroll mode 2 and both speeds from the VESTATICO
                            ' setting. This way such a message still yields two full frames.
                            If MSGS(i).Titulo = Nothing Then
                                MSGS(i).Titulo = " "
                                ReDim MSGS(i).Lines(15)
                                For j As Integer = 0 To 15
                                    MSGS(i).Lines(j) = "          "
                                Next
                                MSGS(i).MScroll = 2
                                MSGS(i).Velocidad = My.Settings.VESTATICO
                                MSGS(i).VelocidadF = My.Settings.VESTATICO
                            End If
                            ' The title is padded to at least 20 characters so the lines start at
                            ' offset 20; a longer title shifts everything after it.
                            Cadena = MSGS(i).Titulo
                            For j As Integer = Cadena.Length To 19
                                Cadena &= " "
                            Next
                            For j As Integer = 0 To 7
                                If j > MSGS(i).Lines.Length - 1 Then Exit For
                                If MSGS(i).Lines(j) Is Nothing Then Exit For
                                Cadena &= MSGS(i).Lines(j).Replace(ChrW(1), vbNullChar)
                                For k As Integer = MSGS(i).Lines(j).Length To 9
                                    Cadena &= " "
                                Next
                            Next
                            Bytes = ASCII8Encoding(Cadena)
                            ' Resizes to 129 bytes, of which only 0-127 are copied out. If Cadena
                            ' is shorter than 100, the next loop zeroes the gap up to byte 99.
                            ReDim Preserve Bytes(128)
                            For j As Integer = Cadena.Length To 99
                                Bytes(j) = &H0
                            Next
                            ' Bytes 100-102 hold the display settings of the first half. Bytes
                            ' 103-125 are &HFF padding, and 126-127 hold the checksum.
                            Bytes(100) = MSGS(i).MScroll
                            Bytes(101) = MSGS(i).Velocidad
                            Bytes(102) = MSGS(i).Brillo
                            For j As Integer = 103 To 127
                                Bytes(j) = &HFF
                            Next
                            ' checkSum is declared once per load and never cleared, so the sum
                            ' stored in each frame also includes bytes 0-125 of every earlier
                            ' frame.
                            For j As Integer = 0 To 125
                                checkSum += Bytes(j)
                            Next
                            ' Stores the last four hex digits, high byte first. A sum of 4660
                            ' gives "1234", so &H12 and &H34; a sum of &H12345 gives "12345" and
                            ' keeps "23" and "45". Shorter hex strings are first zero-padded to
                            ' four digits.
                            Dim CheckHexa As String = Hex(checkSum)
                            For j As Integer = CheckHexa.Length To 3
                                CheckHexa = "0" & CheckHexa
                            Next
                            Bytes(126) = CByte("&H" & Mid(CheckHexa, CheckHexa.Length - 3, 2))
                            Bytes(127) = CByte("&H" & Mid(CheckHexa, CheckHexa.Length - 1, 2))
                            ' Grows DatosStr to hold frame number counter; ReDim Preserve keeps
                            ' the frames already copied.
                            ReDim Preserve DatosStr((counter + 1) * 128)
                            Buffer.BlockCopy(Bytes, 0, DatosStr, counter * 128, 128)
                            counter += 1
                            Cadena = MSGS(i).Titulo
                            For j As Integer = Cadena.Length To 19
                                Cadena &= " "
                            Next
                            For j As Integer = 8 To 15
                                If j > MSGS(i).Lines.Length - 1 Then Exit For
                                If MSGS(i).Lines(j) Is Nothing Then Exit For
                                Cadena &= MSGS(i).Lines(j).Replace(ChrW(1), vbNullChar)
                                For k As Integer = MSGS(i).Lines(j).Length To 9
                                    Cadena &= " "
                                Next
                            Next
                            Bytes = ASCII8Encoding(Cadena)
                            ReDim Preserve Bytes(128)
                            For j As Integer = Cadena.Length To 99
                                Bytes(j) = &H0
                            Next
                            Bytes(100) = MSGS(i).MScrollF
                            Bytes(101) = MSGS(i).VelocidadF
                            Bytes(102) = MSGS(i).BrilloF
                            For j As Integer = 103 To 127
                                Bytes(j) = &HFF
                            Next
                            For j As Integer = 0 To 125
                                checkSum += Bytes(j)
                            Next
                            CheckHexa = Hex(checkSum)
                            For j As Integer = CheckHexa.Length To 3
                                CheckHexa = "0" & CheckHexa
                            Next
                            Bytes(126) = CByte("&H" & Mid(CheckHexa, CheckHexa.Length - 3, 2))
                            Bytes(127) = CByte("&H" & Mid(CheckHexa, CheckHexa.Length - 1, 2))
                            ReDim Preserve DatosStr((counter + 2) * 128)
                            Buffer.BlockCopy(Bytes, 0, DatosStr, counter * 128, 128)
                            counter += 1
                        Next
                        Stat.Text = String2.Text
                        Me.Refresh()
                        TextBox1.Text = Archivo
                    Else
                        MsgBox(String3.Text, MsgBoxStyle.Critical)
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the loaded frames to the device. When the tooltip reads "Cancel", an operation is
    ''' already running and the click only raises Cancel_All.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If ToolTip1.GetToolTip(Button2) = "Cancel" Then
                Me.Cancel_All = True
            Else
                Cancel_All = False
                If TextBox1.Text <> "" Then
                    If IO.File.Exists(TextBox1.Text) Then
                        Timer1.Enabled = False
                        Stat.Text = String4.Text
                        Me.Refresh()
                        ' Waits for any running port scan to finish so it no longer holds the
                        ' serial port. Timer1 stays off, so no new scan starts until FinGrabar.
                        While BkgWorker1.IsBusy
                            Application.DoEvents()
                        End While
                        Timer1.Enabled = False
                        Tip_Inicial = ToolTip1.GetToolTip(Button2)
                        ' The "Cancel" tooltip is the state flag checked at the top of this
                        ' handler; Tip_Inicial keeps the old text for FinGrabar.
                        ToolTip1.SetToolTip(Button2, "Cancel")
                        Button2.Image = ImageList2.Images(0)
                        Button3.Enabled = False
                        Button1.Enabled = False
                        Button4.Enabled = False
                        Button5.Enabled = False
                        Call Grabar()
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. It does a handshake, then sends one 128-byte frame per step and
    ''' awaits an "AC" reply after each, then sends a closing frame. Application.DoEvents in the
    ''' wait lets a Cancel click set Cancel_All, and FinGrabar runs on every exit path through
    ''' Finally.
    ''' </summary>
    Private Function Grabar() As Boolean
        Try
            If IO.File.Exists(Archivo) Then
                Dim Temp As String = ""
                Dim BytesOut(0 To 128) As Byte
                Dim Inbuffer(0 To 128) As Byte
                ' Fixed six-byte end frame, zero-filled to 128 bytes. It is sent after the last
                ' frame or on cancel.
                BytesOut(0) = &H43
                BytesOut(1) = &H4F
                BytesOut(2) = &H4D
                BytesOut(3) = &H4F
                BytesOut(4) = &H46
                BytesOut(5) = &H46
                If SerialPort.IsOpen Then SerialPort.Close()
                SerialPort.PortName = PuertoSerie
                SerialPort.Open()
                SerialPort.DiscardInBuffer()
                ' Command string that opens an upload. After 100 ms, the reply must hold at least
                ' 8 bytes, and its first 8 must contain the version marker. All waiting bytes are
                ' read into a 129-byte buffer, so a longer reply throws and ends in the Catch.
                SerialPort.Write("FSVAMATEXTO")
                System.Threading.Thread.Sleep(100)
                If SerialPort.BytesToRead >= 8 Then
                    SerialPort.Read(Inbuffer, 0, SerialPort.BytesToRead)
                    Temp = System.Text.Encoding.ASCII.GetString(Inbuffer, 0, 8)
                    ' On a failed handshake, the device buttons stay disabled until a later scan
                    ' reports the port again.
                    If Temp.Contains("STM32_V") = False Then
                        SerialPort.Close()
                        Stat.Text = "Com Error"
                        Me.Refresh()
                        Button2.Enabled = False
                        Button3.Enabled = False
                        Button4.Enabled = False
                        Exit Function
                    End If
                Else
                    SerialPort.Close()
                    Stat.Text = "Com Error"
                    Me.Refresh()
                    Button2.Enabled = False
                    Button3.Enabled = False
                    Button4.Enabled = False
                    Exit Function
                End If
                SerialPort.DiscardInBuffer()
                Stat.Text = String5.Text
                Me.Refresh()
                ProgressBar.Maximum = MSGS.Length * 2
                ' Sends frame i-1 of DatosStr. Counting from 1 makes ProgressBar.Value end at
                ' MSGS.Length * 2.
                For i As Long = 1 To MSGS.Length * 2
                    SerialPort.Write(DatosStr, (i - 1) * 128, 128)
                    Temp = ""
                    ' Reply text accumulates until it equals exactly "AC". There is no timeout,
                    ' and Cancel_All is checked only while fewer than two bytes are waiting.
                    While Temp <> "AC"
                        If SerialPort.BytesToRead > 1 Then
                            Temp &= SerialPort.ReadExisting()
                        Else
                            If Cancel_All = True Then
                                Stat.Text = String18.Text
                                Me.Refresh()
                                GoTo out
                            End If
                        End If
                        Application.DoEvents()
                    End While
                    ProgressBar.Value = i
                Next
' Reached after the last frame or on cancel; the end frame is sent in both cases.
out:            SerialPort.Write(BytesOut, 0, 128)
                SerialPort.DiscardInBuffer()
                SerialPort.DiscardOutBuffer()
                SerialPort.Close()
                ' After a cancel, the status keeps the cancel message set inside the loop.
                If Cancel_All = False Then Stat.Text = String6.Text
                Me.Refresh()
            End If
        Catch ex As Exception
            If SerialPort.IsOpen Then SerialPort.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally

            FinGrabar()
        End Try
    End Function
    ''' <summary>
    ''' Restores the idle UI after an upload or file write. Button2-4 stay disabled until the
    ''' restarted Timer1 scan finds the device and ProgressChanged enables them again.
    ''' </summary>
    Private Function FinGrabar() As Boolean
        Button2.Image = ImageList2.Images(2)
        ToolTip1.SetToolTip(Button2, Tip_Inicial)
        Button4.Enabled = False
        Button3.Enabled = False
        Button2.Enabled = False
        Button1.Enabled = True
        Button5.Enabled = True
        Timer1.Enabled = True
    End Function
    ''' <summary>
    ''' Reads the device's messages into the temp file, using the same Cancel-tooltip pattern as
    ''' Button2_Click. TextBox1 is cleared so the loaded file's path is not taken as the result.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            If ToolTip1.GetToolTip(Button3) = "Cancel" Then
                Me.Cancel_All = True
            Else
                Me.TextBox1.Text = ""
                Cancel_All = False
                Timer1.Enabled = False
                Stat.Text = String15.Text
                Me.Refresh()
                While BkgWorker1.IsBusy
                    Application.DoEvents()
                End While
                Timer1.Enabled = False
                Tip_Inicial = ToolTip1.GetToolTip(Button3)
                ToolTip1.SetToolTip(Button3, "Cancel")
                Button3.Image = ImageList2.Images(0)
                Button2.Enabled = False
                Button1.Enabled = False
                Button4.Enabled = False
                Button5.Enabled = False
                Call Leer()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Does a handshake, then reads two 128-byte frames per message, acknowledging each with "AC".
    ''' It decodes them into Mensaje values and finally serializes them into Filtmp. The status ends
    ''' as String19 only on full success, which is how FinLeer decides whether to offer saving.
    ''' </summary>
    Private Function Leer() As Boolean
        Dim OutFile As IO.FileStream = Nothing
        Try
            ' FileMode.Create truncates the temp file at once, so a handshake failure leaves it
            ' empty. FinLeer does not copy it in that case, because the status is not String19.
            OutFile = New IO.FileStream(Filtmp, IO.FileMode.Create, IO.FileAccess.Write)
            Dim formatter As New BinaryFormatter
            Dim ComOff As Boolean = False
            ' Holds frame A at bytes 0-127 and frame B at 128-255.
            Dim Inbuffer(0 To 256) As Byte
            Dim Version As String = ""
            Dim Numreads As Integer = 0
            Dim counter As Double = 0
            Dim readbyte As String = ""
            ' The messages read; MSGS keeps the ones loaded with Button1, whose frames Grabar sends
            Dim MSGS() As Editor.Mensaje
            If SerialPort.IsOpen Then SerialPort.Close()
            SerialPort.PortName = PuertoSerie
            SerialPort.Open()
            SerialPort.DiscardInBuffer()
            ' After 200 ms, the reply must hold at least 10 bytes: an 8-byte version text and then
            ' the frame count, high byte first. For example, bytes &H00 and &H0A give Numreads 10,
            ' which is five messages, and the loop below runs counter from 0 to 4.
            SerialPort.Write("FSVAMATREAD")
            System.Threading.Thread.Sleep(200)
            If SerialPort.BytesToRead >= 10 Then
                SerialPort.Read(Inbuffer, 0, 10)
                Version = System.Text.Encoding.ASCII.GetString(Inbuffer, 0, 8)
                If Version.Contains("STM32_V") = False Then
                    SerialPort.Close()
                    Stat.Text = "Com Error"
                    Me.Refresh()
                    Exit Function
                End If
                Numreads = Inbuffer(8) * 256 + Inbuffer(9)
                ' Converts a Double to Integer: (10 - 1) / 2 = 4.5 rounds to 4, matching the last
                ' counter value.
                ProgressBar.Maximum = (Numreads - 1) / 2
            Else
                SerialPort.Close()
                Stat.Text = "Com Error"
                Me.Refresh()
                Exit Function
            End If
            ' Starts with an empty array, so a device with no messages serializes zero entries.
            ReDim MSGS(-1)
            Stat.Text = String12.Text
            Me.Refresh()
            Dim cancelTiming As Date
            Dim num As Long = 0
            For counter = 0 To Numreads / 2 - 1
                ' Each frame gets up to 20 seconds. A timeout sets ComOff, and a Cancel click
                ' sends "CCCCC" to the device; both skip straight to closing the port and saving
                ' what was read so far.
                cancelTiming = Date.Now.AddSeconds(20)
                While SerialPort.BytesToRead < 128
                    Application.DoEvents()
                    If Date.Now >= cancelTiming Then
                        ComOff = True
                        Stat.Text = String17.Text
                        Me.Refresh()
                        GoTo out
                    ElseIf Cancel_All = True Then
                        Stat.Text = String18.Text
                        Me.Refresh()
                        SerialPort.Write("CCCCC")
                        GoTo out
                    End If
                End While
                SerialPort.Read(Inbuffer, 0, 128)
                ' Decodes the first 20 bytes, the title field, as ASCII, so bytes above 127 come
                ' out as '?'. A title containing "COMOFF" ends the listing early.
                readbyte = System.Text.Encoding.ASCII.GetString(Inbuffer, 0, 20)
                If readbyte.Contains("COMOFF") Then
                    ProgressBar.Value = ProgressBar.Maximum
                    Exit For
                Else
                    ' Acknowledges frame A so the device sends frame B.
                    SerialPort.Write("AC")
                End If
                cancelTiming = Date.Now.AddSeconds(20)
                While SerialPort.BytesToRead < 128
                    Application.DoEvents()
                    If Date.Now >= cancelTiming Then
                        ComOff = True
                        Stat.Text = String17.Text
                        Me.Refresh()
                        GoTo out
                    ElseIf Cancel_All = True Then
                        Stat.Text = String18.Text
                        Me.Refresh()
                        SerialPort.Write("CCCCC")
                        GoTo out
                    End If
                End While
                ' Frame B goes into the upper half of the buffer so both frames can be decoded
                ' from it.
                SerialPort.Read(Inbuffer, 128, 128)
                readbyte = System.Text.Encoding.ASCII.GetString(Inbuffer, 0, 20)
                If readbyte.Contains("COMOFF") Then
                    ProgressBar.Value = ProgressBar.Maximum
                    Exit For
                End If

                ' Grows the array by one message; num counts the messages actually decoded.
                ReDim Preserve MSGS(num)
                'Parte A
                MSGS(num).Titulo = readbyte
                For i As Long = 0 To 7
                    ' A line whose first byte is &HFF is padding and ends that frame's lines. A
                    ' line that ran into a 0 byte carries ChrW(1) from ASCII8Decoding and is the
                    ' last line of frame A.
                    If Inbuffer(i * 10 + 20) = &HFF Then
                        Exit For
                    Else
                        ReDim Preserve MSGS(num).Lines(i)
                        MSGS(num).Lines(i) = ASCII8Decoding(Inbuffer, i * 10 + 20, 10)
                        If MSGS(num).Lines(i).Contains(ChrW(1)) Then
                            Exit For
                        End If
                    End If
                Next
                MSGS(num).MScroll = Inbuffer(100)
                MSGS(num).Velocidad = Inbuffer(101)
                MSGS(num).Brillo = Inbuffer(102)
                'Parte B
                For i As Long = 0 To 7
                    If Inbuffer(i * 10 + 20 + 128) = &HFF Then
                        Exit For
                    Else
                        ' Frame B lines land at indexes 8-15. If frame A stopped early, ReDim to i
                        ' + 8 leaves the skipped indexes Nothing, and Button1's loader stops at
                        ' the first Nothing.
                        ReDim Preserve MSGS(num).Lines(i + 8)
                        MSGS(num).Lines(i + 8) = ASCII8Decoding(Inbuffer, i * 10 + 20 + 128, 10)
                    End If
                Next
                ' Offsets 228-230 are offsets 100-102 of frame B.
                MSGS(num).MScrollF = Inbuffer(228)
                MSGS(num).VelocidadF = Inbuffer(229)
                MSGS(num).BrilloF = Inbuffer(230)
                'Fin
                ProgressBar.Value = counter
                ' Acknowledges frame B so the device sends the next message.
                SerialPort.Write("AC")
                num += 1
            Next
' Every exit from the loop, including timeout and cancel, saves the messages decoded so far.
out:        SerialPort.DiscardInBuffer()
            SerialPort.DiscardOutBuffer()
            SerialPort.Close()
            formatter.Serialize(OutFile, MSGS)
            OutFile.Close()
            If ComOff = False And Cancel_All = False Then
                Stat.Text = String19.Text
                Me.Refresh()
            End If
        Catch ex As Exception
            If SerialPort.IsOpen Then SerialPort.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            If OutFile IsNot Nothing Then OutFile.Close()
            FinLeer()
        End Try
    End Function
    ''' <summary>
    ''' Offers to save the temp file only when Leer's status shows success (String19), replacing any
    ''' existing target file. It then restores the idle UI the way FinGrabar does, but for Button3.
    ''' </summary>
    Private Function FinLeer() As Boolean
        Try
            If Stat.Text = String19.Text Then
                Fichero_Leido = True
                Dim SAVEFD As New SaveFileDialog
                With SAVEFD
                    .Filter = "Archivos Mensajes SmartSign2 (*.ss2)|*.ss2"
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        If IO.File.Exists(Filtmp) Then
                            If IO.File.Exists(.FileName) Then IO.File.Delete(.FileName)
                            IO.File.Copy(Filtmp, .FileName)
                            Me.TextBox1.Text = .FileName
                        Else
                            MsgBox(String20.Text, MsgBoxStyle.Critical)
                        End If
                    Else
                        ' A cancelled save dialog leaves String21's text in TextBox1. Button2 and
                        ' Button5 check that text with IO.File.Exists before acting.
                        TextBox1.Text = String21.Text
                    End If
                End With
            End If
            Button3.Image = ImageList2.Images(1)
            ToolTip1.SetToolTip(Button3, Tip_Inicial)
            Button4.Enabled = False
            Button3.Enabled = False
            Button2.Enabled = False
            Button1.Enabled = True
            Button5.Enabled = True
            Timer1.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function
    ''' <summary>
    ''' Erases the device after a Yes/No confirmation, using the same Cancel-tooltip pattern as
    ''' Button2_Click.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            If ToolTip1.GetToolTip(Button4) = "Cancel" Then
                Me.Cancel_All = True
            Else
                Dim Respuesta As DialogResult = MsgBox(String13.Text, MsgBoxStyle.YesNo)
                If Respuesta = Windows.Forms.DialogResult.Yes Then
                    Cancel_All = False
                    Timer1.Enabled = False
                    Stat.Text = String15.Text
                    Me.Refresh()
                    While BkgWorker1.IsBusy
                        Application.DoEvents()
                    End While
                    Timer1.Enabled = False
                    Tip_Inicial = ToolTip1.GetToolTip(Button4)
                    ToolTip1.SetToolTip(Button4, "Cancel")
                    Button4.Image = ImageList2.Images(0)
                    Button3.Enabled = False
                    Button1.Enabled = False
                    Button2.Enabled = False
                    Button5.Enabled = False
                    Call Borrar()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Does a handshake with the erase command, then waits for a first "AC" while Cancel_All can
    ''' interrupt. It then switches the progress bar to marquee and waits for a second "AC". The end
    ''' frame is sent on every path that does not throw.
    ''' </summary>
    Private Function Borrar() As Boolean
        Dim Temp As String = ""
        Dim BytesOut(0 To 128) As Byte
        Try
            If SerialPort.IsOpen Then SerialPort.Close()
            SerialPort.PortName = PuertoSerie
            SerialPort.Open()
            SerialPort.DiscardInBuffer()
            SerialPort.Write("FSVAMAERAST")
            System.Threading.Thread.Sleep(100)
            If SerialPort.BytesToRead >= 8 Then
                ' Unlike Grabar, reads the whole reply as text, so the marker may appear anywhere
                ' in it.
                Temp = SerialPort.ReadExisting()
                If Temp.Contains("STM32_V") = False Then
                    SerialPort.Close()
                    Stat.Text = "Com Error"
                    Me.Refresh()
                    Button2.Enabled = False
                    Button3.Enabled = False
                    Button4.Enabled = False
                    Exit Function
                End If
            Else
                SerialPort.Close()
                Stat.Text = "Com Error"
                Me.Refresh()
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                Exit Function
            End If
            SerialPort.DiscardInBuffer()
            Stat.Text = String22.Text
            Me.Refresh()
            Dim TMP1 As String = ""
            While TMP1 <> "AC"
                If SerialPort.BytesToRead > 1 Then
                    TMP1 &= SerialPort.ReadExisting()
                Else
                    If Cancel_All = True Then
                        Stat.Text = String18.Text
                        Me.Refresh()
                        GoTo out
                    End If
                End If
                Application.DoEvents()
            End While
            Stat.Text = String10.Text
            ProgressBar.Style = ProgressBarStyle.Marquee
            ProgressBar.MarqueeAnimationSpeed = 50
            Button4.Enabled = False
            Me.Refresh()
            TMP1 = ""
            ' This second wait has no cancel check and no timeout, and Button4 stays disabled for
            ' its duration.
            While TMP1 <> "AC"
                If SerialPort.BytesToRead > 1 Then
                    TMP1 &= SerialPort.ReadExisting()
                End If
                Application.DoEvents()
            End While
' A cancel jumps here, so the end frame is sent even when the first wait was interrupted.
out:        BytesOut(0) = &H43
            BytesOut(1) = &H4F
            BytesOut(2) = &H4D
            BytesOut(3) = &H4F
            BytesOut(4) = &H46
            BytesOut(5) = &H46
            SerialPort.Write(BytesOut, 0, 128)
            SerialPort.DiscardInBuffer()
            SerialPort.DiscardOutBuffer()
            SerialPort.Close()
            If Cancel_All = False Then Stat.Text = String11.Text
            Me.Refresh()
        Catch ex As Exception
            If SerialPort.IsOpen Then SerialPort.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            FinBorrar()
        End Try
    End Function
    ''' <summary>
    ''' Besides restoring the idle UI, switches the progress bar back from marquee to blocks.
    ''' </summary>
    Private Function FinBorrar() As Boolean
        Try
            ProgressBar.Style = ProgressBarStyle.Blocks
            Button4.Image = ImageList2.Images(3)
            ToolTip1.SetToolTip(Button4, Tip_Inicial)
            Button4.Enabled = False
            Button3.Enabled = False
            Button2.Enabled = False
            Button1.Enabled = True
            Button5.Enabled = True
            Timer1.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function
    ''' <summary>
    ''' Scans run one at a time: the timer is off while BkgWorker1 works, and RunWorkerCompleted
    ''' switches it back on. The scan therefore repeats for as long as the form is idle.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        BkgWorker1.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Runs on a worker thread, so form controls are touched only through BeginInvoke and
    ''' ReportProgress.
    ''' </summary>
    Private Sub BkgWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BkgWorker1.DoWork
        Try
            Dim TMP As String = ""
            Dim puertos() As String = IO.Ports.SerialPort.GetPortNames
            PuertoSerie = ""
            ' Tries ports from the last name returned to the first. The first port that, within
            ' one second of opening, delivers at least two bytes containing "FS" is chosen.
            For i As Integer = puertos.Length - 1 To 0 Step -1
                SerialPort.PortName = puertos(i)
                Try
                    If SerialPort.IsOpen = False Then SerialPort.Open()
                    System.Threading.Thread.Sleep(1000)
                    If SerialPort.BytesToRead >= 2 Then
                        TMP = SerialPort.ReadExisting()
                        If TMP.Contains("FS") Then
                            ' ReportProgress(1) enables Button2-4 on the UI thread, and
                            ' ReportProgress(0) disables them.
                            BkgWorker1.ReportProgress(1)
                            PuertoSerie = puertos(i)
                            SerialPort.Close()
                            BeginInvoke(New MethodInvoker(Sub() Stat.Text = String7.Text))
                            Exit For
                        Else
                            PuertoSerie = ""
                        End If
                    End If
                    SerialPort.Close()
                Catch ex As Exception
                    PuertoSerie = ""
                End Try
            Next
            If PuertoSerie = "" Then
                BkgWorker1.ReportProgress(0)
                BeginInvoke(New MethodInvoker(Sub() Stat.Text = String8.Text))
            End If
        Catch ex As Exception
            If SerialPort.IsOpen Then SerialPort.Close()
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub BkgWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BkgWorker1.ProgressChanged
        If e.ProgressPercentage = 1 Then
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
        ElseIf e.ProgressPercentage = 0 Then
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
        End If
    End Sub
    Private Sub BkgWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BkgWorker1.RunWorkerCompleted
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Waits for any running scan to end before closing the port. DoWork does not read a
    ''' cancellation flag, so it finishes its current pass over the ports, up to about a second per
    ''' port.
    ''' </summary>
    Private Sub MSGloader_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            BkgWorker1.CancelAsync()
            While BkgWorker1.IsBusy
                Application.DoEvents()
            End While
            If SerialPort.IsOpen Then SerialPort.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes the loaded frames to a file chosen by the user, with the same setup as Button2_Click
    ''' and FinGrabar's cleanup.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If ToolTip1.GetToolTip(Button5) = "Cancel" Then
                Me.Cancel_All = True
            Else
                Cancel_All = False
                If TextBox1.Text <> "" Then
                    If IO.File.Exists(TextBox1.Text) Then
                        Timer1.Enabled = False
                        Stat.Text = String4.Text
                        Me.Refresh()
                        While BkgWorker1.IsBusy
                            Application.DoEvents()
                        End While
                        Timer1.Enabled = False
                        Tip_Inicialv = ToolTip1.GetToolTip(Button5)
                        ToolTip1.SetToolTip(Button5, "Cancel")
                        Button2.Image = ImageList2.Images(0)
                        Button3.Enabled = False
                        Button1.Enabled = False
                        Button4.Enabled = False
                        Button5.Enabled = False
                        Call Grabar_Fichero()
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Writes DatosStr frame by frame, 128 bytes each, as raw bytes rather than a serialized array,
    ''' so the output has the device's frame layout. FinGrabar restores Button2's tooltip, so
    ''' Button5's tooltip is restored separately afterwards.
    ''' </summary>
    Private Function Grabar_Fichero() As Boolean
        Try
            If IO.File.Exists(Archivo) Then
                Stat.Text = String5.Text
                Me.Refresh()
                Dim SAVEFD As New SaveFileDialog
                SAVEFD.Filter = "All SmartSign   (*.SS2, *.SS3, *.SS4, *.SS5, *.SS6, *.SS8, *.SS9, *.SS10)|*.ss*|NORRATRA900 WE   (*.SS2)|*.SS2|NORRATRA900 NL   (*.SS3)|*.SS3|NORRATRA900 RU-PL   (*.SS4)|*.SS4|NORRATRA700 WE   (*.SS5)|*.SS5|NORRATRA700 NL   (*.SS6)|*.SS6|NORRATRA700 RU-PL   (*.SS7)|*.SS7|WELROVEL WE   (*.SS8)|*.SS8|WELROVEL NL   (*.SS9)|*.SS9|WELROVEL RU-PL   (*.SS10)|*.SS10"
                If SAVEFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim Bytes_OutFile As New IO.FileStream(SAVEFD.FileName, IO.FileMode.Create)
                    ProgressBar.Maximum = MSGS.Length * 2
                    For i As Long = 0 To MSGS.Length * 2 - 1
                        ' Cancel_All is checked after each write, so the frame written just before
                        ' a cancel is kept in the file.
                        Bytes_OutFile.Write(DatosStr, i * 128, 128)
                        If Cancel_All = True Then
                            Stat.Text = String18.Text
                            Me.Refresh()
                            GoTo out
                        End If
                        ProgressBar.Value = i
                        Me.Refresh()
                    Next
out:                Bytes_OutFile.Close()
                    Stat.Text = String6.Text
                    Me.Refresh()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            FinGrabar()
            ToolTip1.SetToolTip(Button5, Tip_Inicialv)
        End Try
    End Function
End Class
