' Composes messages for a display sign. Sixteen line boxes fill the Lineas array by their Tag
' index, and the key handlers filter or replace typed characters using conversion tables that Load
' reads from files beside the executable. The radio buttons set the scroll mode and speed, and the
' back face copies both from the front. Each edit restarts Timer1, whose tick redraws the two
' optional preview controls docked at the bottom. Mensaje_Editado packs the fields into a Mensaje,
' which the buttons append to or replace in MensList, and selecting a row loads it back. Files
' hold a serialized Mensaje array with text in sign encoding, which is converted on open and
' converted back on save.
Partial Public Class Editor
    Inherits System.Windows.Forms.Form

    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents Brillo As System.Windows.Forms.TextBox
    Friend WithEvents Velocitat As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Brillo1 As System.Windows.Forms.TextBox
    Friend WithEvents Espejo As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Titul1 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TitulSub1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Cartel and Idioma are captured once, when the form is constructed, but Editor_Camvia_Cartel
    ''' queries GetCartel again each time it runs, so the tab state can follow a value this field no
    ''' longer matches.
    ''' </summary>
    Public Cartel As NORRATRA.CARTEL = GetCartel()
    Public Idioma As NORRATRA.IDIOMA = GetIdioma()
    ''' <summary>
    ''' Set in Load; TextBox1_TextChanged truncates every line box to this many characters.
    ''' </summary>
    Public CaracteresXLinea As Integer

    ''' <summary>
    ''' Declared without a type, so it holds an Object; Load assigns it a ConversionUnicode built
    ''' for the current language.
    ''' </summary>
    Private CharSet ' Character set.

    ''' <summary>
    ''' Load clears this as its last step, so any change flagged while the settings are copied into
    ''' the boxes is discarded.
    ''' </summary>
    Private p_changed As Boolean ' True if non-canvas components have changed.

    ''' <summary>
    ''' PreviewMsg is the front preview and PreviewMsg1 the back one; both are Nothing while
    ''' CheckBox1 is cleared, and the edit handlers use that to decide whether to restart Timer1.
    ''' </summary>
    Private PreviewMsg, PreviewMsg1 As Cartel
    ''' <summary>
    ''' Tipo_ES_SC is 2 when RadioButton1 is checked and 1 otherwise; Tipo_ES_SC1 holds the back
    ''' face's copy of the same value.
    ''' </summary>
    Private Tipo_ES_SC, Tipo_ES_SC1 As Integer
    Private Tiempo_msg, Tiempo_msg1 As Integer
    ''' <summary>
    ''' Indexed by each line box's Tag. It grows on demand, and an empty box leaves Nothing in its
    ''' slot.
    ''' </summary>
    Private Lineas() As String
    ''' <summary>
    ''' Indexed 0 to 255 by the numbers read from the character table; an entry is False when its
    ''' status text contains IMPLEMENTADO, and True when it does not.
    ''' </summary>
    Public CharValido(255) As Boolean
    Public TeclaPulsada As Char


    Public uni2Cartel() As ConversionUnicode.st_TablaUnicodeYCartel

    ''' <summary>
    ''' Field initializers run in declaration order, so this receives the Idioma value assigned a
    ''' few lines above; it does the conversion for key presses, previews, and file load and save.
    ''' </summary>
    Private CartelUnicode As ConversionUnicode = New ConversionUnicode(Idioma)

    ' Mensaje: un mensaje del cartel, tal como se guarda en los ficheros .ssN (Mensaje() con BinaryFormatter)
    <Serializable()> Public Structure Mensaje
        Dim Titulo As String
        Dim Lines() As String ' 16 lineas: 0-7 frontal, 8-15 trasera
        Dim MScroll, Velocidad, Brillo As Integer ' Frontal
        Dim MScrollF, VelocidadF, BrilloF As Integer ' Trasera
    End Structure

    ' Un fichero .ssN solo trae mensajes: cualquier otro tipo que nombre se rechaza antes de crearlo
    Public Class MensajeBinder
        Inherits Runtime.Serialization.SerializationBinder
        ''' <summary>
        ''' assemblyName is not checked, so only the full type name has to match; any other name
        ''' throws before an instance is created.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(Mensaje).FullName Then Return GetType(Mensaje)
            If typeName = GetType(Mensaje()).FullName Then Return GetType(Mensaje())
            Throw New Runtime.Serialization.SerializationException(typeName)
        End Function
    End Class

    ''' <summary>
    ''' Empty means no file has been opened or saved yet, and Guardar_Archivo then goes through the
    ''' Save As dialog instead.
    ''' </summary>
    Public Ruta As String = "" ' Ruta del fichero
    Public MensList() As Mensaje ' Lista de mensajes
    Public m_changed As Boolean ' True si la lista de mensajes ha cambiado
    Private Titulo As String ' Titulo del mensaje en edicion
    ''' <summary>
    ''' One instance is kept for the form's lifetime, so its SortDirection persists and alternates
    ''' between column clicks.
    ''' </summary>
    Private Sorter As New DatosSorter ' Orden de la lista por titulo

    Private Sub Editor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Busy cursor.
        Cursor = Cursors.AppStarting

        ' Init char set.
        CharSet = New ConversionUnicode(Idioma)
        CaracteresXLinea = NORRATRA.CaracteresXLinea()

        ' Read characters table.
        read_chr_table()

        ' Copiamos los valores del Settings en los elementos de entrada
        Brillo.Text = My.Settings.NBINT_MSG
        ' Both faces start from the same brightness setting; a message loaded from the list
        ' overwrites each face separately.
        Brillo1.Text = My.Settings.NBINT_MSG
        Editor_Camvia_Cartel()

        ' leemos la tabla de converison Unicode2Cartel
        Try
            Dim s As String

            ' Looks first for a language-specific conversion file next to the executable, and
            ' falls back to the WE file when it is absent.
            s = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\convert" & FicheroIdioma(Idioma) & ".h"
            If IO.File.Exists(s) = False Then
                ' mientras no haya mas de un fichero de la fuente de datos me limito a este
                s = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\convertWE.h"
            End If

            Dim lineasFichero As String()

            lineasFichero = IO.File.ReadAllLines(s)

            ' The array is sized one entry more than the line count, so the last entry stays
            ' empty. A line that does not split into exactly four fields leaves its entry empty
            ' too, and an empty field leaves that member unset; for example, x;;y;z leaves
            ' IntegerUnicode unset.
            ReDim Preserve uni2Cartel(lineasFichero.Length)
            For x As Integer = 0 To lineasFichero.Length - 1
                Dim p() As String = lineasFichero(x).Split(";"c)
                If p.Length = 4 Then
                    If p(0) <> "" Then
                        uni2Cartel(x).CharUnicode = p(0)
                    End If
                    If p(1) <> "" Then
                        uni2Cartel(x).IntegerUnicode = p(1)
                    End If
                    If p(2) <> "" Then
                        uni2Cartel(x).UnicodeEquivalente = p(2)
                    End If
                    If p(3) <> "" Then
                        uni2Cartel(x).CartelEquivalente = p(3)
                    End If
                End If
            Next
        Catch ex As Exception
            ' si hay ningun error supongo que es porque el fichero no existe
            MsgBox(ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
        p_changed = False
    End Sub

    Public Sub Editor_Camvia_Cartel()
        ' GetCartel is called twice. NORRATRA 700 and BRISA disable the second tab.
        If GetCartel() = NORRATRA.CARTEL.NORRATRA700 Or GetCartel() = NORRATRA.CARTEL.BRISA Then
            ' Controls(1) is the TabControl's second tab page; it is disabled for the two CARTEL
            ' values tested above and enabled for all others.
            TabControl.Controls(1).Enabled = False 'Si es una linea ocultamos la segundo Pestaña

        Else
            TabControl.Controls(1).Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' For each line, takes the digits between a // marker and the first dot after it as the index,
    ''' and the rest of the line as a status. For example, //65.OK sets CharValido(65) to True,
    ''' while //65.NO IMPLEMENTADO sets it to False. A missing file leaves CharValido unchanged.
    ''' </summary>
    Private Function read_chr_table() As Boolean
        ' Open file.
        Dim i As Integer

        Dim linea As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\chars" & GetIdioma() & ".h"
        If IO.File.Exists(linea) = False Then
            ' mientras no haya mas de un fichero de la fuente de datos me limito a este
            linea = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\charsWE.h"
        End If

        Dim fichero As IO.StreamReader = Nothing
        Dim lin As String = ""
        Dim index As String = ""
        Dim estado As String = ""

        Try

            If IO.File.Exists(linea) Then
                fichero = IO.File.OpenText(linea) 'Abrimos el fichero
                ' Read next line.
                While fichero.EndOfStream = False
                    lin = fichero.ReadLine 'Leemos una linea
                    ' Checks adjacent pairs of characters. Once a // is handled, the inner loops
                    ' consume the line up to its end, so only the first marker on a line is
                    ' examined.
                    For x As Integer = 0 To lin.Length - 2
                        Dim aux As String = lin.Chars(x) & lin.Chars(x + 1)
                        If aux = "//" Then
                            x = x + 2
                            index = ""
                            estado = ""
                            If x < lin.Length - 1 Then
                                ' The index stops at the first dot and never takes the last
                                ' character of the line; the status runs from the dot itself to
                                ' the end of the line.
                                Do While lin.Chars(x) <> "." And (x < lin.Length - 1)
                                    index = index & lin.Chars(x)
                                    x = x + 1
                                Loop
                                Do While x < lin.Length
                                    estado = estado & lin.Chars(x)
                                    x = x + 1
                                Loop
                                If index <> "" Then
                                    If IsNumeric(index) Then
                                        i = CInt(index)
                                        If estado.ToUpper.Contains("IMPLEMENTADO") Then
                                            CharValido(i) = False
                                        Else
                                            CharValido(i) = True
                                        End If
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                End While
            End If
        Catch ex As Exception
            ' Any error, including an index above 255, is reported and stops reading the remaining
            ' lines; the Finally block still closes the reader.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            If fichero IsNot Nothing Then
                fichero.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Checking adds the two previews docked at the bottom and grows the form by 210 pixels;
    ''' unchecking shrinks it by the same amount and removes and disposes each preview.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Try
            If CheckBox1.Checked Then

                PreviewMsg = New Cartel(Idioma, Cartel)
                PreviewMsg1 = New Cartel(Idioma, Cartel)
                Height = Height + 210

                PreviewMsg.Dock = DockStyle.Bottom
                PreviewMsg1.Dock = DockStyle.Bottom
                Controls.Add(PreviewMsg)
                Controls.Add(PreviewMsg1)
                If Lineas IsNot Nothing Then
                    PreviewMsg.SetVisualizador(CartelUnicode.ConvertirChrWToCartel(Lineas), Tipo_ES_SC, Tiempo_msg, False, False)
                    ' The back preview differs from the front one only in its own mode and speed,
                    ' True where the front passes False, and the mirror check box state.
                    PreviewMsg1.SetVisualizador(CartelUnicode.ConvertirChrWToCartel(Lineas), Tipo_ES_SC1, Tiempo_msg1, True, Espejo.Checked)
                End If
            Else
                Height = Height - 210
                If Not PreviewMsg Is Nothing Then
                    Controls.Remove(PreviewMsg)
                    PreviewMsg.Dispose()
                    PreviewMsg = Nothing
                End If
                If Not PreviewMsg1 Is Nothing Then
                    Controls.Remove(PreviewMsg1)
                    PreviewMsg1.Dispose()
                    PreviewMsg1 = Nothing
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged, TextBox8.TextChanged, TextBox5.TextChanged, TextBox6.TextChanged, TextBox3.TextChanged, TextBox4.TextChanged, TextBox2.TextChanged, TextBox1.TextChanged, TextBox15.TextChanged, TextBox16.TextChanged, TextBox13.TextChanged, TextBox14.TextChanged, TextBox11.TextChanged, TextBox12.TextChanged, TextBox10.TextChanged, TextBox9.TextChanged
        Try

            ' A box holding CaracteresXLinea characters or more is cut to that length; with a
            ' limit of 20, a 21st character is dropped. The caret position is saved first and
            ' restored afterwards, and the reassignment raises TextChanged again, which finds the
            ' text already within the limit.
            If DirectCast(sender, TextBox).TextLength > CaracteresXLinea - 1 Then
                Dim pos As Integer = DirectCast(sender, TextBox).SelectionStart
                DirectCast(sender, TextBox).Text = Mid(DirectCast(sender, TextBox).Text, 1, CaracteresXLinea)
                DirectCast(sender, TextBox).SelectionStart = pos
            End If
            If Lineas Is Nothing Then
                ' ReDim Preserve with the Tag value as the upper bound; a first edit in the box
                ' tagged 5 gives Lineas six slots, with the untouched ones Nothing.
                ReDim Preserve Lineas(CInt(DirectCast(sender, TextBox).Tag))
            Else
                If (Lineas.Length < CInt(DirectCast(sender, TextBox).Tag) + 1) Then
                    ReDim Preserve Lineas(CInt(DirectCast(sender, TextBox).Tag))
                End If
            End If

            ' An empty box is stored as Nothing rather than an empty string, and any Chr(1) in the
            ' text is stored as Chr(0).
            Lineas(CInt(DirectCast(sender, TextBox).Tag)) = IIf(DirectCast(sender, TextBox).Text <> "", DirectCast(sender, TextBox).Text, Nothing)
            If Lineas(CInt(DirectCast(sender, TextBox).Tag)) IsNot Nothing Then
                Lineas(CInt(DirectCast(sender, TextBox).Tag)) = Lineas(CInt(DirectCast(sender, TextBox).Tag)).Replace(Chr(1), Chr(0))
            End If

            p_changed = True
            If Not (PreviewMsg Is Nothing) Then
                ' Turning the timer off and on restarts its interval, so the preview redraws only
                ' after typing pauses for a full interval.
                Timer1.Enabled = False
                Timer1.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextScroll.KeyDown, TextBox7.KeyDown, TextBox8.KeyDown, TextBox5.KeyDown, TextBox6.KeyDown, TextBox3.KeyDown, TextBox4.KeyDown, TextBox2.KeyDown, TextBox1.KeyDown, TextScroll1.KeyDown, TextBox15.KeyDown, TextBox16.KeyDown, TextBox13.KeyDown, TextBox14.KeyDown, TextBox11.KeyDown, TextBox12.KeyDown, TextBox10.KeyDown, TextBox9.KeyDown
        ' SuppressKeyPress keeps the original key from reaching KeyPress; the backslash key
        ' inserts Chr(139), and with Shift it inserts Chr(155).
        If e.KeyData = Keys.OemBackslash Then

            e.SuppressKeyPress = True
            DirectCast(sender, TextBox).SelectedText = Chr(139) 'Icono tren

        ElseIf e.KeyData = (Keys.OemBackslash Or Keys.Shift) Then

            e.SuppressKeyPress = True
            DirectCast(sender, TextBox).SelectedText = Chr(155)

        End If

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextScroll.KeyPress, TextBox7.KeyPress, TextBox8.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox2.KeyPress, TextBox1.KeyPress, TextScroll1.KeyPress, TextBox15.KeyPress, TextBox16.KeyPress, TextBox13.KeyPress, TextBox14.KeyPress, TextBox11.KeyPress, TextBox12.KeyPress, TextBox10.KeyPress, TextBox9.KeyPress
        Dim conv As Integer = AscW(e.KeyChar) 'Guardamos el valor Unicode de la letra
        ' A character at 128 or above is looked up in the sign's table, where ChrW(1) means no
        ' match. If the character has no match, its uppercase form is tried and typed instead; if
        ' that also fails, KeyChar is set to Nothing.
        If conv >= 128 Then
            Dim value As Char = Nothing
            value = CartelUnicode.Unicode2Cartel(e.KeyChar)
            If value = ChrW(1) Then
                value = CartelUnicode.Unicode2Cartel(Char.ToUpper(e.KeyChar))
                If value = ChrW(1) Then
                    e.KeyChar = Nothing
                Else : e.KeyChar = Char.ToUpper(e.KeyChar)
                End If
            End If
        End If

        ' Holds the last key character after any replacement above.
        TeclaPulsada = e.KeyChar

    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextScroll.KeyUp, TextBox7.KeyUp, TextBox8.KeyUp, TextBox5.KeyUp, TextBox6.KeyUp, TextBox3.KeyUp, TextBox4.KeyUp, TextBox2.KeyUp, TextBox1.KeyUp, TextScroll1.KeyUp, TextBox15.KeyUp, TextBox16.KeyUp, TextBox13.KeyUp, TextBox14.KeyUp, TextBox11.KeyUp, TextBox12.KeyUp, TextBox10.KeyUp, TextBox9.KeyUp

        ' Runs on every key release, so the replacement happens as soon as the box holds exactly
        ' this text; any other text or casing is left alone.
        If DirectCast(sender, TextBox).Text = "GENDARMERI" Then
            DirectCast(sender, TextBox).Text = "GENDARMER" & ChrW(&HE000)
        End If
    End Sub

    ''' <summary>
    ''' Both radio buttons route here, and only RadioButton1 is read; each change reloads the
    ''' default speed for the chosen mode from settings.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged

        If RadioButton1.Checked Then
            Tipo_ES_SC = 2
            Tiempo_msg = My.Settings.VESTATICO
            Velocitat.Text = CStr(Tiempo_msg)
        Else
            Tipo_ES_SC = 1
            Tiempo_msg = My.Settings.VSCROLL
            Velocitat.Text = CStr(Tiempo_msg)
        End If
        ' La parte trasera toma el modo y la velocidad de la frontal
        Tipo_ES_SC1 = Tipo_ES_SC
        Tiempo_msg1 = Tiempo_msg
        If Not PreviewMsg Is Nothing Then
            Timer1.Enabled = False
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer disables itself first, so each restart yields exactly one redraw.
        Timer1.Enabled = False
        Try
            If PreviewMsg IsNot Nothing Then
                ' Lineas is converted again for each preview on every tick.
                PreviewMsg.SetVisualizador(CartelUnicode.ConvertirChrWToCartel(Lineas), Tipo_ES_SC, Tiempo_msg, False, False)
            End If
            If PreviewMsg1 IsNot Nothing Then
                PreviewMsg1.SetVisualizador(CartelUnicode.ConvertirChrWToCartel(Lineas), Tipo_ES_SC1, Tiempo_msg1, True, Espejo.Checked)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Titul1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Titul1.TextChanged
        ' El titulo del mensaje en edicion (el cartel guarda 20 caracteres: MaxLength de Titul1)
        Titulo = IIf(Titul1.Text <> "", Titul1.Text, Nothing)
        p_changed = True
    End Sub

    ' Mensaje con los valores de los campos de edicion
    Private Function Mensaje_Editado() As Mensaje
        ' Lines always has 16 slots, and boxes that were never edited stay Nothing. The brightness
        ' boxes go through Val, so 12x gives 12 and non-numeric text gives 0.
        Dim m As New Mensaje
        m.Titulo = Titulo
        ReDim m.Lines(15)
        If Lineas IsNot Nothing Then Array.Copy(Lineas, m.Lines, Lineas.Length)
        m.MScroll = Tipo_ES_SC
        m.Velocidad = Tiempo_msg
        m.Brillo = Val(Brillo.Text)
        m.MScrollF = Tipo_ES_SC1
        m.VelocidadF = Tiempo_msg1
        m.BrilloF = Val(Brillo1.Text)
        Return m
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Añadir el mensaje a la lista
        If MensList Is Nothing Then
            ReDim MensList(0)
        Else
            ' ReDim Preserve with the old Length as the new upper bound grows the array by one; a
            ' list of 3 becomes 4, and the new message goes at index 3.
            ReDim Preserve MensList(MensList.Length)
        End If
        MensList(MensList.Length - 1) = Mensaje_Editado()
        Refrescar_Lista()
        m_changed = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cambiar el mensaje seleccionado
        If Lista.SelectedItems.Count > 0 Then
            ' This relies on list rows matching MensList order, which Refrescar_Lista keeps. The
            ' row is reselected because the refresh clears the list.
            Dim Idx As Integer = Lista.SelectedItems(0).Index
            MensList(Idx) = Mensaje_Editado()
            Refrescar_Lista()
            Lista.Items(Idx).Selected = True
            m_changed = True
        End If
    End Sub

    Private Sub Lista_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lista.SelectedIndexChanged
        ' Cargar el mensaje seleccionado en los campos de edicion
        If Lista.SelectedItems.Count = 0 Then Exit Sub
        ' Setting the boxes' Text fires TextChanged, which rewrites Lineas and sets p_changed.
        ' Setting a radio button fires RadioButton1_CheckedChanged, which loads the default speeds
        ' from settings, so the message's own mode and speeds are assigned after it. A message
        ' with MScroll 0 checks RadioButton1.
        Dim m As Mensaje = MensList(Lista.SelectedItems(0).Index)
        Titul1.Text = m.Titulo
        Dim Cajas() As TextBox = {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12, TextBox13, TextBox14, TextBox15, TextBox16}
        For i As Integer = 0 To 15
            If m.Lines IsNot Nothing AndAlso i < m.Lines.Length Then
                Cajas(i).Text = m.Lines(i)
            Else
                Cajas(i).Text = ""
            End If
        Next
        RadioButton1.Checked = (m.MScroll <> 1)
        RadioButton2.Checked = (m.MScroll = 1)
        Tipo_ES_SC = m.MScroll
        Tiempo_msg = m.Velocidad
        Velocitat.Text = CStr(Tiempo_msg)
        Brillo.Text = m.Brillo
        Tipo_ES_SC1 = m.MScrollF
        Tiempo_msg1 = m.VelocidadF
        Brillo1.Text = m.BrilloF
    End Sub

    Private Sub Lista_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Lista.ColumnClick
        ' Ordenar por titulo; cada click invierte el orden
        If MensList Is Nothing Then Exit Sub
        ' Sorts using the current direction, then flips it so the next click reverses the order;
        ' the refresh realigns the row indexes with MensList.
        Array.Sort(MensList, Sorter)
        Sorter.SortDirection = IIf(Sorter.SortDirection = DatosSorter.Direction.Up, DatosSorter.Direction.Down, DatosSorter.Direction.Up)
        Refrescar_Lista()
    End Sub

    Public Sub Refrescar_Lista()
        ' Rows are added in MensList order, so a row index equals its array index; Button2_Click
        ' and Lista_SelectedIndexChanged depend on this.
        Lista.Items.Clear()
        If MensList Is Nothing Then Exit Sub
        For Each m As Mensaje In MensList
            Lista.Items.Add(m.Titulo)
        Next
    End Sub

    Public Sub Abrir_Archivo(ByVal Archivo As String)
        ' El fichero guarda el texto en la codificacion del cartel
        Dim stream As New IO.FileStream(Archivo, IO.FileMode.Open)
        Try
            ' If deserialization throws, the stream is closed and MensList keeps its previous
            ' contents, because the assignment never happens.
            MensList = CType(New Runtime.Serialization.Formatters.Binary.BinaryFormatter() With {.Binder = New MensajeBinder}.Deserialize(stream), Mensaje())
        Finally
            stream.Close()
        End Try
        ' Each message is converted from sign encoding into editable characters before the list is
        ' shown.
        For i As Integer = 0 To MensList.Length - 1
            MensList(i) = CartelUnicode.ConvertirCartelToChrW(MensList(i))
        Next
        Ruta = Archivo
        Refrescar_Lista()
        m_changed = False
    End Sub

    Public Sub Guardar_Archivo()
        If Ruta = "" Then
            Guardar_Archivo_como()
            Exit Sub
        End If
        ' A Nothing list is saved as an empty array. Only the converted copy Datos is written, so
        ' MensList stays in editable form.
        Dim Datos(-1) As Mensaje
        If MensList IsNot Nothing Then
            ReDim Datos(MensList.Length - 1)
            For i As Integer = 0 To MensList.Length - 1
                Datos(i) = CartelUnicode.ConvertirChrWToCartel(MensList(i))
            Next
        End If
        ' FileMode.Create replaces any existing file at Ruta.
        Dim stream As New IO.FileStream(Ruta, IO.FileMode.Create)
        Try
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(stream, Datos)
        Finally
            stream.Close()
        End Try
        m_changed = False
    End Sub

    Public Sub Guardar_Archivo_como()
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.Filter = NORRATRA.GetFilter(Cartel, Idioma)
        If SaveFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Ruta is set before Guardar_Archivo is called, so the save does not loop back here;
            ' cancelling the dialog leaves Ruta and the title unchanged.
            Ruta = SaveFileDialog.FileName
            Guardar_Archivo()
            Text = NORRATRA.NombreCartel + " - " + NORRATRA.NombreIdioma(Idioma) + " - " + Ruta
        End If
    End Sub

End Class
