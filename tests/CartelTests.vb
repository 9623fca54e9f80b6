Imports System.Reflection

''' <summary>
''' Tests the editor's LED preview and the sign's character conversion, reaching private members
''' through reflection. The preview timers are stopped, so a page or scroll step only advances when
''' Tick runs the handler by hand.
''' </summary>
Public Class CartelTests

    ' True si el LED de la columna y fila dadas esta encendido en la imagen del cartel
    Private Shared Function Encendido(ByVal c As Cartel, ByVal col As Integer, ByVal fila As Integer) As Boolean
        ' Treats each LED as a 10-pixel cell and samples one pixel 8 pixels into it, counting a
        ' red channel above 200 as lit. For example, column 2, row 3 samples pixel (28, 38).
        Return CType(c.PictureBox1.Image, Bitmap).GetPixel(col * 10 + 8, fila * 10 + 8).R > 200
    End Function

    Private Shared Sub Tick(ByVal c As Cartel)
        ' Runs the non-public tick handler with a null sender and empty arguments, which is
        ' exactly one step of the stopped timer.
        GetType(Cartel).GetMethod("Timer1_Tick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ' Editor con la vista previa activada; devuelve los carteles frontal y trasero con sus relojes parados
    Private Shared Function Vista(ByVal m As Main, ByVal lineas As String(), ByVal scroll As Boolean, ByVal espejo As Boolean) As Cartel()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        ' Lines fill the boxes in order, so at most nine lines can be passed. In the mirror test
        ' the ninth box carries the rear text.
        Dim cajas() As TextBox = {ed.TextBox1, ed.TextBox2, ed.TextBox3, ed.TextBox4, ed.TextBox5, ed.TextBox6, ed.TextBox7, ed.TextBox8, ed.TextBox9}
        For i As Integer = 0 To lineas.Length - 1
            cajas(i).Text = lineas(i)
        Next
        ed.RadioButton2.Checked = scroll
        ed.Espejo.Checked = espejo
        ed.CheckBox1.Checked = True
        Dim c() As Cartel = ed.Controls.OfType(Of Cartel)().ToArray()
        For Each x As Cartel In c
            ' The timers are stopped after the preview is turned on, so what the assertions see
            ' changes only through Tick.
            x.Timer1.Enabled = False
        Next
        Return c
    End Function

    <Fact>
    Public Sub La_vista_estatica_muestra_las_lineas_pagina_a_pagina()
        Dim m As Main = NuevoMain()
        Dim c() As Cartel = Vista(m, {"A", "I"}, False, False)
        ' 'A': columnas 126,17,17,17,126 (bit 0 arriba)
        Assert.False(Encendido(c(0), 0, 0))
        Assert.True(Encendido(c(0), 0, 1))
        Assert.True(Encendido(c(0), 1, 0))
        Assert.False(Encendido(c(0), 1, 1))
        Assert.False(Encendido(c(0), 6, 3))
        Tick(c(0))
        ' Segunda pagina: 'I' tiene la columna central encendida entera
        Assert.True(Encendido(c(0), 2, 3))
        Assert.False(Encendido(c(0), 0, 3))
        Tick(c(0))
        ' With two lines the pages cycle, so a second tick brings 'A' back.
        Assert.True(Encendido(c(0), 0, 1))
        ' Un caracter fuera de la tabla de letras del cartel se ve apagado
        Assert.True(c(0).SetVisualizador({"A" & ChrW(8364) & "A"}, 2, 100))
        Assert.True(Encendido(c(0), 0, 1))
        Assert.False(Encendido(c(0), 6, 1))
        Assert.True(Encendido(c(0), 12, 1))
        m.Close()
    End Sub

    <Fact>
    Public Sub La_vista_scroll_entra_por_la_derecha_columna_a_columna()
        Dim m As Main = NuevoMain()
        Dim c() As Cartel = Vista(m, {"A"}, True, False)
        ' Scrolling starts with the letter at the right edge: A's column 0 (row 1 lit) is drawn at
        ' column 58 and its column 1 (row 0 lit) at column 59. One tick shifts everything one
        ' column left, so column 57 lights and column 58 now shows column 1, whose row 1 is off.
        Assert.True(Encendido(c(0), 58, 1))
        Assert.True(Encendido(c(0), 59, 0))
        Assert.False(Encendido(c(0), 0, 1))
        Tick(c(0))
        Assert.True(Encendido(c(0), 57, 1))
        Assert.False(Encendido(c(0), 58, 1))
        m.Close()
    End Sub

    <Fact>
    Public Sub El_espejo_invierte_la_vista_trasera()
        Dim m As Main = NuevoMain()
        ' Only the ninth (rear) box has text, so the front view stays dark. The rear view is
        ' mirrored: A's column 0 lands on column 59 and its column 1 on column 58.
        Dim c() As Cartel = Vista(m, {"", "", "", "", "", "", "", "", "A"}, False, True)
        Assert.False(Encendido(c(0), 0, 1))
        Assert.True(Encendido(c(1), 59, 1))
        Assert.False(Encendido(c(1), 59, 0))
        Assert.True(Encendido(c(1), 58, 0))
        Assert.False(Encendido(c(1), 0, 1))
        m.Close()
    End Sub

    <Fact>
    Public Sub La_conversion_al_cartel_y_vuelta_conserva_el_texto()
        Dim m As Main = NuevoMain()
        Dim conv As New ConversionUnicode(NORRATRA.IDIOMA.WE)
        Assert.Equal(ChrW(233), conv.Unicode2Cartel("é"c))
        Assert.Equal("é"c, conv.Cartel2Unicode(ChrW(233)))
        Assert.Equal("A"c, conv.Unicode2Cartel("A"c))
        Assert.Equal("A"c, conv.Cartel2Unicode("A"c))
        ' The round trip must keep Nothing entries and characters that convert to themselves
        ' unchanged. The title's second character is checked in its sign encoding.
        Dim msj As New Editor.Mensaje With {.Titulo = "AÑO [2]", .Lines = {"CAFÉ ÜBER", Nothing, "TREN " & Chr(139)}}
        Dim cartel As Editor.Mensaje = conv.ConvertirChrWToCartel(msj)
        Assert.Equal(ChrW(209), cartel.Titulo(1))
        Dim vuelta As Editor.Mensaje = conv.ConvertirCartelToChrW(cartel)
        Assert.Equal(msj.Titulo, vuelta.Titulo)
        Assert.Equal(msj.Lines, vuelta.Lines)
        m.Close()
    End Sub

    <Fact>
    Public Sub Las_teclas_pasan_por_la_tabla_de_conversion()
        Dim m As Main = NuevoMain()
        Dim ed As Editor = NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        ' OnKeyPress is protected, so it is called through reflection to run TextBox1's KeyPress
        ' handlers. Those handlers may rewrite e.KeyChar in place, which is why the test reads it
        ' back from the same arguments object.
        Dim pulsar As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim e As New KeyPressEventArgs("é"c)
        pulsar.Invoke(ed.TextBox1, New Object() {e})
        Assert.Equal("é"c, e.KeyChar)
        ' Una letra que el cartel no puede mostrar en ninguna caja se anula
        e = New KeyPressEventArgs("ő"c)
        pulsar.Invoke(ed.TextBox1, New Object() {e})
        Assert.Equal(ChrW(0), e.KeyChar)
        m.Close()
    End Sub

End Class
