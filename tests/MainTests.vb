''' <summary>
''' Checks Main's startup title and that Help &gt; Index starts hh.exe with the help file next to
''' the executable. The help test puts a shell script named hh.exe first on PATH, and the script
''' records its first argument in a file. It then polls for that file and compares the recorded
''' path. PATH is restored whatever the outcome.
''' </summary>
Public Class MainTests

    <Fact>
    Public Sub El_programa_arranca_con_Main_titulado_con_la_version()
        Dim m As Main = NuevoMain()
        Assert.Equal("SmartSign2 - V1.0.0.0", m.Text)
        m.Close()
    End Sub

    <Fact>
    Public Sub Help_Index_abre_la_ayuda_junto_al_ejecutable_con_hh_exe()
        ' Un hh.exe propio, delante en el PATH, anota el argumento con que se le llama
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "smartsign2-hh")
        Dim anotado As String = IO.Path.Combine(dir, "argumento")
        IO.Directory.CreateDirectory(dir)
        ' A leftover file from an earlier run is removed so it cannot satisfy the wait.
        IO.File.Delete(anotado)
        IO.File.WriteAllText(IO.Path.Combine(dir, "hh.exe"), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > " & anotado & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & IO.Path.Combine(dir, "hh.exe")).WaitForExit()
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        ' The directory is joined with ':', the Unix PATH separator, so the script is found before
        ' any other hh.exe.
        Environment.SetEnvironmentVariable("PATH", dir & ":" & path)
        Dim m As Main = NuevoMain()
        Try
            m.IndexToolStripMenuItem.PerformClick()
            Assert.True(EsperarA(Function() IO.File.Exists(anotado) AndAlso IO.File.ReadAllText(anotado) <> "", 10), "hh.exe no se ha ejecutado")
            ' The expected argument joins the folder and file name with a backslash.
            Dim ayuda As String = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\SmartSign2.chm"
            Assert.Equal(ayuda, IO.File.ReadAllText(anotado))
            ' The help file must contain the ASCII text "/SmartSign2.html".
            Assert.Contains("/SmartSign2.html", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(ayuda)))
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
            m.Close()
        End Try
    End Sub

End Class
