Public Class PrintOptionsTests

    ' Un Main con un editor de seis mensajes: su listado completo ocupa varias paginas
    Private Shared Function MainConListado() As Main
        Assert.True(Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0, "Sin impresora: sh stubs/printer.sh")
        Dim m As Main = NuevoMain()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        For i As Integer = 1 To 6
            EditorTests.Escribir(ed, "MENSAJE " & i, "BILBAO", "ATRAS", False)
        Next
        Return m
    End Function

    ' Print Preview del listado completo (Yes); devuelve las paginas que muestra
    Private Shared Function PaginasDeLaVistaPrevia(ByVal m As Main) As Integer
        Dim paginas As Integer
        Contestar(DialogResult.Yes)
        AlAbrir("PrintPreviewDialog", Sub(f)
                                          Dim c As PrintPreviewControl = CType(f, PrintPreviewDialog).PrintPreviewControl
                                          c.Refresh() ' pinta, y asi genera las paginas
                                          c.StartPage = 999 ' se queda en la ultima pagina
                                          paginas = c.StartPage + 1
                                          f.Close()
                                      End Sub)
        m.PrintPreviewToolStripButton.PerformClick()
        Return paginas
    End Function

    ' Lo que escribe la orden dada
    Private Shared Function Salida(ByVal orden As String, ByVal argumentos As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo(orden, argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Salida = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
    End Function

    ' Abre Tools > Options y ejecuta accion sobre el cuadro
    Private Shared Sub Opciones(ByVal m As Main, ByVal accion As Action(Of CartelConf))
        AlAbrir("CartelConf", Sub(f) accion(CType(f, CartelConf)))
        m.OptionsToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub Print_Setup_apaisado_llega_a_las_paginas_del_listado()
        Dim m As Main = MainConListado()
        Dim vertical As Integer = PaginasDeLaVistaPrevia(m)
        ' PageSetupDialog muestra en Mono un CommonDialog+DialogForm
        AlAbrir("DialogForm", Sub(f)
                                  CType(f.Controls.Find("radio_landscape", True)(0), RadioButton).Checked = True
                                  f.AcceptButton.PerformClick()
                              End Sub)
        m.PrintSetupToolStripMenuItem.PerformClick()
        ' En apaisado caben menos lineas por pagina
        Assert.True(PaginasDeLaVistaPrevia(m) > vertical)
        m.Close()
    End Sub

    <Fact>
    Public Sub Print_lleva_al_papel_cada_linea_de_un_listado_de_varias_paginas()
        Dim m As Main = MainConListado()
        ' La impresora PDF deja cada trabajo en ~/PDF; pdftotext (poppler-utils) lo lee
        Dim carpeta As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim antes As String() = If(IO.Directory.Exists(carpeta), IO.Directory.GetFiles(carpeta), {})
        Contestar(DialogResult.Yes)
        AlAbrir("DialogForm", Sub(f) f.AcceptButton.PerformClick())
        m.PrintToolStripButton.PerformClick()
        ' El trabajo sale de la cola de CUPS cuando el PDF esta escrito
        Assert.True(EsperarA(Function() Salida("lpstat", "-o") = "" AndAlso IO.Directory.Exists(carpeta) AndAlso IO.Directory.GetFiles(carpeta).Length > antes.Length, 60), "Sin PDF impreso en " & carpeta)
        Dim texto As String = Salida("pdftotext", "-layout """ & IO.Directory.GetFiles(carpeta).Except(antes).First() & """ -")
        Dim doc As String = GetType(Main).GetField("DocStr", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m)
        Dim lineas = Function(s As String) s.Split({vbLf, vbFormFeed}, StringSplitOptions.None).Select(Function(l) l.Trim()).Where(Function(l) l <> "")
        Assert.True(Split(texto, vbFormFeed).Length > 2, "Una sola pagina") ' pdftotext cierra cada pagina con un salto de pagina
        Assert.Equal(lineas(doc), lineas(texto))
        m.Close()
    End Sub

    <Fact>
    Public Sub La_vista_previa_muestra_todas_las_paginas_y_otra_vez_desde_la_primera()
        Dim m As Main = MainConListado()
        Dim paginas As Integer = PaginasDeLaVistaPrevia(m)
        Assert.True(paginas > 1)
        Assert.Equal(paginas, PaginasDeLaVistaPrevia(m))
        m.Close()
    End Sub

    <Fact>
    Public Sub Options_guarda_con_OK_y_nada_con_Cancel()
        Dim s As SmartSign2.My.MySettings = SmartSign2.My.Settings
        Dim vscroll As Integer = s.VSCROLL
        Dim m As Main = NuevoMain()
        Dim vistos As String = "", bloqueado, avisoRepetido As Boolean
        Try
            NORRATRA.SetCartel(NORRATRA.CARTEL.NORRATRA900)
            ' Cancel: BRISA elegido y No al aviso, que deja bloqueados brillo y velocidades; el foco
            ' vuelve luego al campo (como en Mono al pulsar Cancel) sin que el aviso vuelva
            Opciones(m, Sub(c)
                            vistos = c.rbNorratra900.Checked & " " & c.TextBox1.Text
                            c.rbBrisa.Checked = True
                            Contestar(DialogResult.No)
                            c.TrackBar1.Focus()
                            Dim otroAviso As Timer = Contestar(DialogResult.No)
                            c.ActiveControl = c.TrackBar1
                            avisoRepetido = Not otroAviso.Enabled
                            otroAviso.Stop()
                            bloqueado = Not c.TextBox1.CanFocus
                            c.Button2.PerformClick()
                        End Sub)
            Assert.Equal("True " & vscroll, vistos)
            Assert.False(avisoRepetido)
            Assert.True(bloqueado)
            Assert.Equal(NORRATRA.CARTEL.NORRATRA900, CType(s.CARTEL, NORRATRA.CARTEL))
            ' OK: BRISA y, tras Yes al aviso, otra velocidad de scroll; un editor nuevo las usa
            Opciones(m, Sub(c)
                            c.rbBrisa.Checked = True
                            Contestar(DialogResult.Yes)
                            c.TextBox1.Focus()
                            c.TextBox1.Text = CStr(vscroll + 7)
                            c.Button1.PerformClick()
                        End Sub)
            AlAbrir("CartelSelect", Sub(f) CType(f, CartelSelect).Button1.PerformClick())
            m.NewToolStripMenuItem.PerformClick()
            EditorTests.Escribir(m.FrmActivo, "T", "ABCDEFGHIJ", "", True)
            Assert.Equal("ABCDEFGH", m.FrmActivo.MensList(0).Lines(0))
            Assert.Equal(vscroll + 7, m.FrmActivo.MensList(0).Velocidad)
        Finally
            s.VSCROLL = vscroll
            s.Save()
            m.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Restore_defaults_rellena_los_valores_por_defecto_sin_guardarlos()
        Dim s As SmartSign2.My.MySettings = SmartSign2.My.Settings
        Dim vscroll As Integer = s.VSCROLL, brillo As Integer = s.NBINT_MSG
        Dim m As Main = NuevoMain()
        Dim rellenos As String = ""
        Try
            s.VSCROLL = s.defaultVSCROLL + 5
            s.NBINT_MSG = s.defaultNBINT_MSG - 50
            Opciones(m, Sub(c)
                            Contestar(DialogResult.Yes)
                            c.btRestore.PerformClick()
                            rellenos = c.TextBox1.Text & " " & c.TrackBar1.Value
                            c.Button2.PerformClick()
                        End Sub)
            Assert.Equal(s.defaultVSCROLL & " " & s.defaultNBINT_MSG, rellenos)
            Assert.Equal(s.defaultVSCROLL + 5, s.VSCROLL)
            Assert.Equal(s.defaultNBINT_MSG - 50, s.NBINT_MSG)
        Finally
            s.VSCROLL = vscroll
            s.NBINT_MSG = brillo
            s.Save()
            m.Close()
        End Try
    End Sub

End Class
