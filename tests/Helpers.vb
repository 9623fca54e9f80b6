Imports System.Reflection

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

' Ayudas de las pruebas: contestar los cuadros modales que abre el programa
Public Module Helpers

    ' El programa lee sus tablas de caracteres y su ayuda junto al ejecutable, que en las pruebas es el del test host
    Sub New()
        Dim origen As String = IO.Path.GetDirectoryName(New Uri(GetType(Main).Assembly.CodeBase).LocalPath)
        Dim destino As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        For Each f As String In {"charsWE.h", "convertWE.h", "SmartSign2.chm"}
            IO.File.Copy(IO.Path.Combine(origen, f), IO.Path.Combine(destino, f), True)
        Next
        ' Los dialogos de fichero de Mono se abren en el escritorio y, si esa carpeta no existe, no aceptan la ruta escrita
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
    End Sub

    ' Cuando se abra un formulario modal cuyo tipo se llama typeName, ejecuta accion sobre el (una vez);
    ' el temporizador devuelto se para entonces
    Public Function AlAbrir(ByVal typeName As String, ByVal accion As Action(Of Form)) As Timer
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType().Name = typeName AndAlso f.Visible Then
                                       t.Stop()
                                       accion(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ' Contesta el proximo MsgBox con la respuesta dada
    Public Function Contestar(ByVal respuesta As DialogResult) As Timer
        Return AlAbrir("MessageBoxForm", Sub(f) f.DialogResult = respuesta)
    End Function

    ' Contesta el proximo dialogo de fichero (Open o Save) con la ruta dada
    Public Function ElegirFichero(ByVal ruta As String) As Timer
        Return AlAbrir("DialogForm", Sub(f)
                                  Dim c As Control() = Todos(f).ToArray()
                                  c.OfType(Of ComboBox)().First(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown).Text = ruta
                                  c.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                              End Sub)
    End Function

    ' Los controles de c y de sus hijos
    Public Iterator Function Todos(ByVal c As Control) As IEnumerable(Of Control)
        For Each h As Control In c.Controls
            Yield h
            For Each n As Control In Todos(h)
                Yield n
            Next
        Next
    End Function

    ' Procesa los eventos de la interfaz hasta que se cumpla la condicion (como mucho segundos)
    Public Function EsperarA(ByVal condicion As Func(Of Boolean), ByVal segundos As Integer) As Boolean
        Dim fin As Date = Now.AddSeconds(segundos)
        Do Until condicion()
            If Now > fin Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ' El formulario principal, tal como lo crea My.Application, mostrado
    Public Function NuevoMain() As Main
        Dim app As Object = SmartSign2.My.MyProject.Application
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        app.GetType().GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim frm As Main = app.GetType().GetProperty("MainForm", flags).GetValue(app, Nothing)
        frm.ChangeLang = True ' cerrar la ventana en las pruebas no termina el proceso
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' Un editor nuevo de Main para el cartel y el idioma dados, contestando CartelSelect con OK
    Public Function NuevoEditor(ByVal m As Main, ByVal cartel As NORRATRA.CARTEL, ByVal idioma As NORRATRA.IDIOMA) As Editor
        NORRATRA.SetCartel(cartel)
        NORRATRA.SetIdioma(idioma)
        AlAbrir("CartelSelect", Sub(f) CType(f, CartelSelect).Button1.PerformClick())
        m.Crear_mdi_child()
        Application.DoEvents()
        Return m.FrmActivo
    End Function

End Module
