Public Class CartelConf
    Private AvisoModificar As Boolean = False

    Private Sub CartelConf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A stored value outside the track bars' 0 to 255 range throws here, and the catch
            ' then skips every field below.
            TrackBar1.Value = My.Settings.NBINT_MSG
            TrackBar2.Value = My.Settings.NBINT_SM

            TextBox1.Text = My.Settings.VSCROLL
            TextBox2.Text = My.Settings.VESTATICO

            'Cartel
            Dim result As String
            result = NORRATRA.GetCartel()
            ' GetCartel returns text, so it is compared with the enum's numeric string. Unknown
            ' values fall back to NORRATRA900.
            If result = CStr(NORRATRA.CARTEL.NORRATRA900) Then
                rbNorratra900.Checked = True
            ElseIf result = CStr(NORRATRA.CARTEL.NORRATRA700) Then
                rbNorratra700.Checked = True
            ElseIf result = CStr(NORRATRA.CARTEL.BRISA) Then
                rbBrisa.Checked = True
            Else
                rbNorratra900.Checked = True
            End If

            'Idioma
            result = NORRATRA.GetIdioma()
            ' Unknown values fall back to WE.
            If result = CStr(NORRATRA.IDIOMA.WE) Then
                rbWE.Checked = True
            ElseIf result = CStr(NORRATRA.IDIOMA.NL) Then
                rbNE.Checked = True
            ElseIf result = CStr(NORRATRA.IDIOMA.RU_PL) Then
                rbRUPO.Checked = True
            Else
                rbWE.Checked = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            'Cartel
            If rbNorratra900.Checked = True Then
                NORRATRA.SetCartel(NORRATRA.CARTEL.NORRATRA900)
            End If
            If rbNorratra700.Checked = True Then
                NORRATRA.SetCartel(NORRATRA.CARTEL.NORRATRA700)
            End If
            If rbBrisa.Checked = True Then
                NORRATRA.SetCartel(NORRATRA.CARTEL.BRISA)
            End If

            'Idioma
            If rbWE.Checked = True Then
                NORRATRA.SetIdioma(NORRATRA.IDIOMA.WE)
            End If
            If rbNE.Checked = True Then
                NORRATRA.SetIdioma(NORRATRA.IDIOMA.NL)
            End If
            If rbRUPO.Checked = True Then
                NORRATRA.SetIdioma(NORRATRA.IDIOMA.RU_PL)
            End If

            My.Settings.NBINT_MSG = TrackBar1.Value
            My.Settings.NBINT_SM = TrackBar2.Value
            ' Text that is not numeric is stored as 0 instead of raising.
            If IsNumeric(TextBox1.Text) Then
                My.Settings.VSCROLL = TextBox1.Text
            Else
                My.Settings.VSCROLL = 0
            End If

            If IsNumeric(TextBox2.Text) Then
                My.Settings.VESTATICO = TextBox2.Text
            Else
                My.Settings.VESTATICO = 0
            End If

            ' Runs only if nothing above threw; the form closes either way.
            My.Settings.Save()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        'Cerrar el formulario
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRestore.Click
        Dim resp As MsgBoxResult
        resp = MsgBox(My.Resources.Strings.CartelconfMsgboxRestaurar, MsgBoxStyle.YesNo)
        ' Only refills the controls; the defaults are stored only when Button1 is pressed.
        If resp = MsgBoxResult.Yes Then
            Try
                TrackBar1.Value = My.Settings.defaultNBINT_MSG
                TrackBar2.Value = My.Settings.defaultNBINT_SM

                TextBox1.Text = My.Settings.defaultVSCROLL
                TextBox2.Text = My.Settings.defaultVESTATICO

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Warns once per opened form, on first focus of a brightness or speed control. Yes unlocks all
    ''' four; No disables their group, so none can be edited (not even by the click that brought the
    ''' warning), and moves focus to Button2.
    ''' </summary>
    Private Sub Control_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Enter, TrackBar2.Enter, TextBox1.Enter, TextBox2.Enter
        If Not AvisoModificar Then
            AvisoModificar = True
            Dim resp As MsgBoxResult
            resp = MsgBox(My.Resources.Strings.CartelconfMsgboxNoresponsable, MsgBoxStyle.YesNo)
            ' A click that brought the warning grabs the mouse for this control once it returns
            ' (Mono), so the next click would not reach Cancel or OK: the grab is let go after it.
            BeginInvoke(New MethodInvoker(Sub() CType(sender, Windows.Forms.Control).Capture = False))
            If resp = MsgBoxResult.Yes Then
                CType(sender, Windows.Forms.Control).Select()
            Else
                GroupBox1.Enabled = False
                Button2.Select()
            End If
        End If
    End Sub
End Class
