' Acts as the MDI parent window of the sign-message editor. It opens Editor child windows, either
' blank after a CartelSelect choice or from a file whose extension NORRATRA.SetByExtension
' interprets, and sends menu and toolbar commands to whichever child FrmActivo returns. Cut, copy
' and paste move one Editor.Mensaje of the active child's MensList through the clipboard, keyed by
' the array's type name. Printing first builds the shared DocStr text with RellenarDoc or
' RellenarDoc_simple, then pdoc_PrintPage pages through it. Closing this window ends the whole
' process unless ChangeLang is set.
Imports System.Drawing.Printing
Imports System.IO
Public Class Main
    ''' <summary>
    ''' Shared by print, preview and page setup, so margins and orientation chosen in page setup
    ''' carry into later prints; WithEvents lets pdoc_PrintPage draw its pages.
    ''' </summary>
    Public WithEvents pdoc As New PrintDocument
    ''' <summary>
    ''' Text to print, rebuilt by RellenarDoc or RellenarDoc_simple right before each print or
    ''' preview and read page by page in pdoc_PrintPage.
    ''' </summary>
    Dim DocStr As String = ""
    Private LocRM As New System.Resources.ResourceManager(GetType(Main))
    ''' <summary>
    ''' When True, Main_FormClosing lets this form close without ending the application.
    ''' </summary>
    Public ChangeLang As Boolean = False
    ''' <summary>
    ''' Advanced on every call to Crear_mdi_child, including calls cancelled at the selection
    ''' dialog, and never lowered; it numbers the titles of new blank windows.
    ''' </summary>
    Private m_ChildFormNumber As Integer

    ' El editor activo (la ventana MDI hija activa), Nothing si no hay ninguno
    Public ReadOnly Property FrmActivo() As Editor
        Get
            ' TryCast also gives Nothing when the active child is some other form type, so every
            ' command handler checks for Nothing before using it.
            Return TryCast(Me.ActiveMdiChild, Editor)
        End Get
    End Property

    ''' <summary>
    ''' Sets the title from the assembly's title and version, then opens, each in its own Editor
    ''' window, every command-line argument that names an existing file with an extension from .ss2
    ''' to .ss10.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title + " - V" + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString + "." + My.Application.Info.Version.Build.ToString + "." + My.Application.Info.Version.MinorRevision.ToString
        Me.Cursor = Cursors.AppStarting()
        Dim FileToOpen As String
        ' Sized to the argument count; with no arguments this declares an empty array of upper
        ' bound -1, which the Count = 0 branch replaces.
        Dim CommandLineItems(My.Application.CommandLineArgs.Count - 1) As String
        Dim X As Integer = 0
        Dim Value As String
        For Each Value In My.Application.CommandLineArgs
            Try
                CommandLineItems(X) = Value
            Catch ex As Exception
                CommandLineItems(X) = "Could not write argument."
            End Try
            X += 1
        Next
        Try
            ' With no arguments the array gets a single Nothing entry and the matching loop is
            ' skipped, so no window opens.
            If My.Application.CommandLineArgs.Count = 0 Then
                ReDim CommandLineItems(0)
                CommandLineItems(0) = Nothing
            Else
                For X = 0 To CommandLineItems.Length - 1
                    ' The last four characters hold the extension, so ".ss10" needs its own
                    ' five-character test. For "C:\x\a.ss10", the last four characters are "ss10",
                    ' which matches no four-character pattern, while Mid(s, Length - 4, 5) gives
                    ' ".ss10". Shorter arguments are skipped, as Mid needs a start of 1 or more.
                    If CommandLineItems(X).Length > 4 AndAlso (Mid(CommandLineItems(X), CommandLineItems(X).Length - 3, 4) = ".ss2" Or Mid(CommandLineItems(X), CommandLineItems(X).Length - 3, 4) = ".ss3" Or Mid(CommandLineItems(X), CommandLineItems(X).Length - 3, 4) = ".ss4" Or Mid(CommandLineItems(X), CommandLineItems(X).Length - 3, 4) = ".ss5" Or Mid(CommandLineItems(X), CommandLineItems(X).Length - 3, 4) = ".ss6" Or Mid(CommandLineItems(X), CommandLineItems(X).Length - 3, 4) = ".ss7" Or Mid(CommandLineItems(X), CommandLineItems(X).Length - 3, 4) = ".ss8" Or Mid(CommandLineItems(X), CommandLineItems(X).Length - 3, 4) = ".ss9" Or Mid(CommandLineItems(X), CommandLineItems(X).Length - 4, 5) = ".ss10") Then
                        FileToOpen = CommandLineItems(X)
                        ' A matching name that does not exist on disk is skipped without a
                        ' message.
                        If System.IO.File.Exists(FileToOpen) Then
                            StartUpOpen(FileToOpen)
                        End If
                    End If
                Next
            End If
            'resto del código (programa principal)
        Catch ex As Exception
            ' An error while opening one argument ends the loop, so any later arguments are not
            ' opened.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            FileToOpen = ""
            ReDim CommandLineItems(0)
            CommandLineItems(0) = Nothing
        End Try
        Me.Cursor = Cursors.Default()
    End Sub

    ''' <summary>
    ''' New from the file menu, the window menu and the toolbar all end here, creating a blank
    ''' editor through Crear_mdi_child without a path.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, NewWindowToolStripMenuItem.Click, NewToolStripButton.Click
        Crear_mdi_child()
    End Sub

    ''' <summary>
    ''' With an empty Ruta the user picks a sign in CartelSelect, and cancelling returns without a
    ''' window. With a path, the sign type comes from the file extension instead. The new Editor is
    ''' shown as the active MDI child, which is why OpenFile and StartUpOpen can reach it through
    ''' FrmActivo right after this call.
    ''' </summary>
    Public Sub Crear_mdi_child(Optional ByVal Ruta As String = "")

        Dim frm As Editor
        m_ChildFormNumber = m_ChildFormNumber + 1
        If Ruta = "" Then
            Dim CartelSel As New CartelSelect
            If CartelSel.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            frm = New Editor
            ' For the third window created, the title ends with String1's text followed by 3.
            frm.Text = NORRATRA.NombreCartel + " - " + NORRATRA.NombreIdioma(NORRATRA.GetIdioma) + " - " + Me.String1.Text & m_ChildFormNumber
        Else
            ' The extension is handed to NORRATRA before the Editor is created and before the title
            ' reads NORRATRA.NombreCartel and NORRATRA.NombreIdioma.
            NORRATRA.SetByExtension(System.IO.Path.GetExtension(Ruta))
            frm = New Editor
            frm.Ruta = Ruta
            frm.Text = NORRATRA.NombreCartel + " - " + NORRATRA.NombreIdioma(NORRATRA.GetIdioma) + " - " + Ruta
        End If
        frm.MdiParent = Me
        frm.Show()
        frm.Select()
        Me.Cursor = Me.DefaultCursor

    End Sub

    ''' <summary>
    ''' One file per dialog: the path goes to Crear_mdi_child, which sets NORRATRA from the
    ''' extension and shows the window, then Abrir_Archivo loads it into that window. Errors are
    ''' shown in a message box.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        Me.Cursor = Cursors.AppStarting()
        Dim OpenFileDialog As New OpenFileDialog
        With OpenFileDialog
            ' The first entry matches any extension starting with .ss; each other entry matches a
            ' single extension from .SS2 to .SS10.
            .Filter = "All SmartSign   (*.SS2, *.SS3, *.SS4, *.SS5, *.SS6, *.SS8, *.SS9, *.SS10)|*.ss*|NORRATRA900 WE   (*.SS2)|*.SS2|NORRATRA900 NL   (*.SS3)|*.SS3|NORRATRA900 RU-PL   (*.SS4)|*.SS4|NORRATRA700 WE   (*.SS5)|*.SS5|NORRATRA700 NL   (*.SS6)|*.SS6|NORRATRA700 RU-PL   (*.SS7)|*.SS7|BRISA WE   (*.SS8)|*.SS8|BRISA NL   (*.SS9)|*.SS9|BRISA RU-PL   (*.SS10)|*.SS10"
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim FileToOpen As String = .FileName
                Try
                    Crear_mdi_child(.FileName)
                    ' FrmActivo is the window Crear_mdi_child just showed.
                    With FrmActivo
                        .Abrir_Archivo(FileToOpen)
                        ' The title is built again after Abrir_Archivo, so it uses the NORRATRA
                        ' values as they stand once the file is loaded.
                        .Text = NORRATRA.NombreCartel + " - " + NORRATRA.NombreIdioma(NORRATRA.GetIdioma) + " - " + FileToOpen
                        .Ruta = FileToOpen
                    End With
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
            End If
        End With
        Me.Cursor = Cursors.Default()

    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies the first selected message to the clipboard, then removes it from MensList and
    ''' refreshes the list. Only the first selected item is affected.
    ''' </summary>
    Public Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        If FrmActivo Is Nothing Then
            Exit Sub
        End If

        Try
            If FrmActivo.Lista.SelectedItems.Count > 0 Then

                If FrmActivo.MensList Is Nothing Then
                    Exit Sub
                End If
                '27/05/2014 INICIO
                Dim DOB As New DataObject()
                ' The format name is the MensList array type's name while the stored value is a
                ' single Mensaje; the paste handler looks up the same name.
                DOB.SetData(FrmActivo.MensList.GetType().ToString(), FrmActivo.MensList(FrmActivo.Lista.SelectedItems(0).Index))
                ' False keeps the data off the clipboard once the application exits.
                Clipboard.SetDataObject(DOB, False)
                '27/05/2014 FIN

                Dim Idx, A As Long
                ' Example: with five messages (UBound 4) and index 1, entries 2 to 4 move to 1 to
                ' 3 and the array shrinks to UBound 3. Cutting the only message leaves an empty
                ' array, not Nothing.
                Idx = FrmActivo.Lista.SelectedItems(0).Index
                A = UBound(FrmActivo.MensList)
                For x As Long = Idx To A - 1
                    FrmActivo.MensList(x) = FrmActivo.MensList(x + 1)
                Next x
                ReDim Preserve FrmActivo.MensList(A - 1)
                FrmActivo.Refrescar_Lista()
                ' The changed flag is only raised while Main is visible.
                If Me.Visible Then FrmActivo.m_changed = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Same clipboard step as cut, but MensList and the list are left unchanged.
    ''' </summary>
    Public Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        If FrmActivo Is Nothing Then
            Exit Sub
        End If
        Try
            If FrmActivo.Lista.SelectedItems.Count > 0 Then
                If FrmActivo.MensList Is Nothing Then
                    Exit Sub
                End If

                'AGRGADO
                '27/05/2014 INICIO
                Dim DOB As New DataObject()
                DOB.SetData(FrmActivo.MensList.GetType().ToString(), FrmActivo.MensList(FrmActivo.Lista.SelectedItems(0).Index))
                Clipboard.SetDataObject(DOB, False)
                '27/05/2014 FIN


            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' The pasted message always goes at the end of MensList, whatever is selected. A slot is added
    ''' first because the clipboard format name comes from the array's type, which needs a
    ''' non-Nothing array.
    ''' </summary>
    Public Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        If FrmActivo Is Nothing Then
            Exit Sub
        End If
        Try
            Dim DOb As IDataObject = Clipboard.GetDataObject
            Dim ObjTYpe As String
            Dim UB0 As Integer
            If FrmActivo.MensList Is Nothing Then
                ' From Nothing, the array gets one slot at index 0.
                ReDim FrmActivo.MensList(0)
                UB0 = 0
            Else
                ' Example: with three messages UB0 is 3, the array grows to indices 0 to 3, and
                ' slot 3 takes the paste.
                UB0 = FrmActivo.MensList.Length
                ReDim Preserve FrmActivo.MensList(UB0)
            End If

            ObjTYpe = FrmActivo.MensList.GetType().ToString()
            If DOb.GetDataPresent(ObjTYpe) Then
                FrmActivo.MensList(UB0) = CType(DOb.GetData(ObjTYpe), Editor.Mensaje)
                FrmActivo.Refrescar_Lista()
                If Me.Visible Then FrmActivo.m_changed = True
            Else
                ' Nothing to paste: the new slot goes again
                ReDim Preserve FrmActivo.MensList(UB0 - 1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ' Visibility follows the item's Checked state as it stands when Click fires; the status
        ' bar item works the same way.
        Me.ToolStrip.Visible = Me.ToolBarToolStripMenuItem.Checked
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        Me.StatusStrip.Visible = Me.StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        ' Each of the four layout items passes one MdiLayout value to LayoutMdi.
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        Dim ChildForm As Form

        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim AboutBox As New AboutBox1
        AboutBox.ShowDialog(Me)
    End Sub

    Private Sub IdiomaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdiomaToolStripMenuItem.Click
        Dim IdiomaBox As New LangConf
        ' ShowDialog blocks, so ChangeLang is read only after LangConf has closed.
        IdiomaBox.ShowDialog(Me)
        ' LangConf sets ChangeLang when the language changes: the new Main is open by now
        If ChangeLang Then Me.Close()

    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolStripButton.Click
        If FrmActivo Is Nothing Then
            Exit Sub
        End If
        ' Saving and Save As act only on the active editor; with none open, nothing happens.
        FrmActivo.Guardar_Archivo()
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        If FrmActivo Is Nothing Then
            Exit Sub
        End If
        FrmActivo.Guardar_Archivo_como()
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim CartelBox As New CartelConf
        CartelBox.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Runs once per printed page. intPosRTB is Static, so it keeps the character offset into
    ''' DocStr between pages and goes back to 0 after the last page, ready for the next print or
    ''' preview. The font is created and disposed on every page.
    ''' </summary>
    Private Sub pdoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles pdoc.PrintPage
        Static intPosRTB As Integer
        Dim prtFont As New Font("ArialBrametor", 12)
        Dim intCharFit, intMaxLinesOnPage As Integer
        Dim sf As StringFormat
        Dim rectCanvas As RectangleF
        Dim intMaxHeightOfPage, intLinesFilled As Integer
        Dim intMaximumWidthOfPage As Integer
        Dim intLPosition, intTPosition As Integer
        With pdoc.DefaultPageSettings
            ' The page figures are in hundredths of an inch; for example A4 (827 by 1169) with 100
            ' on every margin leaves 627 wide and 969 high.
            intMaxHeightOfPage = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            intMaximumWidthOfPage = .PaperSize.Width - .Margins.Left - .Margins.Right
            intLPosition = .Margins.Left
            intTPosition = .Margins.Top
        End With
        ' In landscape the usable width and height swap, while the left and top margins stay as
        ' read.
        If pdoc.DefaultPageSettings.Landscape Then
            Dim intTemp As Integer
            intTemp = intMaxHeightOfPage
            intMaxHeightOfPage = intMaximumWidthOfPage
            intMaximumWidthOfPage = intTemp
        End If
        ' Under Mono the printer's Graphics draws one unit as one point (1/72 inch), not as the
        ' hundredth of an inch of the page settings; the preview's Graphics does use hundredths.
        ' So the printer draws in points, and the page figures are turned into points.
        If Not pdoc.PrintController.IsPreview Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            ' Example: 969 hundredths become 969 * 72 / 100 = 697.68, stored as 698 because
            ' assigning to Integer rounds.
            intMaxHeightOfPage = intMaxHeightOfPage * 72 / 100
            intMaximumWidthOfPage = intMaximumWidthOfPage * 72 / 100
            intLPosition = intLPosition * 72 / 100
            intTPosition = intTPosition * 72 / 100
        End If
        intMaxLinesOnPage = intMaxHeightOfPage / prtFont.Height
        rectCanvas = New RectangleF(intLPosition, intTPosition, intMaximumWidthOfPage, intMaxHeightOfPage)
        sf = New StringFormat(StringFormatFlags.LineLimit)
        ' Mid is 1-based, so intPosRTB + 1 starts at the first character not yet printed. With
        ' LineLimit, MeasureString counts in intCharFit only the characters of whole lines that
        ' fit the area, and DrawString uses the same format and area, so the offset moves on by
        ' that count.
        e.Graphics.MeasureString(Mid(DocStr, intPosRTB + 1), prtFont, New SizeF(intMaximumWidthOfPage, intMaxHeightOfPage), sf, intCharFit, intLinesFilled)
        e.Graphics.DrawString(Mid(DocStr, intPosRTB + 1), prtFont, Brushes.Black, rectCanvas, sf)
        intPosRTB += intCharFit
        ' Example: with DocStr of 5000 characters and 2100 fitting on each page, the offset goes
        ' 2100, 4200, 5000; the third page is the last and the offset resets.
        If intPosRTB < DocStr.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            intPosRTB = 0
        End If
        prtFont.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the detailed listing: for each message a header with String2's text, index and title,
    ''' dashes, String3's text with the MScroll mode, the first eight Lines, String4's text with the
    ''' MScrollF mode, then the remaining Lines. Errors are shown and leave DocStr as far as it was
    ''' built.
    ''' </summary>
    Private Function RellenarDoc() As Boolean
        If FrmActivo Is Nothing Then
            Exit Function
        End If
        Try
            DocStr = ""
            With FrmActivo
                If FrmActivo.MensList Is Nothing Then
                    Exit Function
                End If
                For i As Integer = 0 To FrmActivo.MensList.Length - 1
                    DocStr = DocStr + String2.Text + i.ToString + " --> " + FrmActivo.MensList(i).Titulo
                    DocStr += vbCrLf + "-----------------------------------" + vbCrLf
                    ' IIf gives "SC" when MScroll equals 1 and "ES" for any other value.
                    DocStr &= String3.Text & IIf(FrmActivo.MensList(i).MScroll = 1, "SC", "ES")
                    DocStr += vbCrLf
                    If FrmActivo.MensList(i).Lines Is Nothing Then
                    Else
                        For a As Integer = 0 To FrmActivo.MensList(i).Lines.Length - 1
                            If a = 8 Then
                                Exit For
                            End If
                            DocStr += "      "
                            ' A Nothing line still prints as an indented empty line, keeping the
                            ' positions of the lines after it.
                            If FrmActivo.MensList(i).Lines(a) IsNot Nothing Then
                                DocStr += FrmActivo.MensList(i).Lines(a)
                            End If
                            DocStr += vbCrLf
                        Next
                    End If
                    DocStr &= String4.Text & IIf(FrmActivo.MensList(i).MScrollF = 1, "SC", "ES")
                    DocStr += vbCrLf
                    If FrmActivo.MensList(i).Lines Is Nothing Then
                    Else
                        For a As Integer = 8 To FrmActivo.MensList(i).Lines.Length - 1
                            DocStr += "      "
                            If FrmActivo.MensList(i).Lines(a) IsNot Nothing Then
                                DocStr += FrmActivo.MensList(i).Lines(a)
                            End If
                            DocStr += vbCrLf
                        Next
                    End If
                    DocStr += "-----------------------------------" + vbCrLf
                    DocStr += vbCrLf
                Next

            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Builds the short listing: one line per message with String2's text, the index, " --&gt; "
    ''' and the title.
    ''' </summary>
    Private Function RellenarDoc_simple() As Boolean
        If FrmActivo Is Nothing Then
            Exit Function
        End If
        Try
            DocStr = ""

            If FrmActivo.MensList Is Nothing Then
                Exit Function
            End If
            For i As Integer = 0 To FrmActivo.MensList.Length - 1
                DocStr = DocStr + String2.Text + i.ToString + " --> " + FrmActivo.MensList(i).Titulo
                DocStr += vbCrLf
            Next


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click, PrintToolStripMenuItem.Click
        If FrmActivo Is Nothing Then
            Exit Sub
        End If
        ' String5's question picks the listing: Yes gives the detailed one, No the titles only.
        ' DocStr is built before the print dialog, so cancelling the dialog prints nothing.
        Dim Answer As DialogResult = MsgBox(String5.Text, MsgBoxStyle.YesNo)
        Dim ObjPD As New PrintDialog()
        If Answer = Windows.Forms.DialogResult.Yes Then
            RellenarDoc()
        Else
            RellenarDoc_simple()
        End If

        ObjPD.Document = pdoc
        ' Under Mono a preview leaves its own controller on pdoc, and the dialog wraps whatever it
        ' finds, so pdoc gets a fresh one.
        pdoc.PrintController = New StandardPrintController
        If ObjPD.ShowDialog = Windows.Forms.DialogResult.OK Then
            pdoc.Print()
        End If

    End Sub

    Private Sub PrintPreviewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click, PrintPreviewToolStripButton.Click
        If FrmActivo Is Nothing Then
            Exit Sub
        End If
        ' Any exception raised inside the Try, including while showing the preview, is reported
        ' with the fixed printer message instead of its own text.
        Dim ObjPP As New PrintPreviewDialog
        Try
            Dim Answer As DialogResult = MsgBox(String5.Text, MsgBoxStyle.YesNo)
            If Answer = Windows.Forms.DialogResult.Yes Then
                RellenarDoc()
            Else
                RellenarDoc_simple()
            End If

            ObjPP.Document = pdoc
            ' Under Mono the preview reuses a wrapped controller left by the last print or preview,
            ' so pdoc gets a fresh one.
            pdoc.PrintController = New StandardPrintController
            ObjPP.ShowDialog()
        Catch ex As Exception
            MessageBox.Show("An error occurred while trying to load the document for Print Preview. Make sure you currently have access to a printer." + _
            " A printer must be connected and accessible for Print Preview to work.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim AudioBox As New Audio
        AudioBox.ShowDialog(Me)
        ' The dialog is disposed once ShowDialog returns, as a modal form is not disposed on
        ' closing.
        AudioBox.Dispose()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim MsgLoader As New MSGloader
        MsgLoader.ShowDialog(Me)
        MsgLoader.Show()
        MsgLoader.Dispose()
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, closing every remaining form without raising their
    ''' closing events; it is skipped only while ChangeLang is True, so a language change can close
    ''' this Main and leave the new one running.
    ''' </summary>
    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If ChangeLang = False Then
            End
        End If

    End Sub
    ''' <summary>
    ''' Same open sequence as OpenFile, for a path Main_Load has already checked exists; errors
    ''' appear in a message box.
    ''' </summary>
    Private Function StartUpOpen(ByVal Filename As String) As Boolean
        Try
            Crear_mdi_child(Filename)
            With FrmActivo
                .Abrir_Archivo(Filename)
                .Text = NORRATRA.NombreCartel + " - " + NORRATRA.NombreIdioma(NORRATRA.GetIdioma) + " - " + Filename
                .Ruta = Filename
            End With


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try
    End Function

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click, HelpToolStripButton.Click
        Try
            ' Looks first in a subfolder named by My.Settings.LNG: with LNG "es" the file is <exe
            ' folder>\es\SmartSign2_es.chm. If that is absent it tries <exe
            ' folder>\SmartSign2.chm, and if neither exists nothing happens.
            Dim HelpfilePath As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath) + "\" + My.Settings.LNG + "\" + "SmartSign2" + "_" + My.Settings.LNG + ".chm"

            If File.Exists(HelpfilePath) Then
                ' The path is quoted so that folders with spaces reach hh.exe as a single
                ' argument.
                Shell("hh.exe """ & HelpfilePath & """", AppWinStyle.MaximizedFocus)
            Else
                HelpfilePath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) + "\" + "SmartSign2" + ".chm"
                If File.Exists(HelpfilePath) Then
                    Shell("hh.exe """ & HelpfilePath & """", AppWinStyle.MaximizedFocus)
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        Dim ObjPS As New PageSetupDialog
        ' Choices made here change pdoc.DefaultPageSettings, which pdoc_PrintPage reads for paper
        ' size, margins and orientation.
        ObjPS.Document = pdoc
        ObjPS.ShowDialog()
    End Sub

    Private Sub String3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles String3.Click

    End Sub
End Class
