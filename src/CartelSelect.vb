''' <summary>
''' Lets the user choose a cartel model and a language with two sets of radio buttons. On load it
''' reads the stored values through NORRATRA.GetCartel and NORRATRA.GetIdioma and checks the
''' matching buttons. Clicking Button1 writes the checked choices back through NORRATRA.SetCartel
''' and NORRATRA.SetIdioma, then calls My.Settings.Save.
''' </summary>
Public Class CartelSelect

    ''' <summary>
    ''' Any stored model or language not matched here falls back to NORRATRA900 and WE, so each group
    ''' always opens with exactly one button checked.
    ''' </summary>
    Private Sub CartelSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cartelActual As String
        Dim idiomaActual As String
        cartelActual = NORRATRA.GetCartel
        If cartelActual = NORRATRA.CARTEL.NORRATRA900 Then
            Me.rbNorratra900.Checked = True
        ElseIf cartelActual = NORRATRA.CARTEL.NORRATRA700 Then
            Me.rbNorratra700.Checked = True
        ElseIf cartelActual = NORRATRA.CARTEL.BRISA Then
            Me.rbBrisa.Checked = True
        Else
            Me.rbNorratra900.Checked = True
        End If

        idiomaActual = NORRATRA.GetIdioma
        If idiomaActual = NORRATRA.IDIOMA.WE Then
            Me.rbWE.Checked = True
        ElseIf idiomaActual = NORRATRA.IDIOMA.NL Then
            ' The rbNE button maps to IDIOMA.NL, and rbRUPO maps to RU_PL, so button names and
            ' enum names do not match.
            Me.rbNE.Checked = True
        ElseIf idiomaActual = NORRATRA.IDIOMA.RU_PL Then
            Me.rbRUPO.Checked = True
        Else
            Me.rbWE.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Each button is tested on its own, so a group with no button checked leaves its setting
    ''' unchanged.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Me.rbNorratra900.Checked = True Then
            NORRATRA.SetCartel(NORRATRA.CARTEL.NORRATRA900)
        End If

        If Me.rbNorratra700.Checked = True Then
            NORRATRA.SetCartel(NORRATRA.CARTEL.NORRATRA700)
        End If

        If Me.rbBrisa.Checked = True Then
            NORRATRA.SetCartel(NORRATRA.CARTEL.BRISA)
        End If

        If Me.rbWE.Checked = True Then
            NORRATRA.SetIdioma(NORRATRA.IDIOMA.WE)
        End If

        If Me.rbNE.Checked = True Then
            NORRATRA.SetIdioma(NORRATRA.IDIOMA.NL)
        End If

        If Me.rbRUPO.Checked = True Then
            NORRATRA.SetIdioma(NORRATRA.IDIOMA.RU_PL)
        End If

        ' Save runs once, after both the model and the language have been set.
        My.Settings.Save()
    End Sub
End Class
