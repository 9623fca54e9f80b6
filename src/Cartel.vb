Imports System.IO

Public Class Cartel
    Private IdiomaCartel As NORRATRA.IDIOMA
    Private TipoCartel As NORRATRA.CARTEL
    Private PuntosX As Integer 'Maxínmo de columnas de cada cartel (15 es el numero maximo de caracteres en modelo normal)
    Private CharCartel(300)() As Byte ' Array de caracteres BITMAP
    Private Matriz(0) As BitArray ' BitArray 
    Private MatrizInversa(59) As BitArray ' BitArray inverso
    Private Linea_num_act As Integer = 0 'Línea activa del vector "Línea()"
    Private Linea(15) As String
    Private Tipo_Scroll_Estatico As Integer = 2
    Private TiempoRefresco As Integer = 100 '100 = 1 segundo
    Private Linea_num As Integer = 1 'N de lineas
    Private ModoEspejo As Boolean = False

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim i, x, y, PosicionX As Integer
        Dim MiColor As New SolidBrush(Drawing.Color.Red)
        Dim MatrizImagen As Bitmap

        ' BRISA signs use a narrower 487-pixel bitmap; other types use 607, the designed size of
        ' PictureBox1.
        If TipoCartel = NORRATRA.CARTEL.BRISA Then
            MatrizImagen = New Bitmap(487, 77) ' Ventana activa del cartel.  487
        Else
            MatrizImagen = New Bitmap(607, 77)
        End If
        'Graphics: Graficas del bitmap 'MatrizImagen' 
        Dim graphic As Graphics = Graphics.FromImage(MatrizImagen)

        ' Tipo de desplazamiento del cartel (Estático/scroll) 
        If Tipo_Scroll_Estatico = 1 Then ' Modo scroll
            'Seleccion la línea activa
            If Linea_num_act < (Matriz.Length - 1) Then
                ' Scroll advances one column per tick across the columns of every line, wrapping
                ' to the first column after the last.
                Linea_num_act += 1
            Else
                Linea_num_act = 0
            End If

            Dim v As Integer = Linea_num_act
            ' Fills the window from right to left, so the current column sits at the right edge.
            For i = PuntosX To 0 Step -1
                MatrizInversa(i) = Matriz(v)
                v -= 1
                ' Once the first column of the text has been placed, the earlier slots are shifted
                ' left by one; a Nothing slot ends the shift and jumps straight to drawing.
                If v < 0 Then
                    Dim x1 As Integer
                    For x1 = 0 To i - 2
                        If MatrizInversa(x1) Is Nothing Then
                            GoTo coloreaimagen
                        End If
                        MatrizInversa(x1) = MatrizInversa(x1 + 1)
                    Next
                    Exit For
                End If
            Next

        ElseIf Tipo_Scroll_Estatico = 2 Then ' Modo estático por página
            ' Matriz_Array = linia_num_act * (15 caracteres * 4 puntos) + ()
            Dim v As Integer = 60 * Linea_num_act
            ' Each line takes 60 columns (10 characters of 6 columns), so page 2 starts at column
            ' 120. Slots past the end, or left Nothing by a missing glyph, are drawn as blanks.
            For i = 0 To PuntosX
                If v < Matriz.Length Then
                    If Not (Matriz(v) Is Nothing) Then
                        MatrizInversa(i) = Matriz(v)
                    Else  ' introducir espacio
                        MatrizInversa(i) = New BitArray(8, False)
                    End If
                Else ' fin de linea#, introducir espacio
                    MatrizInversa(i) = New BitArray(8, False)
                End If
                v += 1
            Next
            ' Seleccion la linea activa
            If Linea_num_act < (Linea_num - 1) Then
                ' The page advances after drawing, so the first tick after start shows page 0.
                Linea_num_act += 1
            Else
                Linea_num_act = 0
            End If

        End If
coloreaimagen:

        If ModoEspejo = False Then
            For x = 0 To PuntosX
                ' Rellena la linea de led uitilizando la matriz inversa
                PosicionX = x * 10 + 5
                ' Only bits 0 to 6 of each column byte are lit. That gives seven rows of 6-pixel
                ' dots on a 10-pixel pitch, so column 59 sits at x = 595.
                For i = 0 To 6
                    y = i * 10 + 5
                    ' A Nothing column is left dark.
                    If MatrizInversa(x) Is Nothing Then
                        Exit For
                    ElseIf MatrizInversa(x).Get(i) = True Then
                        graphic.FillEllipse(MiColor, PosicionX, y, 6, 6)
                        graphic.DrawEllipse(System.Drawing.Pens.Red, PosicionX, y, 6, 6)
                    End If
                Next
            Next
        Else
            For x = 0 To PuntosX
                ' Rellena la linea de led uitilizando la matriz inversa
                PosicionX = x * 10 + 5
                For i = 0 To 6
                    y = i * 10 + 5
                    ' Mirror mode reads the columns from the right end, which reverses the sign
                    ' horizontally.
                    If MatrizInversa(PuntosX - x) Is Nothing Then
                        Exit For
                    ElseIf MatrizInversa(PuntosX - x).Get(i) = True Then
                        graphic.FillEllipse(MiColor, PosicionX, y, 6, 6)
                        graphic.DrawEllipse(System.Drawing.Pens.Red, PosicionX, y, 6, 6)
                    End If
                Next
            Next
        End If


        graphic.Dispose()
        MiColor.Dispose()
        Dim Anterior As Image = Me.PictureBox1.Image
        Me.PictureBox1.Image = MatrizImagen ' Muestra el resultado
        If Not Anterior Is Nothing Then Anterior.Dispose()
    End Sub


    Private Function ArrancaCartel() As Boolean

        Dim MatrizImagen As Bitmap
        If TipoCartel = NORRATRA.CARTEL.BRISA Then
            MatrizImagen = New Bitmap(487, 77) ' Ventana activa del cartel.  487
        Else
            MatrizImagen = New Bitmap(607, 77)
        End If
        Dim Bytes(0) As Byte
        Array.Clear(MatrizInversa, 0, 59) 'Limpia BitArray inverso
        Dim lin, car, char_valor As Integer ' Valor del caracter Ascci

        For lin = 0 To Linea.Length - 1 Step 1
            If Linea(lin) Is Nothing Then Exit For
            car = Linea(lin).Length
            ' Pads each line to at least 10 characters, because the fill below reads exactly
            ' characters 0 to 9 of every line.
            While car <= 9
                Linea(lin) &= " "
                car += 1
            End While
        Next

        Dim cont As Integer = 0
        ' Rellena todas las líneas del cartel
        For lin = 0 To Linea.Length - 1 Step 1
            car = 0
            While car <= 9
                If Linea(lin) Is Nothing Then
                    GoTo salir
                End If
                char_valor = AscW(Linea(lin).Chars(car))
                ' Codes 256 to 511 are folded down by 256; a code past the glyph table is a
                ' missing glyph.
                If char_valor > 255 Then
                    char_valor -= 256
                End If
                ' A NUL character stops the fill for this line and every following line.
                If char_valor = 0 Then 'El final de linea se rellena de espacios? si/no
                    GoTo salir
                Else
                    If char_valor < CharCartel.Length AndAlso Not CharCartel(char_valor) Is Nothing Then
                        For i As Integer = 0 To 5
                            ' Matriz grows by one slot for each column.
                            ReDim Preserve Matriz(cont)
                            Bytes(0) = CharCartel(char_valor)(i)
                            Matriz(cont) = New BitArray(Bytes)
                            cont += 1
                        Next
                    Else
                        ' A missing glyph still reserves six Nothing columns, which keeps every
                        ' line at 60 columns.
                        For i As Integer = 0 To 5
                            ReDim Preserve Matriz(cont)
                            cont += 1
                        Next
                    End If
                End If
                car += 1
            End While
        Next
salir:
        Me.PictureBox1.Image = MatrizImagen
        Linea_num_act = 0

        If Not TiempoRefresco <= 0 Then
            ' The interval is in milliseconds, so the default of 100 gives 1000 ms.
            Timer1.Interval = TiempoRefresco * 10
        Else
            Timer1.Interval = 1
        End If
        Timer1.Enabled = True
        ' Draws the first frame at once instead of waiting one interval.
        Timer1_Tick(New Object, New EventArgs)
    End Function

    '   Lee el cachero de caracteres*/
    Public Function read_chr_table() As Boolean
        Dim ruta As String = Path.GetDirectoryName(Application.ExecutablePath) + "\chars" & NORRATRA.FicheroIdioma(IdiomaCartel) & ".h"
        If IO.File.Exists(ruta) = False Then
            ' Falls back to the WE table when the language file is absent. If neither file exists,
            ' the table stays empty and every glyph is blank.
            ruta = Path.GetDirectoryName(Application.ExecutablePath) + "\chars" & NORRATRA.FicheroIdioma(NORRATRA.IDIOMA.WE) & ".h"
        End If
        Dim sr As StreamReader = Nothing
        Dim Lin As String = ""
        Dim Word As String = ""
        Dim Contador, i, Cont2 As Integer
        Contador = -1
        Try
            If IO.File.Exists(ruta) = True Then
                sr = IO.File.OpenText(ruta)
                Do Until sr.EndOfStream ' Lee el fichero lines
                    Lin = sr.ReadLine()
                    For i = 0 To Lin.Length - 2 'recorre letra por letra
                        ' A "//" followed by a numeric name up to "." starts the next glyph. A
                        ' "0B" followed by binary digits up to "," appends one column byte. Only
                        ' the first matching token on a line is used.
                        Select Case Lin.Chars(i) & Lin.Chars(i + 1)
                            Case "//" ' Bajamos al siguiente caracter y guardamos los Bytes
                                i += 2 ' Bajamos al siguiente caracter
                                Word = "" ' Vaciamos
                                Cont2 = 0
                                ' Recorremos el nombre del caracter hasta el punto
                                If i < (Lin.Length - 1) Then
                                    Do While Not (Lin.Chars(i) = ".") And i < (Lin.Length - 1)
                                        Word = Word & Lin.Chars(i)
                                        i += 1
                                    Loop
                                    If Not Word = "" AndAlso IsNumeric(Word) Then
                                        Contador += 1
                                        Exit For
                                    End If
                                End If
                            Case "0B"
                                i += 2 'saltamos los carateres que no interesan
                                Word = ""
                                If i < (Lin.Length - 1) Then
                                    Do While Not (Lin.Chars(i) = ",") And i < (Lin.Length - 1)
                                        Word = Word & Lin.Chars(i)
                                        i += 1
                                    Loop
                                    If Not Word = "" AndAlso (IsNumeric(Word)) AndAlso (Contador < 256) Then
                                        ' Grows the glyph by one byte and keeps a trailing 0 after
                                        ' its last column.
                                        ReDim Preserve CharCartel(Contador)(Cont2 + 1)
                                        ' The digits are parsed in base 2, so 00111110 gives 62.
                                        CharCartel(Contador)(Cont2) = Convert.ToByte(Word, 2)
                                        CharCartel(Contador)(Cont2 + 1) = 0 'termina si
                                        Cont2 += 1
                                        Exit For
                                    End If
                                End If
                        End Select
                    Next
                Loop

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            If Not sr Is Nothing Then sr.Close()
        End Try
    End Function

    ' Estructura de SetVisualizador: 
    ' Lee tabla caracteres en fichero .h => Resetea la linea de leds => Si hay texto en linea =>bitmap linea => SetVisualizador() => Arracar cartel
    Public Function SetVisualizador(ByVal fLinea() As String, ByVal fTipo_Scroll_Estatico As Integer, ByVal fTiempoRefresco As Integer, Optional ByVal Frontal As Boolean = False, Optional ByVal Espejo As Boolean = False) As Boolean
        If fLinea Is Nothing Then Return False ' No hay texto en la linea del leds, no imprimir  (sin parametros)
        ModoEspejo = Espejo
        Dim i As Integer
        ' The lines are replaced before the mode and time checks. A False return from those checks
        ' leaves the new text stored without restarting the display.
        For i = 0 To 15 Step 1 ' Copia los caracteres
            Linea(i) = Nothing
        Next i
        If Not Frontal Then
            ' The front view takes the first 8 entries; the rear view takes the entries from index
            ' 8 onward.
            Array.Copy(fLinea, 0, Linea, 0, IIf(fLinea.Length > 7, 8, fLinea.Length()))
        Else
            If fLinea.Length > 7 Then
                Array.Copy(fLinea, 8, Linea, 0, fLinea.Length() - 8) ' Solo coge la parte trasera del cartel => Link con Brisa 2000
            End If
        End If

        If fTipo_Scroll_Estatico < 1 Or fTipo_Scroll_Estatico > 2 Then Return False ' No hay un tipo de desplazamiento predefinido (sin-parametros)
        Tipo_Scroll_Estatico = fTipo_Scroll_Estatico

        If fTiempoRefresco < 1 Then Return False ' El tiempo de refresco no puede ser menor que 0 (sin-parametros)
        TiempoRefresco = fTiempoRefresco
        For i = 0 To Linea.Length - 1 'Cuenta el numero de lineas con texto
            ' Only leading lines are counted. In VB an empty string also equals Nothing, so it
            ' ends the count too.
            If Linea(i) = Nothing Then Exit For
        Next i
        Linea_num = i

        If (Linea(0) Is Nothing) Then
            ' A blank 10-character line keeps one empty page to show.
            Linea(0) = "          " ' Numero de columnas para una linea
        End If
        ArrancaCartel()
        fLinea = Nothing
        Return True

    End Function

    Private Sub Visualizador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This is the index of the last LED column, at 6 columns per character. With 10 characters
        ' it is 59, the last slot of MatrizInversa.
        PuntosX = NORRATRA.CaracteresXLinea * 6 - 1
        read_chr_table() 'Carga los caracteres
        If (Linea(0) Is Nothing) Then
            Linea(0) = "          " ' Numero de columnas para una linea
        End If

    End Sub

    ''' <summary>
    ''' Language and sign type must be set here, because Load reads the character table from them
    ''' and Tick picks the bitmap width from the sign type.
    ''' </summary>
    Public Sub New(ByVal idioma As NORRATRA.IDIOMA, ByVal cartel As NORRATRA.CARTEL)
        ' Embebido componentes 
        InitializeComponent()
        IdiomaCartel = idioma
        TipoCartel = cartel
    End Sub

End Class
