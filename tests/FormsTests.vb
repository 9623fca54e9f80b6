Public Class FormsTests

    ' Los botones visibles de un control y de sus hijos
    Private Shared Function Botones(ByVal c As Control) As IEnumerable(Of Control)
        Return Todos(c).Where(Function(h) h.Visible AndAlso TypeOf h Is ButtonBase).ToList()
    End Function

    <Theory>
    <InlineData(GetType(Main))>
    <InlineData(GetType(CartelSelect))>
    <InlineData(GetType(CartelConf))>
    <InlineData(GetType(Audio))>
    <InlineData(GetType(MSGloader))>
    Public Sub Cada_formulario_abre_con_sus_controles_colocados(ByVal tipo As Type)
        Dim f As Form = Activator.CreateInstance(tipo)
        f.Show()
        Application.DoEvents()
        ' No two visible buttons may share a screen position, and each must have either a text or
        ' a name.
        Dim sitios = Botones(f).Select(Function(b) b.RectangleToScreen(b.ClientRectangle).Location).ToList()
        Assert.Equal(sitios.Count, sitios.Distinct().Count())
        Assert.All(Botones(f), Sub(b) Assert.NotEqual("", b.Text & b.Name))
        If TypeOf f Is Main Then
            Assert.All(CType(f, Main).ToolStrip.Items.OfType(Of ToolStripButton), Sub(b) Assert.NotNull(b.Image))
            ' Setting ChangeLang before closing keeps the process alive for later tests, as the
            ' helper that creates Main notes.
            CType(f, Main).ChangeLang = True
        ElseIf TypeOf f Is Audio Then
            Assert.Equal(3, CType(f, Audio).ImageList1.Images.Count)
        ElseIf TypeOf f Is MSGloader Then
            Assert.Equal(4, CType(f, MSGloader).ImageList2.Images.Count)
        Else
            ' The remaining forms must show at least two visible buttons.
            Assert.True(sitios.Count >= 2)
        End If
        f.Close()
    End Sub

    <Fact>
    Public Sub El_cambio_de_idioma_deja_un_Main_en_espanol_y_el_proceso_sigue()
        SmartSign2.My.Settings.LNG = "en"
        Dim m As Main = NuevoMain()
        NuevoEditor(m, NORRATRA.CARTEL.NORRATRA900, NORRATRA.IDIOMA.WE)
        ' The timer waits for LangConf, picks the second language and confirms, so the modal
        ' dialog opened by the menu is answered.
        AlAbrir("LangConf", Sub(f)
                                CType(f, LangConf).ComboBox1.SelectedIndex = 1
                                CType(f, LangConf).Button1.PerformClick()
                            End Sub)
        Try
            m.IdiomaToolStripMenuItem.PerformClick()
            Application.DoEvents()
            ' The old Main is disposed, and exactly one new Main must be open.
            Assert.True(m.IsDisposed)
            Dim nuevo As Main = Application.OpenForms.OfType(Of Main)().Single()
            nuevo.ChangeLang = True
            Assert.Equal("es", SmartSign2.My.Settings.LNG)
            Assert.Equal("&Archivo", nuevo.FileMenu.Text)
            Assert.Equal("Mensajes", nuevo.String1.Text)
            nuevo.Close()
        Finally
            ' English is restored in both the setting and the UI culture so later tests see
            ' English texts.
            SmartSign2.My.Settings.LNG = "en"
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en")
        End Try
    End Sub

End Class
