Public Class NORRATRA
#Region "ENUMS"
#Region "CARTEL"
    ''' <summary>
    ''' These numbers are what gets stored in settings, so renumbering would misread saved
    ''' settings.
    ''' </summary>
    Public Enum CARTEL
        NORRATRA700 = 1
        NORRATRA900 = 2
        BRISA = 3
    End Enum
#End Region

#Region "IDIOMA"
    ''' <summary>
    ''' As with CARTEL, these numbers are persisted, so keep them stable.
    ''' </summary>
    Public Enum IDIOMA
        WE = 1
        NL = 2
        RU_PL = 3
    End Enum
#End Region
#End Region

#Region "FUNCTIONS"
    ' Indicamos el cartel
    Public Shared Sub SetCartel(ByVal valorCartel As CARTEL)
        My.Settings.CARTEL = valorCartel
        ' Saving here makes the choice survive a restart of the tool.
        My.Settings.Save()
    End Sub

    ' Obtenemos el cartel
    Public Shared Function GetCartel() As String
        Return My.Settings.CARTEL
    End Function

    ' Nombre del cartel en función del código
    Public Shared Function NombreCartel() As String
        Dim nombre As String = ""
        Select Case My.Settings.CARTEL
            Case NORRATRA.CARTEL.NORRATRA700
                nombre = "NORRATRA 700"
            Case NORRATRA.CARTEL.NORRATRA900
                nombre = "NORRATRA 900"
            Case NORRATRA.CARTEL.BRISA
                nombre = "BRISA"
            Case Else ' NORRATRA 900
                nombre = "NORRATRA 900"
                ' A stored value outside 1 to 3 is replaced by NORRATRA 900 and saved, so reading the
                ' name can write settings.
                SetCartel(NORRATRA.CARTEL.NORRATRA900)
        End Select
        Return nombre
    End Function

    ' Devuelve el numero de caracteres por linea en función del cartel
    Public Shared Function CaracteresXLinea() As Integer
        Dim numLinea As Integer
        ' Only BRISA has 8 characters per line. Unknown values fall back to 10 without changing
        ' the stored setting.
        Select Case My.Settings.CARTEL
            Case NORRATRA.CARTEL.NORRATRA700
                numLinea = 10
            Case NORRATRA.CARTEL.NORRATRA900
                numLinea = 10
            Case NORRATRA.CARTEL.BRISA
                numLinea = 8
            Case Else
                numLinea = 10
        End Select
        Return numLinea
    End Function

    ' Indicamos el idioma
    Public Shared Sub SetIdioma(ByVal valorIdioma As IDIOMA)
        My.Settings.IDIOMA_CARTEL = valorIdioma
        My.Settings.Save()
    End Sub

    ' Obtenemos el idioma
    Public Shared Function GetIdioma() As String
        Return My.Settings.IDIOMA_CARTEL
    End Function

    ' Obtenemos el nombre del idioma en función de un número
    Public Shared Function NombreIdioma(ByVal valorIdioma As IDIOMA) As String
        Dim nombre As String = ""
        Select Case valorIdioma
            Case NORRATRA.IDIOMA.WE ' WEST
                nombre = "WE"
            Case NORRATRA.IDIOMA.NL ' NL
                nombre = "NL"
            Case NORRATRA.IDIOMA.RU_PL ' RUSOS Y POLACOS
                nombre = "RU-PL"
            Case Else
                nombre = "WE"
                ' This resets the stored language to WE even when the out-of-range value came from
                ' the argument rather than from settings.
                SetIdioma(NORRATRA.IDIOMA.WE)
        End Select
        Return nombre
    End Function

    ' Obtenemos el nombre del fichero de idioma
    Public Shared Function FicheroIdioma(ByVal valorIdioma As IDIOMA) As String
        Dim nombre As String = ""
        ' Unlike NombreIdioma, an unknown value here falls back to WE without touching settings.
        Select Case valorIdioma
            Case NORRATRA.IDIOMA.WE ' WEST
                nombre = "WE"
            Case NORRATRA.IDIOMA.NL ' NL
                nombre = "NL"
            Case NORRATRA.IDIOMA.RU_PL ' RU Y PL
                nombre = "RU-PL"
            Case Else ' WE
                nombre = "WE"
        End Select
        Return nombre
    End Function

    Public Shared Sub SetByExtension(ByVal extension As String)
        ' ToUpper makes the match case-insensitive, so ".ss3" selects NORRATRA 900 with NL. The
        ' extension must include the leading dot, and a Nothing value throws.
        Select Case extension.ToUpper
            Case ".SS2" '- NORRATRA 900 / NORRATRA 900 - WEST
                My.Settings.CARTEL = NORRATRA.CARTEL.NORRATRA900
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.WE
            Case ".SS3" ' NORRATRA 900 - NL
                My.Settings.CARTEL = NORRATRA.CARTEL.NORRATRA900
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.NL
            Case ".SS4" ' NORRATRA 900 - PL - RU
                My.Settings.CARTEL = NORRATRA.CARTEL.NORRATRA900
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.RU_PL
            Case ".SS5" '- NORRATRA 700 / NORRATRA 700 - WEST
                My.Settings.CARTEL = NORRATRA.CARTEL.NORRATRA700
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.WE
            Case ".SS6" ' NORRATRA 700 - NL
                My.Settings.CARTEL = NORRATRA.CARTEL.NORRATRA700
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.NL
            Case ".SS7" ' NORRATRA 700 - PL - RU
                My.Settings.CARTEL = NORRATRA.CARTEL.NORRATRA700
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.RU_PL
            Case ".SS8" '- BRISA / BRISA - WEST
                My.Settings.CARTEL = NORRATRA.CARTEL.BRISA
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.WE
            Case ".SS9" ' BRISA - NL
                My.Settings.CARTEL = NORRATRA.CARTEL.BRISA
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.NL
            Case ".SS10" ' BRISA - PL - RU
                My.Settings.CARTEL = NORRATRA.CARTEL.BRISA
                My.Settings.IDIOMA_CARTEL = NORRATRA.IDIOMA.RU_PL
        End Select
        ' An unrecognised extension leaves both settings unchanged, yet they are still saved.
        My.Settings.Save()
    End Sub

    Public Shared Function GetFilter(ByVal valorCartel As CARTEL, ByVal valorIdioma As IDIOMA) As String
        Dim filtro As String = "NORRATRA 900 - WE|*.SS2"

        ' The filter is built from the given sign and language. When no pair matches, the SS2
        ' default set above is returned.
        If valorCartel = NORRATRA.CARTEL.NORRATRA900 Then
            If valorIdioma = NORRATRA.IDIOMA.WE Then
                filtro = "NORRATRA900 WE   (*.SS2)|*.SS2"
            End If

            If valorIdioma = NORRATRA.IDIOMA.NL Then
                filtro = "NORRATRA900 NL   (*.SS3)|*.SS3"
            End If

            If valorIdioma = NORRATRA.IDIOMA.RU_PL Then
                filtro = "NORRATRA900 RU-PL   (*.SS4)|*.SS4"
            End If
        End If

        If valorCartel = NORRATRA.CARTEL.NORRATRA700 Then
            If valorIdioma = NORRATRA.IDIOMA.WE Then
                filtro = "NORRATRA700 WE   (*.SS5)|*.SS5"
            End If

            If valorIdioma = NORRATRA.IDIOMA.NL Then
                filtro = "NORRATRA700 NL   (*.SS6)|*.SS6"
            End If

            If valorIdioma = NORRATRA.IDIOMA.RU_PL Then
                filtro = "NORRATRA700 RU-PL   (*.SS7)|*.SS7"
            End If
        End If

        If valorCartel = NORRATRA.CARTEL.BRISA Then
            If valorIdioma = NORRATRA.IDIOMA.WE Then
                filtro = "BRISA WE   (*.SS8)|*.SS8"
            End If

            If valorIdioma = NORRATRA.IDIOMA.NL Then
                filtro = "BRISA NL   (*.SS9)|*.SS9"
            End If

            If valorIdioma = NORRATRA.IDIOMA.RU_PL Then
                filtro = "BRISA RU-PL   (*.SS10)|*.SS10"
            End If
        End If

        Return filtro
    End Function
#End Region

End Class
