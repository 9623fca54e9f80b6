' Moves a binary audio image between a .mem file and a serial device that answers with "STM32_V".
' A timer starts a background worker that probes the serial ports for a device sending "FS". The
' port it finds is kept in PuertoSerie and enables the send and read buttons. When the worker
' ends, the timer restarts it, so probing repeats while the form is idle. Button2 sends the chosen
' file in 32-byte blocks (Grabar) and Button3 reads the device into temp.tmp (Leer); both stop the
' timer and wait for the worker first, since all three use the same SerialPort. During a transfer
' the busy button's tooltip reads "Cancel", and a second click sets Cancel_All, which the transfer
' loops see because they call Application.DoEvents.
Imports System.IO.Ports
Imports System.Threading
Public Class Audio
    Dim Archivo As String = ""
    Dim PuertoSerie As String = ""
    ''' <summary>
    ''' Set to False at the start of Leer and to True by FinLeer only when the read ended with
    ''' String14 shown; Button4 copies temp.tmp only while it is True.
    ''' </summary>
    Dim Fichero_Leido As Boolean = False
    ''' <summary>
    ''' Shared cancel flag: the click handlers set it while Grabar or Leer is running, and the
    ''' transfer loops notice it because they pump messages while waiting.
    ''' </summary>
    Dim Cancel_All As Boolean = False
    ''' <summary>
    ''' Tooltip of the button that started the transfer, saved before it is replaced with "Cancel"
    ''' and restored by FinGrabar or FinLeer.
    ''' </summary>
    Dim Tip_Inicial As String = ""
    ''' <summary>
    ''' Scratch file beside the executable; Leer recreates it on every read, and Button4 and FinLeer
    ''' copy it to the chosen .mem path.
    ''' </summary>
    Dim Fil As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath) + "\temp.tmp"
    ''' <summary>
    ''' True until the first block of a send is acknowledged; then Grabar switches the progress bar
    ''' from marquee to blocks and re-enables Button2 so it can act as the cancel button.
    ''' </summary>
    Dim PrimeraTrama As Boolean = False


    ''' <summary>
    ''' Picks the .mem file to send; its length only primes the progress bar, because Grabar later
    ''' resets Maximum to the padded length.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Openfile1 As New OpenFileDialog()
        With Openfile1

            .Filter = "Archivos Audio SmartSign2 (*.mem)|*.mem"

            If (.ShowDialog(Me) = DialogResult.OK) Then
                If System.IO.File.Exists(.FileName) Then
                    Archivo = .FileName

                    Dim StreamFile As New IO.FileStream(Archivo, IO.FileMode.Open)
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = StreamFile.Length
                    StreamFile.Close()

                    TextBox1.Text = Archivo
                Else
                    MsgBox(String1.Text, MsgBoxStyle.Critical)
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Saves the last successful read. Nothing happens until FinLeer has set Fichero_Leido, and an
    ''' existing target is deleted first because File.Copy without overwrite fails when the
    ''' destination exists.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            If Fichero_Leido Then
                If System.IO.File.Exists(Fil) Then
                    Dim savefile1 As New SaveFileDialog()
                    With savefile1

                        .Filter = "Archivos Audio SmartSign2 (*.mem)|*.mem"
                        If (.ShowDialog(Me) = DialogResult.OK) Then
                            If System.IO.File.Exists(.FileName) Then
                                System.IO.File.Delete(.FileName)
                            End If
                            System.IO.File.Copy(Fil, .FileName)
                            TextBox1.Text = .FileName
                        End If
                    End With
                Else
                    MsgBox(String15.Text, MsgBoxStyle.Critical)
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub
    ''' <summary>
    ''' Button2 both starts and cancels a send, told apart by its tooltip: while a send runs the
    ''' tooltip is "Cancel", so a click only raises Cancel_All for Grabar's loops to see.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If ToolTip1.GetToolTip(Button2) = "Cancel" Then
                Cancel_All = True
            Else

                Cancel_All = False
                If TextBox1.Text <> "" Then
                    If System.IO.File.Exists(TextBox1.Text) Then
                        Timer1.Enabled = False
                        Stat.Text = String2.Text
                        Refresh()
                        ' Waits for the probing worker so Grabar does not open SerialPort while
                        ' the worker is using it; DoEvents lets the worker's ProgressChanged and
                        ' completion events run meanwhile.
                        While BkgWorker1.IsBusy
                            Application.DoEvents()
                        End While
                        ' Disabled again because the worker's RunWorkerCompleted handler
                        ' re-enables the timer while the wait above pumps messages.
                        Timer1.Enabled = False
                        Tip_Inicial = ToolTip1.GetToolTip(Button2)
                        ToolTip1.SetToolTip(Button2, "Cancel")
                        Button2.Image = ImageList1.Images(0)
                        ' Button2 is disabled too; Grabar enables it again after the first
                        ' acknowledged block.
                        Button2.Enabled = False
                        Button3.Enabled = False
                        Button1.Enabled = False
                        Button4.Enabled = False
                        Grabar()

                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Sends Archivo to the device: a handshake on PuertoSerie, then each 32-byte block must be
    ''' answered with "AC" before the next is sent. FinGrabar restores the buttons from the Finally
    ''' block on every path.
    ''' </summary>
    Private Function Grabar() As Boolean
        Dim savebtnstatus As Boolean = False
        Dim sr As System.IO.FileStream = Nothing
        Try

            If System.IO.File.Exists(Archivo) Then

                sr = New System.IO.FileStream(Archivo, IO.FileMode.Open)
                Dim reader As New System.IO.BinaryReader(sr)
                Dim dato As String = ""
                Dim dato1 As String = ""
                Dim bytes(33) As Byte

                If SerialPort.IsOpen Then
                    SerialPort.Close()
                End If
                SerialPort.PortName = PuertoSerie
                SerialPort.Open()
                SerialPort.DiscardInBuffer()
                ' Handshake: within 100 ms the device must have sent at least 8 bytes containing
                ' "STM32_V"; otherwise the port is closed and "Com Error" shown.
                SerialPort.Write("FSVAMAVOICE")
                System.Threading.Thread.Sleep(100)
                If SerialPort.BytesToRead >= 8 Then
                    dato1 = SerialPort.ReadExisting()
                    If dato1.Contains("STM32_V") = False Then
                        SerialPort.Close()
                        Stat.Text = "Com Error"
                        Refresh()
                        Return savebtnstatus
                    End If
                Else
                    SerialPort.Close()
                    Stat.Text = "Com Error"
                    Refresh()
                    Return savebtnstatus
                End If

                ' The file is read into whole 32-byte blocks: 100 bytes give 4 blocks, the last
                ' one padded with zeros.
                Dim semitramas As Integer = Math.Ceiling(sr.Length / 32)
                ' bytes starts with 34 elements and is resized to whole blocks; a 70-byte file
                ' gives 3 blocks, indexes 0..95, with 70..95 left at zero.
                ReDim Preserve bytes(semitramas * 32 - 1)

                ' Reads the whole file into the start of the array; the zero tail pads the last
                ' block.
                reader.Read(bytes, 0, sr.Length)
                ProgressBar.Maximum = bytes.Length
                Stat.Text = String3.Text

                ProgressBar.Style = ProgressBarStyle.Marquee
                ProgressBar.MarqueeAnimationSpeed = 50

                Refresh()

                PrimeraTrama = True

                ' j walks the block offsets 0, 32, 64 and so on; it is a Double, converted to the
                ' Integer offset that Write takes.
                For j As Double = 0 To bytes.Length - 1 Step 32
                    ' Waits until the previous block has left the output buffer, then drops stale
                    ' input so the reply read next belongs to this block.
                    While SerialPort.BytesToWrite > 0
                        Application.DoEvents()
                    End While

                    SerialPort.DiscardInBuffer()
                    SerialPort.Write(bytes, j, 32)
                    dato = ""
                    ' ReadExisting replaces dato on each pass, so the wait ends only when a single
                    ' read returns exactly "AC". A reply of "ER" sets Cancel_All, and Exit For
                    ' leaves both this wait and the block loop.
                    While dato <> "AC"
                        If SerialPort.BytesToRead > 1 Then

                            dato = SerialPort.ReadExisting()
                            If dato = "ER" Then
                                Stat.Text = String4.Text
                                Refresh()
                                Cancel_All = True
                                Exit For
                            End If
                        End If
                        Application.DoEvents()
                        If Cancel_All Then
                            Stat.Text = String5.Text
                            Refresh()
                            Exit For
                        End If

                    End While

                    If Cancel_All Then
                        Stat.Text = String5.Text
                        Refresh()
                        Exit For
                    End If
                    If PrimeraTrama Then
                        ProgressBar.Style = ProgressBarStyle.Blocks
                        Stat.Text = String6.Text
                        Button2.Enabled = True
                        Refresh()
                        PrimeraTrama = False
                    End If

                    ProgressBar.Value = j
                Next
                ' After the blocks, whether finished or cancelled, the first six bytes of the
                ' buffer are overwritten with fixed values and the first 33 bytes go out as a
                ' closing frame.
                bytes(0) = 67
                bytes(1) = 79
                bytes(2) = 77
                bytes(3) = 79
                bytes(4) = 70
                bytes(5) = 70

                SerialPort.Write(bytes, 0, 33)
                While SerialPort.BytesToWrite > 0
                    Application.DoEvents()
                End While

                reader.Close()
                sr.Close()
                SerialPort.DiscardInBuffer()
                SerialPort.Close()
                ' The success status String7 appears only when the send was neither cancelled nor
                ' refused with "ER".
                If Cancel_All = False Then

                    Stat.Text = String7.Text
                    Refresh()
                End If

            End If
        Catch ex As Exception
            If SerialPort.IsOpen Then
                SerialPort.Close()
            End If

            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Closes the file on the exception path as well; closing a FileStream that is already
            ' closed has no effect.
            If sr IsNot Nothing Then sr.Close()
            FinGrabar()
        End Try
    End Function


    ''' <summary>
    ''' Restores Button2's idle icon and tooltip and leaves Button2 and Button3 disabled until the
    ''' next probe's ProgressChanged enables them. Restarting the timer resumes probing.
    ''' </summary>
    Private Function FinGrabar() As Boolean
        Button2.Image = ImageList1.Images(2)
        ToolTip1.SetToolTip(Button2, Tip_Inicial)
        Button3.Enabled = False
        Button2.Enabled = False
        Button1.Enabled = True
        Button4.Enabled = True
        Timer1.Enabled = True

    End Function

    ''' <summary>
    ''' Button3 starts or cancels a read in the same way Button2 does for sends.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        If ToolTip1.GetToolTip(Button3) = "Cancel" Then
            Cancel_All = True

        Else
            Cancel_All = False
            TextBox1.Text = ""
            Timer1.Enabled = False
            Stat.Text = String11.Text
            While BkgWorker1.IsBusy
                Application.DoEvents()
            End While
            ' Disabled again because RunWorkerCompleted may have re-enabled the timer during the
            ' wait.
            Timer1.Enabled = False
            Tip_Inicial = ToolTip1.GetToolTip(Button3)
            ToolTip1.SetToolTip(Button3, "Cancel")
            Button3.Image = ImageList1.Images(0)
            ' Button3 stays enabled so that, with its "Cancel" tooltip, it can stop the read.
            Button2.Enabled = False
            Button1.Enabled = False
            Button4.Enabled = False
            Leer()
        End If

    End Sub
    ''' <summary>
    ''' Reads the device memory into temp.tmp: after the "STM32_V" handshake, a header character
    ''' selects the block count, then each 32-byte block is acknowledged with "AC". FinLeer runs
    ''' from the Finally block on every path.
    ''' </summary>
    Private Function Leer() As Boolean
        Dim sw As System.IO.FileStream = Nothing
        Try
            ' Created before the device is checked, so temp.tmp is emptied even when the read
            ' fails, and Button4 saves it only after this read succeeds.
            Fichero_Leido = False
            sw = New System.IO.FileStream(Fil, IO.FileMode.Create, IO.FileAccess.Write)
            Dim writer As New System.IO.BinaryWriter(sw)
            Dim largocabeceraok As Boolean = False
            Dim bytes(31) As Byte
            Dim header1 As String = ""
            Dim Modo As Integer = 0
            Dim Cantidad As Double = 0
            Dim i As Double = 0

                If SerialPort.IsOpen Then
                    SerialPort.Close()
                End If
                SerialPort.PortName = PuertoSerie
                SerialPort.Open()
                SerialPort.DiscardInBuffer()
                SerialPort.Write("FSVAMAVREAD")
                System.Threading.Thread.Sleep(100)
                ' This handshake needs at least 9 bytes within 100 ms.
                If SerialPort.BytesToRead >= 9 Then
                    header1 = SerialPort.ReadExisting()
                    If header1.Contains("STM32_V") = False Then
                        SerialPort.Close()
                        Stat.Text = "Com Error"
                        Refresh()
                        Return largocabeceraok
                    Else
                        ' Finds "_V" and takes the character three places after the underscore;
                        ' its code picks the number of 32-byte blocks. For example, code 21 gives
                        ' 64000 blocks, and any code outside 19..23 ends the read with "Com
                        ' Error".
                        For a As Long = 0 To header1.Length - 1
                            If header1(a) = "_" And header1(a + 1) = "V" Then
                                Modo = Asc(header1(a + 3))
                                Select Case Modo
                                    Case 19
                                        Cantidad = 16000
                                    Case 20
                                        Cantidad = 32000
                                    Case 21
                                        Cantidad = 64000
                                    Case 22
                                        Cantidad = 128000
                                    Case 23
                                        Cantidad = 256000
                                    Case Else
                                        SerialPort.Close()
                                        Stat.Text = "Com Error"
                                        Return largocabeceraok
                                End Select
                                ProgressBar.Maximum = Cantidad
                                ' bytes grows from 32 to Cantidad*32 elements; with 64000 blocks
                                ' that is 2,048,000 bytes, and with 256000 blocks it is 8,192,000.
                                ReDim Preserve bytes(Cantidad * 32 - 1)
                                Exit For

                            End If
                        Next
                    End If
                Else
                    SerialPort.Close()
                    Stat.Text = "Com Error"
                    Refresh()
                    Return largocabeceraok
                End If

                Stat.Text = String12.Text
                Refresh()
                ' For each block, waits until 32 bytes are buffered, stores them at offset i*32
                ' and answers "AC" so the device sends the next block.
                For i = 0 To Cantidad - 1
                    While SerialPort.BytesToRead < 32
                        Application.DoEvents()
                        ' On cancel the device is sent "CCCCC", and Exit For leaves both loops;
                        ' blocks not yet received stay zero in the buffer.
                        If Cancel_All Then
                            Stat.Text = String13.Text
                            SerialPort.Write("CCCCC")
                            Exit For
                        End If
                    End While
                    SerialPort.Read(bytes, i * 32, 32)

                    ProgressBar.Value = i
                    SerialPort.Write("AC")

                Next

                SerialPort.DiscardInBuffer()
                SerialPort.Close()
                ' The whole buffer is written even after a cancel, so temp.tmp gets Cantidad*32
                ' bytes whenever this line is reached.
                writer.Write(bytes)

                writer.Close()
                sw.Close()

                ' largocabeceraok is never set True in the shown code, so String14 is shown
                ' whenever the read was not cancelled; FinLeer treats that text as the success
                ' signal.
                If Not largocabeceraok And Not Cancel_All Then
                    Stat.Text = String14.Text
                    Refresh()
                End If

        Catch ex As Exception
            If SerialPort.IsOpen Then
                SerialPort.Close()
            End If

            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            If sw IsNot Nothing Then sw.Close()
            FinLeer()

        End Try

    End Function

    ''' <summary>
    ''' Runs after every Leer. Only when Stat shows String14 does it mark the read as done and offer
    ''' to save temp.tmp, and declining the dialog puts String16 in TextBox1. The Finally block
    ''' restores Button3 and the timer whatever happened.
    ''' </summary>
    Private Function FinLeer() As Boolean

        Try
            If Stat.Text = String14.Text Then
                Fichero_Leido = True

                Dim savefile1 As New SaveFileDialog()
                With savefile1

                    .Filter = "Archivos Audio SmartSign2 (*.mem)|*.mem"
                    If (.ShowDialog(Me) = DialogResult.OK) Then
                        If System.IO.File.Exists(Fil) Then
                            If System.IO.File.Exists(.FileName) Then
                                System.IO.File.Delete(.FileName)
                            End If
                            System.IO.File.Copy(Fil, .FileName)
                            TextBox1.Text = .FileName
                        Else
                            MsgBox(String15.Text, MsgBoxStyle.Critical)
                        End If
                    Else
                        TextBox1.Text = String16.Text
                    End If
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            Button3.Image = ImageList1.Images(1)
            ToolTip1.SetToolTip(Button3, Tip_Inicial)
            Button3.Enabled = False
            Button2.Enabled = False
            Button1.Enabled = True
            Button4.Enabled = True
            Timer1.Enabled = True


        End Try
    End Function

    ''' <summary>
    ''' Stops itself before starting the worker, because RunWorkerAsync throws if a scan is still
    ''' running; RunWorkerCompleted restarts it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        BkgWorker1.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Scans ports from the last name to the first, opening each and waiting one second for
    ''' unsolicited input; the first port whose buffered text contains "FS" becomes PuertoSerie. It
    ''' runs on a worker thread, so the status label is set through BeginInvoke and the button
    ''' states through ReportProgress.
    ''' </summary>
    Private Sub BkgWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BkgWorker1.DoWork
        Dim arraySerialPorts() As String
        Dim dato As String
        arraySerialPorts = System.IO.Ports.SerialPort.GetPortNames()
        PuertoSerie = ""
        For i As Integer = arraySerialPorts.Length - 1 To 0 Step -1
            SerialPort.PortName = arraySerialPorts(i)
            Try
                SerialPort.Open()

                Thread.Sleep(1000)
                If SerialPort.BytesToRead >= 2 Then
                    dato = SerialPort.ReadExisting()
                    If dato.Contains("FS") Then
                        BkgWorker1.ReportProgress(1)
                        PuertoSerie = arraySerialPorts(i)

                        SerialPort.Close()

                        BeginInvoke(New MethodInvoker(Sub() Stat.Text = String8.Text))
                        Exit For
                    End If
                    PuertoSerie = ""
                End If
                SerialPort.Close()

            Catch ex As Exception
                ' A port that cannot be opened or read is skipped.
                PuertoSerie = ""
            End Try
        Next
        ' No port answered, so progress 0 disables the transfer buttons.
        If PuertoSerie = "" Then

            BkgWorker1.ReportProgress(0)
            BeginInvoke(New MethodInvoker(Sub() Stat.Text = String9.Text))
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread: a value of 1 means a device was found and 0 means none was.
    ''' </summary>
    Private Sub BkgWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BkgWorker1.ProgressChanged
        If e.ProgressPercentage = 1 Then

            Button2.Enabled = True
            Button3.Enabled = True

        ElseIf e.ProgressPercentage = 0 Then
            Button2.Enabled = False
            Button3.Enabled = False


        End If
    End Sub

    ''' <summary>
    ''' Restarting the timer here makes the scan repeat until a transfer stops it.
    ''' </summary>
    Private Sub BkgWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BkgWorker1.RunWorkerCompleted
        Timer1.Enabled = True
    End Sub

    Private Sub Audio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Stat.Text = String10.Text
    End Sub

    ''' <summary>
    ''' CancelAsync only sets CancellationPending, which DoWork does not read. Closing therefore
    ''' waits for the current scan to end, up to one second per port, before the port is closed.
    ''' </summary>
    Private Sub Audio_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            BkgWorker1.CancelAsync()
            While BkgWorker1.IsBusy
                Application.DoEvents()
            End While

            If SerialPort.IsOpen Then
                SerialPort.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
