Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary

Public Class EditorTests

    ' Escribe un mensaje en los campos del editor y lo añade a la lista
    Friend Shared Sub Escribir(ByVal ed As Editor, ByVal titulo As String, ByVal frontal As String, ByVal trasera As String, ByVal scroll As Boolean)
        ' Front text goes in TextBox1 and back text in TextBox9; the message test shows them
        ' ending up in Lines(0) and Lines(8) of the stored message.
        ed.Titul1.Text = titulo
        ed.TextBox1.Text = frontal
        ed.TextBox9.Text = trasera
        ' Both radio buttons are set so that exactly one is checked, whatever the previous message
        ' left. RadioButton2 is checked when scroll is True.
        ed.RadioButton2.Checked = scroll
        ed.RadioButton1.Checked = Not scroll
        ' Button1 adds the field contents as a new message at the end of MensList and of the Lista
        ' items.
        ed.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub Un_editor_nuevo_lleva_cartel_idioma_y_numero_en_el_titulo()
        Dim m As Main = NuevoMain()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.BRISA, NORRATRA.IDIOMA.NL)
        ' The window title is the sign name, the language code and Main's String1 text followed by
        ' a number, for example "BRISA - NL - " then String1 then some digits.
        Assert.Matches("^BRISA - NL - " & m.String1.Text & "\d+$", ed.Text)
        ' A new editor starts with its second tab disabled.
        Assert.False(ed.TabControl.Controls(1).Enabled)
        m.Close()
    End Sub

    <Fact>
    Public Sub Los_mensajes_escritos_pasan_a_la_lista_y_se_pueden_cambiar()
        Dim m As Main = NuevoMain()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        Escribir(ed, "LINEA 1", "BILBAO", "ATRAS", True)
        Escribir(ed, "LINEA 2", "DONOSTI", "", False)
        ' Each Escribir call adds one entry, so two calls give two list items.
        Assert.Equal(2, ed.Lista.Items.Count)
        Dim a As Editor.Mensaje = ed.MensList(0)
        Assert.Equal("LINEA 1", a.Titulo)
        ' The first message has 16 lines. The front text is at index 0 and the back text at index
        ' 8, and scroll on gives 1 for both MScroll and MScrollF.
        Assert.Equal("BILBAO", a.Lines(0))
        Assert.Equal("ATRAS", a.Lines(8))
        Assert.Equal(16, a.Lines.Length)
        Assert.Equal(1, a.MScroll)
        Assert.Equal(1, a.MScrollF)
        ' Speed and brightness are taken from the saved settings VSCROLL and NBINT_MSG when the
        ' message is added.
        Assert.Equal(SmartSign2.My.Settings.VSCROLL, a.Velocidad)
        Assert.Equal(SmartSign2.My.Settings.NBINT_MSG, a.Brillo)
        ' The second, non-scroll message gets MScroll 2, and its VelocidadF takes VESTATICO
        ' instead of VSCROLL.
        Assert.Equal(2, ed.MensList(1).MScroll)
        Assert.Equal(SmartSign2.My.Settings.VESTATICO, ed.MensList(1).VelocidadF)
        ' Seleccionar el primero lo carga en los campos; Cambiar lo sobrescribe
        ed.Lista.Items(0).Selected = True
        ' Selecting a list item loads that message back into the fields, including the scroll
        ' radio button.
        Assert.Equal("LINEA 1", ed.Titul1.Text)
        Assert.Equal("ATRAS", ed.TextBox9.Text)
        Assert.True(ed.RadioButton2.Checked)
        ' TextBox2 is the second front line. Button2 rewrites the selected message in place, so
        ' the other lines stay the same and the count stays at 2.
        ed.TextBox2.Text = "CENTRO"
        ed.Button2.PerformClick()
        Assert.Equal("CENTRO", ed.MensList(0).Lines(1))
        Assert.Equal("BILBAO", ed.MensList(0).Lines(0))
        Assert.Equal(2, ed.MensList.Length)
        m.Close()
    End Sub

    <Fact>
    Public Sub Guardar_y_abrir_da_los_mismos_mensajes()
        Dim m As Main = NuevoMain()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA700, NORRATRA.IDIOMA.WE)
        Escribir(ed, "UNO", "IRUN", "HENDAIA", True)
        Escribir(ed, "DOS", "ZARAUTZ", "", False)
        ' The file is a .ss5 in the temp folder. Ruta must be set before Guardar_Archivo, which
        ' writes to that path.
        Dim fich As String = IO.Path.Combine(IO.Path.GetTempPath(), "prueba.ss5")
        ed.Ruta = fich
        ed.Guardar_Archivo()
        ' El fichero es un Mensaje() como lo lee MSGloader
        Using s As New IO.FileStream(fich, IO.FileMode.Open)
            ' BinaryFormatter reads the whole file back as one Mensaje array holding both
            ' messages.
            Dim leidos As Editor.Mensaje() = CType(New BinaryFormatter().Deserialize(s), Editor.Mensaje())
            Assert.Equal(2, leidos.Length)
        End Using
        ' Crear_mdi_child with a path opens a second editor, which becomes FrmActivo.
        ' Abrir_Archivo then loads the saved messages into it.
        m.Crear_mdi_child(fich)
        Dim otro As Editor = m.FrmActivo
        Assert.NotSame(ed, otro)
        otro.Abrir_Archivo(fich)
        Assert.Equal(2, otro.Lista.Items.Count)
        ' Both messages must match field by field, including the 16-line arrays.
        For i As Integer = 0 To 1
            Assert.Equal(ed.MensList(i).Titulo, otro.MensList(i).Titulo)
            Assert.Equal(ed.MensList(i).Lines, otro.MensList(i).Lines)
            Assert.Equal(ed.MensList(i).MScroll, otro.MensList(i).MScroll)
            Assert.Equal(ed.MensList(i).Velocidad, otro.MensList(i).Velocidad)
            Assert.Equal(ed.MensList(i).BrilloF, otro.MensList(i).BrilloF)
        Next
        ' After opening, the editor's title ends with the file path.
        Assert.EndsWith(fich, otro.Text)
        m.Close()
    End Sub

    <Fact>
    Public Sub Cortar_de_un_editor_y_pegar_en_otro()
        Dim m As Main = NuevoMain()
        Dim origen As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        Escribir(origen, "A", "UNO", "", False)
        Escribir(origen, "B", "DOS", "", False)
        Dim destino As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        ' Con texto en el portapapeles no se pega ningun mensaje
        Clipboard.SetText("BILBAO")
        ' Paste is sent through Main's menu. With only plain text on the clipboard, the target
        ' editor stays empty.
        m.PasteToolStripMenuItem.PerformClick()
        Assert.Empty(destino.MensList)
        ' Activate plus DoEvents makes the source the active child before Cut is clicked, and the
        ' test relies on the menu acting on that child.
        origen.Activate()
        Application.DoEvents()
        origen.Lista.Items(0).Selected = True
        m.CutToolStripMenuItem.PerformClick()
        ' Cutting the selected first message leaves only B in the source editor.
        Assert.Single(origen.MensList)
        Assert.Equal("B", origen.MensList(0).Titulo)
        destino.Activate()
        Application.DoEvents()
        m.PasteToolStripMenuItem.PerformClick()
        Assert.Single(destino.MensList)
        Assert.Equal("A", destino.MensList(0).Titulo)
        Assert.Equal("UNO", destino.MensList(0).Lines(0))
        ' Pasting marks the target editor as changed.
        Assert.True(destino.m_changed)
        m.Close()
    End Sub

    <Fact>
    Public Sub La_columna_del_titulo_ordena_en_los_dos_sentidos()
        Dim m As Main = NuevoMain()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        Escribir(ed, "BETA", "", "", False)
        Escribir(ed, "ALFA", "", "", False)
        Escribir(ed, "GAMMA", "", "", False)
        ' OnColumnClick is protected, so it is called by reflection to raise ColumnClick as a
        ' header click would.
        Dim clic As MethodInfo = GetType(ListView).GetMethod("OnColumnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
        clic.Invoke(ed.Lista, New Object() {New ColumnClickEventArgs(0)})
        ' The messages were written as BETA, ALFA, GAMMA. The first click sorts ascending, giving
        ' ALFA first and GAMMA last, and MensList is reordered together with the list items.
        Assert.Equal("ALFA", ed.Lista.Items(0).Text)
        Assert.Equal("GAMMA", ed.MensList(2).Titulo)
        ' A second click on the same column reverses the order to GAMMA, BETA, ALFA.
        clic.Invoke(ed.Lista, New Object() {New ColumnClickEventArgs(0)})
        Assert.Equal("GAMMA", ed.Lista.Items(0).Text)
        Assert.Equal("ALFA", ed.MensList(2).Titulo)
        m.Close()
    End Sub

    <Fact>
    Public Sub El_largo_de_linea_depende_del_cartel()
        Dim m As Main = NuevoMain()
        Dim brisa As Editor = NuevoEditor(m, NORRATRA.CARTEL.BRISA, NORRATRA.IDIOMA.WE)
        ' Twelve characters are cut down to the sign's line length: 8 on BRISA and 10 on
        ' NORRATRA900.
        brisa.TextBox1.Text = "ABCDEFGHIJKL"
        Assert.Equal("ABCDEFGH", brisa.TextBox1.Text)
        Dim n900 As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        n900.TextBox1.Text = "ABCDEFGHIJKL"
        Assert.Equal("ABCDEFGHIJ", n900.TextBox1.Text)
        m.Close()
    End Sub

    <Fact>
    Public Sub La_tecla_del_tren_escribe_su_icono_en_el_cursor()
        Dim m As Main = NuevoMain()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA700, NORRATRA.IDIOMA.WE)
        ' OnKeyDown is protected on Control, so it is invoked by reflection to send the key
        ' straight to the text box.
        Dim tecla As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
        ed.TextBox2.Text = "Via3"
        ed.TextBox2.SelectionStart = 3
        ' With the caret after "Via" in "Via3", OemBackslash inserts ‹ at the caret, giving
        ' "Via‹3".
        tecla.Invoke(ed.TextBox2, New Object() {New KeyEventArgs(Keys.OemBackslash)})
        Assert.Equal("Via‹3", ed.TextBox2.Text)
        ' The caret moved past the inserted character, so Shift+OemBackslash puts › right after
        ' it.
        tecla.Invoke(ed.TextBox2, New Object() {New KeyEventArgs(Keys.OemBackslash Or Keys.Shift)})
        Assert.Equal("Via‹›3", ed.TextBox2.Text)
        m.Close()
    End Sub

    <Fact>
    Public Sub El_listado_de_impresion_lleva_los_dos_mensajes()
        Dim m As Main = NuevoMain()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        Escribir(ed, "PRIMERO", "BILBAO", "ATRAS", True)
        Escribir(ed, "SEGUNDO", "IRUN", "", False)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        ' RellenarDoc and the DocStr field it fills are private, so both are reached by
        ' reflection.
        GetType(Main).GetMethod("RellenarDoc", flags).Invoke(m, Nothing)
        Dim doc As String = GetType(Main).GetField("DocStr", flags).GetValue(m)
        ' Each message gives a header of String2 text, its zero-based index, " --> " and its
        ' title. The document also carries String3 followed by SC, String4 followed by ES, and the
        ' message lines indented six spaces.
        Assert.Contains(m.String2.Text & "0 --> PRIMERO", doc)
        Assert.Contains(m.String2.Text & "1 --> SEGUNDO", doc)
        Assert.Contains(m.String3.Text & "SC", doc)
        Assert.Contains(m.String4.Text & "ES", doc)
        Assert.Contains("      BILBAO" & vbCrLf, doc)
        Assert.Contains("      ATRAS" & vbCrLf, doc)
        GetType(Main).GetMethod("RellenarDoc_simple", flags).Invoke(m, Nothing)
        doc = GetType(Main).GetField("DocStr", flags).GetValue(m)
        ' RellenarDoc_simple keeps only the header lines, each ended by CRLF, and nothing else.
        Assert.Equal(m.String2.Text & "0 --> PRIMERO" & vbCrLf & m.String2.Text & "1 --> SEGUNDO" & vbCrLf, doc)
        m.Close()
    End Sub

End Class
