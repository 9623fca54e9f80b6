Imports System.Runtime.Serialization.Formatters.Binary

' Los dialogos Messages (MSGloader) y Audio contra el sustituto del controlador del cartel
Public Class DeviceTests

    ''' <summary>
    ''' One shared folder under the system temp path. Every test writes its files here and
    ''' overwrites or deletes the ones it checks.
    ''' </summary>
    Private Shared ReadOnly Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "smartsign2-tests")

    Private Shared Function Fichero(ByVal nombre As String) As String
        ' CreateDirectory does nothing if the folder already exists. It is called on every lookup
        ' so that any test can be the first one to run.
        IO.Directory.CreateDirectory(Dir)
        Return IO.Path.Combine(Dir, nombre)
    End Function

    Private Shared Function Leer(ByVal ruta As String) As Editor.Mensaje()
        Using s As New IO.FileStream(ruta, IO.FileMode.Open)
            ' The .ss2 and .ss5 files used here are arrays of Editor.Mensaje serialized with
            ' BinaryFormatter, the same format Guardar writes.
            Return CType(New BinaryFormatter().Deserialize(s), Editor.Mensaje())
        End Using
    End Function

    Private Shared Sub Guardar(ByVal ruta As String, ByVal m() As Editor.Mensaje)
        Using s As New IO.FileStream(ruta, IO.FileMode.Create)
            Call New BinaryFormatter().Serialize(s, m)
        End Using
    End Sub

    ' El cuadro Messages abierto, con el cartel encontrado
    Private Shared Function Mensajes() As MSGloader
        Dim f As New MSGloader
        f.Show()
        Assert.True(EsperarA(Function() f.Button3.Enabled, 20), "cartel no encontrado")
        Return f
    End Function

    ' Pulsa el boton de lectura del cartel (Read from sign) y guarda lo leido en ruta
    Private Shared Sub LeerA(ByVal boton As Button, ByVal ruta As String)
        ' Deleting first means a file left over from an earlier run cannot pass as a fresh read.
        ' File.Delete does nothing when the file is missing.
        IO.File.Delete(ruta)
        Assert.True(EsperarA(Function() boton.Enabled, 20))
        ' The file is chosen before the click because PerformClick runs the handler synchronously
        ' and only returns when it ends.
        ElegirFichero(ruta)
        boton.PerformClick()
    End Sub

    ' Lee los mensajes del cartel y los guarda como .ss2
    Private Shared Function LeerDelCartel(ByVal f As MSGloader, ByVal ruta As String) As Editor.Mensaje()
        LeerA(f.Button3, ruta)
        ' The status is compared with the dialog's own string, so the check does not depend on the
        ' interface language.
        Assert.Equal(f.String19.Text, f.Stat.Text)
        Return Leer(ruta)
    End Function

    ' Lee la memoria de audio del cartel y la guarda en ruta (16000 bloques: unos minutos a traves del pty)
    Private Shared Function LeerAudio(ByVal f As Audio, ByVal ruta As String) As Byte()
        LeerA(f.Button3, ruta)
        ' Reading always gives whole memory sizes. With little audio stored, SignController
        ' reports size code 19, which is 16000 blocks of 32 bytes, or 512000 bytes.
        Return IO.File.ReadAllBytes(ruta)
    End Function

    ' Pulsa el boton; un cuadro de error que abra se cierra, para que la prueba falle sin quedarse esperando
    Private Shared Sub Pulsar(ByVal b As Button)
        ' The returned timer is stopped after the click so it cannot answer a box that a later
        ' step opens.
        Dim cuadro As Timer = Contestar(DialogResult.OK)
        b.PerformClick()
        cuadro.Stop()
    End Sub

    Private Shared Function Linea(ByVal s As String) As String
        ' Nothing becomes "" here, and trailing spaces and ChrW(1) are dropped. This way "BILBAO"
        ' matches the padded "BILBAO    " that comes back from the sign.
        Return If(s, "").TrimEnd(" "c, ChrW(1))
    End Function

    ' Para (STOP) o reanuda (CONT) el sustituto del controlador: parado, el cartel no contesta
    Private Shared Sub Senal(ByVal senal As String)
        ' pkill matches the whole command line of the SignController process. WaitForExit makes
        ' sure the signal has been sent before the test goes on. A stopped process does not read
        ' the pty, so the sign gives no answer.
        Diagnostics.Process.Start("pkill", "-" & senal & " -f SignController.dll").WaitForExit()
    End Sub

    ' Reanuda el sustituto y le deja acabar la orden que recibio parado (espera 5 s una respuesta)
    Private Shared Sub Reanudar()
        Senal("CONT")
        ' Six seconds is more than SignController's 5000 ms of silence that ends a transfer. After
        ' the wait, a transfer it was in the middle of has timed out and it is back to waiting for
        ' commands.
        Dim fin As Date = Now.AddSeconds(6)
        EsperarA(Function() Now > fin, 10)
    End Sub

    ' Con el cartel parado, el boton acaba en "Com Error" y nadie tiene abierto el fichero: se puede abrir para escribir
    Private Shared Sub SinRespuesta(ByVal boton As Button, ByVal stat As ToolStripStatusLabel, ByVal fichero As String)
        Senal("STOP")
        boton.PerformClick()
        Assert.Equal("Com Error", stat.Text)
        ' File.Open with read/write access and default sharing throws if another handle still
        ' holds the file in a way that forbids it. Getting to Close therefore shows the button's
        ' handler has let the file go.
        IO.File.Open(fichero, IO.FileMode.Open, IO.FileAccess.ReadWrite).Close()
    End Sub

    ' Pulsa el boton y, en cuanto el estado dice trabajando, pulsa el mismo boton, que es Cancelar; con parar, antes para el cartel
    Private Shared Sub PulsarYCancelar(ByVal boton As Button, ByVal stat As ToolStripStatusLabel, ByVal trabajando As String, ByVal parar As Boolean)
        Dim t As New Timer With {.Interval = 20}
        ' A Windows Forms timer only ticks while the first click's handler lets messages run, so
        ' the second PerformClick happens inside that handler. The tick stops the timer first, so
        ' the cancel is clicked only once.
        AddHandler t.Tick, Sub()
                               If stat.Text <> trabajando Then Exit Sub
                               t.Stop()
                               If parar Then Senal("STOP")
                               boton.PerformClick()
                           End Sub
        t.Start()
        boton.PerformClick()
        ' Also stops the timer if the status never showed the working text.
        t.Stop()
    End Sub

    <Fact>
    Public Sub Dos_mensajes_enviados_al_cartel_vuelven_iguales()
        Dim enviados(1) As Editor.Mensaje
        ' The first message fills only boxes 1, 2 and 9. The second fills all 16 lines, each
        ' padded to the 10 characters a line takes in a frame. Each pair of scroll, speed and
        ' brightness values differs, so a swap would be caught.
        enviados(0) = New Editor.Mensaje With {.Titulo = "BILBAO", .Lines = {"BILBAO", "ABANDO", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, "ATRAS"}, .MScroll = 1, .Velocidad = 10, .Brillo = 200, .MScrollF = 2, .VelocidadF = 150, .BrilloF = 100}
        enviados(1) = New Editor.Mensaje With {.Titulo = "LLENO", .Lines = Enumerable.Range(0, 16).Select(Function(i) ("LINEA " & i).PadRight(10)).ToArray(), .MScroll = 2, .Velocidad = 200, .Brillo = 50, .MScrollF = 1, .VelocidadF = 20, .BrilloF = 60}
        Dim ss As String = Fichero("dos.ss2")
        Guardar(ss, enviados)
        Dim f As MSGloader = Mensajes()
        ElegirFichero(ss)
        f.Button1.PerformClick()
        f.Button2.PerformClick()
        Assert.Equal(f.String6.Text, f.Stat.Text)
        Dim leidos() As Editor.Mensaje = LeerDelCartel(f, Fichero("leidos.ss2"))
        Assert.Equal(2, leidos.Length)
        For i As Integer = 0 To 1
            ' The title comes back padded to its 20 characters in the frame.
            Assert.Equal(enviados(i).Titulo, leidos(i).Titulo.TrimEnd())
            Assert.Equal(16, leidos(i).Lines.Length)
            For n As Integer = 0 To 15
                ' Lines missing from the sent message count as Nothing, which Linea turns into "".
                Assert.Equal(Linea(If(n < enviados(i).Lines.Length, enviados(i).Lines(n), Nothing)), Linea(leidos(i).Lines(n)))
            Next
            Assert.Equal(enviados(i).MScroll, leidos(i).MScroll)
            Assert.Equal(enviados(i).Velocidad, leidos(i).Velocidad)
            Assert.Equal(enviados(i).Brillo, leidos(i).Brillo)
            Assert.Equal(enviados(i).MScrollF, leidos(i).MScrollF)
            Assert.Equal(enviados(i).VelocidadF, leidos(i).VelocidadF)
            Assert.Equal(enviados(i).BrilloF, leidos(i).BrilloF)
        Next
        f.Close()
    End Sub

    <Fact>
    Public Sub Tras_leer_el_cartel_se_envian_y_guardan_las_tramas_del_fichero_abierto()
        ' El cartel guarda un mensaje; se abre un fichero de tres y se lee el cartel antes de enviarlo
        Dim uno As String = Fichero("un-mensaje.ss2"), tres As String = Fichero("tres.ss2")
        Guardar(uno, {New Editor.Mensaje With {.Titulo = "UNO", .Lines = {"BILBAO"}}})
        Guardar(tres, Enumerable.Range(1, 3).Select(Function(i) New Editor.Mensaje With {.Titulo = "MENSAJE " & i, .Lines = {"LINEA " & i}}).ToArray())
        Dim f As MSGloader = Mensajes()
        Try ' un cuadro que quedara abierto seguiria buscando el cartel en el puerto
            ElegirFichero(uno)
            f.Button1.PerformClick()
            f.Button2.PerformClick()
            ElegirFichero(tres)
            f.Button1.PerformClick()
            ' With the three-message file open, the read returns only the one message already on
            ' the sign. The send that follows must still use the opened file, not what was read.
            Assert.Single(LeerDelCartel(f, Fichero("leido.ss2")))
            Assert.True(EsperarA(Function() f.Button2.Enabled, 20))
            Pulsar(f.Button2)
            Assert.Equal(f.String6.Text, f.Stat.Text)
            Dim bin As String = Fichero("tramas-tres.bin")
            IO.File.Delete(bin)
            ElegirFichero(bin)
            Pulsar(f.Button5)
            Dim b() As Byte = IO.File.ReadAllBytes(bin)
            ' Three messages of two 128-byte frames each make 768 bytes. The third message's first
            ' frame starts at 4 × 128 = 512, with its title.
            Assert.Equal(6 * 128, b.Length)
            Assert.Equal("MENSAJE 3", Text.Encoding.ASCII.GetString(b, 4 * 128, 9))
            Dim enElCartel = LeerDelCartel(f, Fichero("releido.ss2")).Select(Function(m) m.Titulo.TrimEnd())
            Assert.Equal({"MENSAJE 1", "MENSAJE 2", "MENSAJE 3"}, enElCartel)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Borrar_el_cartel_y_leerlo_no_da_ningun_mensaje()
        Dim f As MSGloader = Mensajes()
        ' The Yes answer is arranged before the click, since the erase handler runs to its end
        ' inside PerformClick.
        Contestar(DialogResult.Yes)
        f.Button4.PerformClick()
        Assert.Equal(f.String11.Text, f.Stat.Text)
        ' After the erase, SignController holds no frames and reports a count of 0, so the saved
        ' file holds an empty array.
        Assert.Empty(LeerDelCartel(f, Fichero("vacio.ss2")))
        f.Close()
    End Sub

    <Fact>
    Public Sub Las_tramas_de_un_mensaje_conocido()
        Dim ss As String = Fichero("uno.ss5")
        Guardar(ss, {New Editor.Mensaje With {.Titulo = "TITULO", .Lines = {"BILBAO", "IRUN"}, .MScroll = 1, .Velocidad = 10, .Brillo = 200, .MScrollF = 2, .VelocidadF = 150, .BrilloF = 100}})
        Dim f As MSGloader = Mensajes()
        ElegirFichero(ss)
        f.Button1.PerformClick()
        Dim bin As String = Fichero("tramas.bin")
        IO.File.Delete(bin)
        ElegirFichero(bin)
        f.Button5.PerformClick()
        Dim b() As Byte = IO.File.ReadAllBytes(bin)
        ' One message is two 128-byte frames.
        Assert.Equal(256, b.Length)
        Assert.Equal("TITULO              BILBAO    IRUN      ", Text.Encoding.ASCII.GetString(b, 0, 40))
        ' The empty line slots from offset 40 up to offset 100 are zero bytes.
        Assert.All(b.Skip(40).Take(60), Sub(x) Assert.Equal(0, x))
        ' Offsets 100 to 102 hold MScroll, Velocidad and Brillo. Offsets 103 to 125 are filled
        ' with &HFF.
        Assert.Equal({1, 10, 200}, b.Skip(100).Take(3).Select(Function(x) CInt(x)))
        Assert.All(b.Skip(103).Take(23), Sub(x) Assert.Equal(&HFF, x))
        Dim suma As Integer = b.Take(126).Sum(Function(x) CInt(x))
        ' The last two bytes of a frame hold the byte sum of offsets 0 to 125, high byte first.
        ' For example, a sum of 3000 is stored as 11 and 184.
        Assert.Equal(suma, b(126) * 256 + b(127))
        ' Trama B: sin lineas traseras; su suma sigue la de la trama A
        Assert.Equal("TITULO              ", Text.Encoding.ASCII.GetString(b, 128, 20))
        ' Frame B keeps the same layout 128 bytes later, so its rear settings sit at 128 + 100 =
        ' 228.
        Assert.Equal({2, 150, 100}, b.Skip(228).Take(3).Select(Function(x) CInt(x)))
        Assert.Equal(suma + b.Skip(128).Take(126).Sum(Function(x) CInt(x)), b(254) * 256 + b(255))
        f.Close()
    End Sub

    <Fact>
    Public Sub La_memoria_de_audio_escrita_vuelve_igual()
        ' 99 blocks of 32 bytes is 3168 bytes. The fixed seeds make the random data the same on
        ' every run.
        Dim voz(99 * 32 - 1) As Byte
        Call New Random(3).NextBytes(voz)
        Dim mem As String = Fichero("voz.mem")
        IO.File.WriteAllBytes(mem, voz)
        ' 700 × 32 − 6 = 22394 bytes, which is 699 full blocks and a partial block of 26 bytes.
        Dim grande(700 * 32 - 7) As Byte
        Call New Random(4).NextBytes(grande)
        Dim memGrande As String = Fichero("grande.mem")
        IO.File.WriteAllBytes(memGrande, grande)
        Dim f As New Audio
        f.Show()
        Try
            Assert.True(EsperarA(Function() f.Button3.Enabled, 20), "cartel no encontrado")
            ElegirFichero(mem)
            f.Button1.PerformClick()
            Assert.True(EsperarA(Function() f.Button2.Enabled, 20))
            f.Button2.PerformClick()
            Assert.Equal(f.String7.Text, f.Stat.Text)
            ' Se abre un fichero de mas de 16000 bytes, se lee el cartel y luego se escribe ese fichero
            ElegirFichero(memGrande)
            f.Button1.PerformClick()
            Dim b() As Byte = LeerAudio(f, Fichero("leida.mem"))
            ' 99 blocks fit in the smallest size code, so the read returns 16000 blocks.
            ' Everything after the written data reads back as &HFF.
            Assert.Equal(16000 * 32, b.Length)
            Assert.Equal(voz, b.Take(voz.Length).ToArray())
            Assert.All(b.Skip(voz.Length), Sub(x) Assert.Equal(&HFF, x))
            Assert.True(EsperarA(Function() f.Button2.Enabled, 20))
            Pulsar(f.Button2)
            Assert.Equal(f.String7.Text, f.Stat.Text)
            ' Only the file's own length is compared, because the partial last block comes back
            ' padded.
            Assert.Equal(grande, LeerAudio(f, Fichero("leida-grande.mem")).Take(grande.Length).ToArray())
            ' Tras una lectura cancelada, Guardar no da por buena la memoria a medio leer
            Dim parcial As String = Fichero("parcial.mem")
            IO.File.Delete(parcial)
            Assert.True(EsperarA(Function() f.Button3.Enabled, 20))
            PulsarYCancelar(f.Button3, f.Stat, f.String12.Text, False)
            Assert.Equal(f.String13.Text, f.Stat.Text)
            Dim guardar As Timer = ElegirFichero(parcial)
            f.Button4.PerformClick()
            guardar.Stop()
            Assert.False(IO.File.Exists(parcial))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Cancelar_el_envio_o_el_borrado_no_los_da_por_acabados()
        Dim ss As String = Fichero("muchos.ss2")
        ' 200 messages make 400 frames, enough for the cancel to arrive while the send is still
        ' running.
        Guardar(ss, Enumerable.Range(1, 200).Select(Function(i) New Editor.Mensaje With {.Titulo = "MENSAJE " & i, .Lines = {"LINEA"}}).ToArray())
        Dim f As MSGloader = Mensajes()
        Try
            ElegirFichero(ss)
            f.Button1.PerformClick()
            ' With parar set, SignController is stopped before Cancel is clicked, so the sign
            ' cannot confirm the cancel.
            PulsarYCancelar(f.Button2, f.Stat, f.String5.Text, True)
            Assert.Equal(f.String18.Text, f.Stat.Text)
            Reanudar()
            Assert.True(EsperarA(Function() f.Button4.Enabled, 20))
            Contestar(DialogResult.Yes)
            PulsarYCancelar(f.Button4, f.Stat, f.String22.Text, True)
            Assert.Equal(f.String18.Text, f.Stat.Text)
        Finally
            ' Resuming in Finally keeps a stopped SignController from breaking the tests that
            ' follow. CONT has no effect on a process that is running.
            Reanudar()
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Si_el_cartel_no_contesta_los_ficheros_quedan_libres_y_la_busqueda_sigue()
        ' Como .NET bajo el depurador: tocar un control desde el hilo de la busqueda lanza una excepcion
        Control.CheckForIllegalCrossThreadCalls = True
        ' The temporary file names that each dialog's read is expected to create and then release.
        Dim temp As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\temp"
        Dim mem As String = Fichero("callado.mem")
        IO.File.WriteAllBytes(mem, New Byte(99) {})
        Dim m As MSGloader = Nothing, a As Audio = Nothing
        Try
            m = Mensajes()
            Assert.Equal(m.String7.Text, m.Stat.Text)
            SinRespuesta(m.Button3, m.Stat, temp & "1.tmp")
            ' After the "Com Error", the status returning to String8 shows the search for the sign
            ' goes on.
            Assert.True(EsperarA(Function() m.Stat.Text = m.String8.Text, 20))
            m.Close()
            m = Nothing
            Reanudar()
            a = New Audio
            a.Show()
            Assert.True(EsperarA(Function() a.Button3.Enabled, 20), "cartel no encontrado")
            Assert.Equal(a.String8.Text, a.Stat.Text)
            SinRespuesta(a.Button3, a.Stat, temp & ".tmp")
            Assert.True(EsperarA(Function() a.Stat.Text = a.String9.Text, 20))
            Reanudar()
            ElegirFichero(mem)
            a.Button1.PerformClick()
            Assert.True(EsperarA(Function() a.Button2.Enabled, 20))
            ' The send's source file must also be free once the send fails with no answer.
            SinRespuesta(a.Button2, a.Stat, mem)
        Finally
            Reanudar()
            If m IsNot Nothing Then m.Close()
            If a IsNot Nothing Then a.Close()
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
    End Sub

    <Fact>
    Public Sub Sin_cartel_los_botones_de_transferencia_siguen_apagados()
        ' Se retira el enlace del sustituto mientras el cuadro busca el cartel
        Dim enlaces() As String = IO.Directory.GetFiles("/dev", "ttyUSB*")
        For Each e As String In enlaces
            IO.File.Move(e, "/dev/fuera-" & IO.Path.GetFileName(e))
        Next
        Try
            Dim f As New MSGloader
            f.Show()
            Assert.True(EsperarA(Function() f.Stat.Text = f.String8.Text, 20))
            ' All three transfer buttons must stay disabled while no sign is found.
            Assert.False(f.Button2.Enabled Or f.Button3.Enabled Or f.Button4.Enabled)
            f.Close()
        Finally
            For Each e As String In enlaces
                IO.File.Move("/dev/fuera-" & IO.Path.GetFileName(e), e)
            Next
        End Try
    End Sub

End Class
