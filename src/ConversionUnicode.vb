Public Class ConversionUnicode


    Private mensaje As Editor.Mensaje

    Public Structure st_TablaUnicodeYCartel
        Dim CharUnicode As String
        Dim IntegerUnicode As String
        Dim UnicodeEquivalente As String
        Dim CartelEquivalente As String
    End Structure

    Public TablaUnicodeYCartel(-1) As st_TablaUnicodeYCartel


    Public Sub New(ByVal idioma As NORRATRA.IDIOMA)
        Me.CargaTabla(idioma)
    End Sub

    Private Sub CargaTabla(ByVal idioma As NORRATRA.IDIOMA)
        ' Leemos el fichero con la tabla
        ' El fichero debe contener en cada linea los datos desde ; separador hasta el final de la linea
        '0   ;32  ;       ;32
        Dim Lines() As String
        Dim Linea() As String
        Dim fich As String = ""
        Dim valores As String
        ' The file name is the executable's folder plus "convert", the language suffix and ".h".
        ' If the English fallback is also missing, the read fails, the error is shown in a message
        ' box and the table stays empty: characters from &H80 convert to spaces.
        fich = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\convert" & NORRATRA.FicheroIdioma(idioma) & ".h"
        If (System.IO.File.Exists(fich) = False) Then
            'si no estaba definida la tabla de conversión entre idiomas, cogemos la por defecto (inglés)
            fich = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\convertWE.h"
        End If
        Dim n As Integer
        Try
            Lines = System.IO.File.ReadAllLines(fich)
            ' VB sizes by upper bound, so the table gets one more slot than the file has lines. A
            ' 3-line file gives slots 0 to 3. Slot n always matches line n, and the extra slot
            ' stays empty.
            ReDim Preserve TablaUnicodeYCartel(Lines.Length)
            For n = 0 To Lines.Length - 1
                valores = Lines(n)
                Linea = valores.Split(";"c)
                ' Lines that do not split into exactly four fields leave their slot with every
                ' field Nothing. Fields are stored untrimmed, so a column of spaces counts as
                ' non-empty.
                If Linea.Length = 4 Then
                    If Linea(0) <> "" Then
                        ' Lectura del valor unicode en formato HEXADECIMAL.
                        TablaUnicodeYCartel(n).CharUnicode = Linea(0)
                    End If

                    If Linea(1) <> "" Then
                        ' Lectura del valor unicode en formato  Integer.
                        TablaUnicodeYCartel(n).IntegerUnicode = Linea(1)
                    End If

                    If Linea(2) <> "" Then
                        'Lectura del valor utf7 equivalente en HEXADECIMAL
                        TablaUnicodeYCartel(n).UnicodeEquivalente = Linea(2)
                    End If

                    If Linea(3) <> "" Then
                        ' Lectura del valor cartel en HEXADECIMAL.
                        TablaUnicodeYCartel(n).CartelEquivalente = Linea(3)
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Function Unicode2Cartel(ByVal caracter As Char) As Char

        'si el carácter es estándar no hace falta conversión
        If AscW(caracter) < &H80 Then Return caracter

        Dim caracter_cartel As Char
        caracter_cartel = " "c
        Dim item As st_TablaUnicodeYCartel
        ' This is a linear scan in file order, and the first matching entry wins. A non-ASCII
        ' character with no entry comes back as a space.
        For Each item In Me.TablaUnicodeYCartel
            If Not item.CharUnicode Is Nothing Then
                ' This matches only when the first column, as stored, equals the character as a
                ' one-character string.
                If item.CharUnicode = caracter Then
                    'hemos encontrado el carácter buscado en la tabla
                    If Not (item.UnicodeEquivalente Is Nothing) Then
                        ' The third column takes precedence over the fourth. Converting the string
                        ' to Char keeps only its first character.
                        caracter_cartel = CType(item.UnicodeEquivalente, Char)
                    ElseIf Not item.CartelEquivalente Is Nothing Then
                        ' The fourth column goes through an Integer conversion, so it must hold
                        ' numeric text or this throws.
                        caracter_cartel = ChrW(item.CartelEquivalente)
                    End If
                    Return caracter_cartel
                End If
            End If
        Next
        'hemos recorrido toda la tabla y no hemos econtrado el valor correspondiente
        Return caracter_cartel
    End Function
    Public Function Cartel2Unicode(ByVal caracter As Char) As Char
        ' Printable ASCII from &H20 to &H7F passes through unchanged, except the three bracket and
        ' backslash characters. Those, and control characters, are looked up in the table.
        If AscW(caracter) < &H80 And AscW(caracter) > &H1F And caracter <> "["c And caracter <> "\"c And caracter <> "]"c Then Return caracter
        Dim caracter_unicode As Char
        caracter_unicode = " "c
        Dim item As st_TablaUnicodeYCartel
        For Each item In Me.TablaUnicodeYCartel
            ' Unlike Unicode2Cartel, empty slots are not skipped before the conversion.
            If ChrW(item.CartelEquivalente) = caracter Then
                caracter_unicode = item.CharUnicode
                Return caracter_unicode
            End If
        Next
        'hemos recorrido toda la tabla y no hemos econtrado el valor correspondiente
        Return caracter_unicode

    End Function

    Public Function ConvertirChrWToCartel(ByVal Lines() As String) As String()
        Dim i, n As Integer
        Dim caracter, caracter_cartel As Char
        ' For an empty array this declares zero elements. Input lines that are Nothing or empty
        ' both come out as Nothing, never "".
        Dim NewLines(Lines.Length - 1) As String
        If Lines.Length > 0 Then
            For n = 0 To Lines.Length - 1
                If Lines(n) Is Nothing = False Then
                    For i = 0 To Lines(n).Length - 1
                        caracter = Lines(n)(i)
                        caracter_cartel = Me.Unicode2Cartel(caracter)
                        NewLines(n) &= caracter_cartel
                    Next
                End If
            Next
        End If
        'hacemos un clon para que sean punteros diferentes
        Return NewLines.Clone
    End Function

    ''' <summary>
    ''' The title is replaced only when it is not empty. Lines are rebuilt with the same
    ''' empty-to-Nothing rule as the array overload.
    ''' </summary>
    Public Function ConvertirChrWToCartel(ByVal mensaje As Editor.Mensaje) As Editor.Mensaje
        Dim i, n As Integer
        Dim caracter, caracter_cartel As Char
        Dim NewTitulo As String = ""
        If mensaje.Titulo <> Nothing Then
            For i = 0 To mensaje.Titulo.Length - 1
                caracter = mensaje.Titulo(i)
                caracter_cartel = Me.Unicode2Cartel(caracter)
                NewTitulo &= caracter_cartel
            Next
            mensaje.Titulo = NewTitulo
        End If

        If Not mensaje.Lines Is Nothing Then
            Dim NewLines(mensaje.Lines.Length - 1) As String
            If mensaje.Lines.Length > 0 Then
                For n = 0 To mensaje.Lines.Length - 1
                    If mensaje.Lines(n) Is Nothing = False Then
                        For i = 0 To mensaje.Lines(n).Length - 1
                            caracter = mensaje.Lines(n)(i)
                            caracter_cartel = Me.Unicode2Cartel(caracter)
                            NewLines(n) &= caracter_cartel
                        Next
                    End If
                Next
            End If

            'aquí hacemos el clon
            mensaje.Lines = NewLines.Clone
        End If

        Return mensaje
    End Function

    Public Function ConvertirCartelToChrW(ByVal Lines() As String) As String()
        Dim i, n As Integer
        Dim caracter, caracter_unicode As Char
        Dim NewLines(Lines.Length - 1) As String
        If Lines.Length > 0 Then
            For n = 0 To Lines.Length - 1
                If Lines(n) Is Nothing = False Then
                    For i = 0 To Lines(n).Length - 1
                        caracter = Lines(n)(i)
                        caracter_unicode = Me.Cartel2Unicode(caracter)
                        NewLines(n) &= caracter_unicode
                    Next
                End If
            Next
        End If
        Return NewLines
    End Function

    Public Function ConvertirCartelToChrW(ByVal mensaje As Editor.Mensaje) As Editor.Mensaje
        Dim i, n As Integer
        Dim caracter, caracter_unicode As Char
        Dim NewTitulo As String = ""
        If mensaje.Titulo <> Nothing Then
            For i = 0 To mensaje.Titulo.Length - 1
                caracter = mensaje.Titulo(i)
                caracter_unicode = Me.Cartel2Unicode(caracter)
                NewTitulo &= caracter_unicode
            Next
            mensaje.Titulo = NewTitulo
        End If

        If Not mensaje.Lines Is Nothing Then
            Dim NewLines(mensaje.Lines.Length - 1) As String
            If mensaje.Lines.Length > 0 Then
                For n = 0 To mensaje.Lines.Length - 1
                    If mensaje.Lines(n) Is Nothing = False Then
                        For i = 0 To mensaje.Lines(n).Length - 1
                            caracter = mensaje.Lines(n)(i)
                            caracter_unicode = Me.Cartel2Unicode(caracter)
                            NewLines(n) &= caracter_unicode
                        Next
                    End If
                Next
            End If
            mensaje.Lines = NewLines.Clone
        End If
        Return mensaje
    End Function

End Class
