' Event handlers for the builder form: stepping the grid down one row and showing that row's
' corpus text, opening the module help, resizing panels, saving and closing, and launching the
' rules dialog. Several handlers read or set shared DataTools values (RegistrationShown,
' ImportCode, ExportBuffer, MacroMode, BuilderMode), so their effect depends on state held outside
' this form. RunProcessing sets these values around a modal dialog and resets them after it
' returns. Errors from help and file writing are shown in message boxes, not thrown.
Imports System.Globalization
Imports System.Resources
Imports System.IO
Imports System.Text

Namespace GalleFen
Partial Public Class FormBuilder
    Inherits System.Windows.Forms.Form

    ' INDEX COLONNA DI TESTO 

    Public WithEvents txtOutput As RichTextBox

    ''' <summary>
    ''' Moves the current cell down one row in the same column, then shows the new row's entry of
    ''' m_MyTextStrings or clears the detail box.
    ''' </summary>
    Private Sub OnExcelSelectionChanged(sender As Object, e As System.EventArgs) Handles CloseButton.Click
        Dim bTextColumnSelected As Boolean
        Dim gvCellEnum As IEnumerator
        Dim gvCell As DataGridViewCell
        Dim iColumnOfTextCorpus As Integer
        Dim numRow As Integer
        Dim numCol As Integer

        ' Runs only when m_iTextColIndex is positive and the current row is not the last: with
        ' RowCount 5, row 3 moves to row 4, while row 4 does nothing.
        If m_iTextColIndex > 0 AndAlso gvExcel.CurrentCell.RowIndex < (gvExcel.RowCount - 1) Then
            numRow = gvExcel.CurrentCell.RowIndex
            numCol = gvExcel.CurrentCell.ColumnIndex
            gvExcel.ClearSelection()
            gvExcel.CurrentCell = gvExcel.Rows(numRow + 1).Cells(numCol)
            gvExcel.Rows(numRow).Cells(numCol).Selected = False
            gvExcel.Rows(numRow + 1).Cells(numCol).Selected = True

            bTextColumnSelected = False
            iColumnOfTextCorpus = -1
            If gvSelCols.Rows.Count > 0 Then
                gvCellEnum = gvSelCols.Rows(0).Cells.GetEnumerator()

                ' The first cell of gvSelCols' first row whose value reads "Text" wins; if none
                ' matches, the flag stays False and the detail box is cleared.
                While gvCellEnum.MoveNext()
                    gvCell = CType(gvCellEnum.Current, DataGridViewCell)
                    If Not gvCell.Value Is Nothing AndAlso gvCell.Value.ToString() = "Text" Then
                        bTextColumnSelected = True
                        iColumnOfTextCorpus = gvCell.ColumnIndex
                        Exit While
                    End If
                End While
            End If

            ' SE SELEZIONATA MOSTRA TESTO 
            If bTextColumnSelected = True AndAlso Not gvExcel.Rows(gvExcel.CurrentCell.RowIndex).Cells(iColumnOfTextCorpus).Value Is Nothing Then
                ' The cell value is only checked for Nothing; the shown text comes from
                ' m_MyTextStrings at the new row index, so that list needs an entry for every row
                ' reached here.
                txtCorpusDetail.Text = m_MyTextStrings(gvExcel.CurrentCell.RowIndex)
            Else
                txtCorpusDetail.Text = String.Empty
            End If
        End If
    End Sub

    Private Sub ShowAboutMessage(sender As System.Object, e As System.EventArgs)
        Dim sMessageConfirm As String
        Dim oCulture As CultureInfo = CultureInfo.CurrentCulture
        Dim oManager As ResourceManager

        ' A new ResourceManager is built on each call, and GetString resolves V_043_Msg for the
        ' current UI culture.
        oManager = New ResourceManager("GalleFen.MessageManager", GetType(FormBuilder).Assembly)
        sMessageConfirm = oManager.GetString("V_043_Msg")

        MessageBox.Show(sMessageConfirm)
    End Sub

    Private Sub OnExcelCellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gvSelCols.CellContentClick
    End Sub

#Region "BUTTON_EVENTS"

    '' Evento per pressure del pulsante "Help"
    Private Sub ShowHelpFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CorpusButton.Click
        Try

            ' Startup folder, the separator from Cfg.Slash, the GL_ModuleOnFocus name and a .CHM
            ' extension; if missing, the full searched path follows the not-found text.
            Dim FILE_NAME As String = Application.StartupPath & Cfg.Slash(Cfg.HDeskBoard) & DataTools.GL_ModuleOnFocus & ".CHM"

            If File.Exists(Application.StartupPath & Cfg.Slash(Cfg.HDeskBoard) & DataTools.GL_ModuleOnFocus & ".CHM") = True Then
                '' Visualizzazione dell'help generale
                Help.ShowHelp(Me, FILE_NAME, "6")
            Else
                MessageBox.Show(Me.GetLocalizedText("", "File Help Non Trovato") & ":" & Application.StartupPath & Cfg.Slash(Cfg.HDeskBoard) & DataTools.GL_ModuleOnFocus & ".CHM")
            End If

        Catch ex As Exception
            ' Exceptions from path building or the help viewer are shown and not rethrown.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ApplyLayoutSizes(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.ShowInTaskbar = True
        ' Side and toolbar panels follow the main panel height; the detail panel width is capped
        ' at form width less 307, e.g. 693 for a 1000-pixel form.
        Me.GetSidePanel().Height = Me.GetMainPanel().Height
        Me.GetToolbarPanel().Height = Me.GetMainPanel().Height

        Me.GetPanelDetail().MaximumSize = New Size(Me.Width - 307, 2000)
    End Sub

    Private Sub OnExitRequested(sender As System.Object, e As System.EventArgs) Handles ClearButton.Click
        ' Genera l'immagine del corpus nello stato in cui è arrivato da Builder 

        If DataTools.RegistrationShown = True Then
            GC.Collect()

            ' The builder closes only if the corpus file is written; a failed save returns early,
            ' skipping the ImportCode check below.
            If GenerateExcelFileCorpusAfterBuilder() Then
                CloseBuilder()
            Else
                MessageBox.Show(Me.GetLocalizedText("OA_030", "Impossibile salvare le modifiche effettuate"), "adjustments")
                Exit Sub
            End If
        Else
            ' Without the registration flag the builder closes with no save.
            CloseBuilder()
            If (DataTools.ImportCode = 999) Then
                Me.Close()
            End If
        End If
        ' The form closes whenever ImportCode is 999, unless the save above failed.
        If (DataTools.ImportCode = 999) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Stores v into the ByRef target and returns it, so an assignment can sit inside an
    ''' expression.
    ''' </summary>
    Private Shared Function AssignAndReturn(Of T)(ByRef e As T, ByVal v As T) As T
        e = v
        Return v
    End Function

    '' Peformance della funzione di controllo documenti
    Private Sub RunProcessing(sender As System.Object, e As System.EventArgs) Handles btnScreening.Click
        Dim FormRules As MainForm2

        Cursor.Current = Cursors.WaitCursor

        ' These values are set before ShowDialog and reset after it returns, so they hold for
        ' exactly the time the dialog runs.
        DataTools.ExportBuffer = txtOutput.Text
        DataTools.MacroMode = False
        DataTools.BuilderMode = True

        Me.TopMost = False
        FormRules = New MainForm2
        FormRules.WindowState = FormWindowState.Minimized
        FormRules.ShowDialog()

        Me.Show()
        ' The resize handler is called directly to re-apply panel sizes after the dialog.
        Me.ApplyLayoutSizes(Me, New System.EventArgs())

        DataTools.BuilderMode = False
        DataTools.ExportBuffer = String.Empty

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub CloseForm(sender As System.Object, e As System.EventArgs) Handles TastoCorpusDis.Click
        Me.Close()
    End Sub

#End Region

#Region "NON_UTILIZZATO"

    Private Sub OnReservedEvent(sender As System.Object, e As System.EventArgs)
    End Sub

#End Region

#Region "FUNZIONI IZIALIZZAZIONE COSTRUTTORE"

    Private Sub SaveTextToFile(ByVal sText As String, ByVal sPath As String)
        ' Variabile sText -> Testo da scrivere 
        ' Variabile sPath -> Nome e path del file 
        Dim swOutputFile As StreamWriter
        ' With append True, text goes to the end of an existing file and a missing file is
        ' created.
        Dim bAppend As Boolean = True  ' TRUE appende al file esistente, FALSE crea o sovrascrive

        Try
            swOutputFile = New StreamWriter(sPath, bAppend, Encoding.UTF8)
            swOutputFile.Write(sText)
            swOutputFile.Close()
        Catch ex As Exception
            ' Write failures only show a message; the caller gets no sign of them.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class
End Namespace
