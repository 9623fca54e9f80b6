Public Class LangConf
    ' Idiomas del interfaz que se distribuyen, en el orden del ComboBox: los recursos neutros
    ' (inglés) y los españoles (es\SmartSign2.resources.dll).
    Private ReadOnly Codigos() As String = {"en", "es"}

    ''' <summary>
    ''' Shows the stored language; an unknown LNG falls back to English.
    ''' </summary>
    Private Sub LangConf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.SelectedIndex = Math.Max(0, Array.IndexOf(Codigos, LCase(Microsoft.VisualBasic.Left(My.Settings.LNG, 2))))
    End Sub

    ''' <summary>
    ''' Stores the language, switches the UI culture and brings the main window back in it: a new
    ''' Main is shown and becomes the application's main form, and the old one gets ChangeLang set
    ''' so that Main_FormClosing does not call End. The old one closes, with its editors, once this
    ''' dialog is gone (Main.IdiomaToolStripMenuItem_Click): a form that a modal dialog disables
    ''' ignores Close under Mono.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim codigo As String = Codigos(ComboBox1.SelectedIndex)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Sin cambio de idioma no hay nada que rehacer
        If codigo = My.Settings.LNG Then Exit Sub

        My.Settings.LNG = codigo
        My.Settings.Save()
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(codigo)

        Dim anterior As Main = TryCast(Me.Owner, Main)
        Dim nuevo As New Main
        nuevo.Show()
        ' El nuevo formulario pasa a ser el principal antes de cerrar el anterior
        My.Application.ApplicationContext.MainForm = nuevo
        If anterior IsNot Nothing Then
            anterior.ChangeLang = True
        End If
    End Sub
End Class
