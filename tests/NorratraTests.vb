''' <summary>
''' Checks the NORRATRA settings helpers. A file extension sets both the sign and the language, and
''' an out-of-range saved sign falls back to NORRATRA 900. File filters are built from the sign and
''' language passed in.
''' </summary>
Public Class NorratraTests

    <Fact>
    Public Sub La_extension_en_minusculas_fija_cartel_e_idioma()
        NORRATRA.SetByExtension(".ss3")
        Assert.Equal("NORRATRA 900", NORRATRA.NombreCartel())
        ' ".ss3" selects NORRATRA 900 with NL, and ".ss10" selects BRISA with RU_PL and 8
        ' characters per line.
        Assert.Equal(CInt(NORRATRA.IDIOMA.NL), SmartSign2.My.Settings.IDIOMA_CARTEL)
        NORRATRA.SetByExtension(".ss10")
        Assert.Equal("BRISA", NORRATRA.NombreCartel())
        Assert.Equal(CInt(NORRATRA.IDIOMA.RU_PL), SmartSign2.My.Settings.IDIOMA_CARTEL)
        Assert.Equal(8, NORRATRA.CaracteresXLinea())
    End Sub

    <Fact>
    Public Sub NombreCartel_repone_un_valor_guardado_fuera_de_rango()
        ' 7 is outside the sign values. NombreCartel reports NORRATRA 900 and also writes that
        ' value back to the setting.
        SmartSign2.My.Settings.CARTEL = 7
        Assert.Equal("NORRATRA 900", NORRATRA.NombreCartel())
        Assert.Equal(CInt(NORRATRA.CARTEL.NORRATRA900), SmartSign2.My.Settings.CARTEL)
    End Sub

    <Fact>
    Public Sub GetFilter_sigue_al_cartel_y_al_idioma_dados()
        NORRATRA.SetCartel(NORRATRA.CARTEL.NORRATRA900)
        NORRATRA.SetIdioma(NORRATRA.IDIOMA.WE)
        ' The current settings are NORRATRA900/WE, yet the filters follow the arguments and use
        ' the extension in upper case.
        Assert.Equal("BRISA RU-PL   (*.SS10)|*.SS10", NORRATRA.GetFilter(NORRATRA.CARTEL.BRISA, NORRATRA.IDIOMA.RU_PL))
        Assert.Equal("NORRATRA700 NL   (*.SS6)|*.SS6", NORRATRA.GetFilter(NORRATRA.CARTEL.NORRATRA700, NORRATRA.IDIOMA.NL))
    End Sub

End Class
