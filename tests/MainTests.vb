Public Class MainTests

    <Fact>
    Public Sub El_programa_arranca_con_Main_titulado_con_la_version()
        Dim m As Main = NuevoMain()
        Assert.Equal("SmartSign2 - V1.0.0.0", m.Text)
        m.Close()
    End Sub

End Class
