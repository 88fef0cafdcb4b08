' Edits the variables of a FormBuilder and their categories (modes) in a dialog, working on a copy
' of the builder's variables table; the builder changes only when Apply is pressed. Each variable
' is a column of that table, and its categories are the distinct non-blank values in that column;
' selecting a variable rebuilds the category list from the copy. Variables can be added by hand or
' loaded from a text or XML scheme file, and the copy can be saved as an XML scheme in the same
' layout the XML loader reads. On Apply, gvExcel's leading checkbox column is taken out, new
' columns are pushed into the builder's tables, grids and list, and the checkbox column and its
' values are put back by row index. Both list boxes are drawn by their own handlers, so items
' already in the builder appear white or gray and new ones yellow or orange.
Imports System.IO
Imports System.Xml
Imports GalleFen

Public NotInheritable Class VariableManagerForm

    ''' <summary>
    ''' Builder form that supplies the starting variables and the ASCII check, and whose grids,
    ''' tables and lists are changed on Apply.
    ''' </summary>
    Private m_FormBuilder As FormBuilder

    ''' <summary>
    ''' Working copy: every add, delete and import in this form changes only this table, so closing
    ''' discards them and Apply copies the table back.
    ''' </summary>
    Private m_ExcelTableTemp As DataTable       'copy of m_ExcelTableVariables of FormBuilder
    ''' <summary>
    ''' Rebuilt on each variable selection from the distinct values of that variable's column in the
    ''' working copy; its one column is named after the variable.
    ''' </summary>
    Private m_RowsModesManagerList As DataTable 'used as datasource of lbModesManager
    Private m_IsNewVarsAdded As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because Initialize_Form sets captions and tooltips on
    ''' the controls it creates.
    ''' </summary>
    Sub New(ByVal fb As FormBuilder)

        Me.InitializeComponent()

        m_FormBuilder = fb

        Call Initialize_Form()

    End Sub

    Private Sub Initialize_Form()

        Try
            ' Each caption goes through GetString, which falls back to the Italian text by itself;
            ' this catch only reports other failures, and captions after the failing one stay
            ' unset.
            Me.Text = GetString("Variables Manager", "Pannello delle variabili")

            btnLoadVarFromCorpus.Text = GetString("Load from scheme", "Carica scheme")
            toolTipVar.SetToolTip(btnLoadVarFromCorpus, GetString("Load a scheme file in .xml format", "Carica scheme"))

            btnSaveScheme.Text = GetString("Save scheme file", "Salva scheme")
            toolTipVar.SetToolTip(btnSaveScheme, GetString("Save a scheme file in .xml format", "Salva scheme"))

            lblEdit.Text = GetString("manage lists:", "controlla le liste:")

            lblLegendItemsExist.Text = GetString("<- existent", "<- esistente")
            lblLegendItemsNew.Text = GetString("<- new items", "<- nuovo")

            lblVarHead.Text = GetString("Variable", "Variabili")
            lblModesHead.Text = GetString("Categories", "Modalità")

            lblAddVar.Text = GetString("add variable", "Aggiungi variabile")
            lblAddMode.Text = GetString("add category/mode", "Aggiungi modalità")

            btnApplyChanges.Text = GetString("Apply", "Applica")
            btnCancelChanges.Text = GetString("Close", "Chiudi")

            toolTipVar.SetToolTip(btnAddVar, GetString("Add new variable", "Aggiungi una variabile"))
            toolTipVar.SetToolTip(btnDelVar, GetString("Delete selected variable", "Cancella la variabile selezionata"))
            toolTipVar.SetToolTip(btnAddMode, GetString("Add a new mode", "Aggiungi una modalità"))
            toolTipVar.SetToolTip(btnDelMode, GetString("Delete selected category", "Cancella la modalità selezionata"))

        Catch exp As Exception
            MessageBox.Show("Error while preparing the form: " & exp.Message)
        End Try

    End Sub

    Private Sub btnAdd_Var_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddVar.Click

        Dim Item As Object
        Dim ControlloVar As Boolean

        ' While the builder's gvExcel grid has no columns, the click does nothing and shows no
        ' message.
        If m_FormBuilder.gvExcel.ColumnCount > 0 Then

            ControlloVar = False

            ' The trim is written back into the box, so the duplicate check and the stored name
            ' both use the trimmed text.
            txtAddVar.Text = txtAddVar.Text.Trim

            If String.IsNullOrEmpty(txtAddVar.Text) Then

                MessageBox.Show(Me.GetString("You have to digit a variable name.",
                                              "Occorre digitare il nome della variabile da aggiungere."))

            ElseIf m_FormBuilder.checkAsciiString(txtAddVar.Text) Then

                ' At most 15 characters: 'Population' (10) passes, a 16-character name is refused;
                ' a name failing the ASCII check gets the same message as an empty one.
                If txtAddVar.Text.Length < 16 Then

                    ' Case-insensitive check against the listed names: with 'Age' listed, 'AGE' or
                    ' 'age' is refused.
                    For Each Item In lbVarsManager.Items

                        If lbVarsManager.GetItemText(Item).Trim.ToUpper = txtAddVar.Text.ToUpper Then
                            ControlloVar = True
                            Exit For
                        End If
                    Next

                    If ControlloVar = False Then

                        m_IsNewVarsAdded = True

                        ' The name goes to the list and becomes a new column of the working copy;
                        ' the column holds no values until categories are added.
                        lbVarsManager.Items.Add(txtAddVar.Text)
                        m_ExcelTableTemp.Columns.Add(txtAddVar.Text)

                        txtAddVar.Text = String.Empty

                    Else
                        MessageBox.Show(Me.GetString("The variable ", "La variabile ") & txtAddVar.Text & " " & GetString(" already exists", " esiste già"))
                    End If
                Else
                    MessageBox.Show(Me.GetString("The digited variable name is too long. Variable names can be long max 15 characters.",
                                               "Il nome di variabile digitato è troppo lungo. Il nome di variabile può essere lungo al max 15 caratteri."))
                End If

            Else
                MessageBox.Show(Me.GetString("You have to digit a variable name.",
                                       "Occorre digitare il nome della variabile da aggiungere."))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the English text and DataTools.DecoderKey to DataTools.Decoder and returns its
    ''' result; if that call throws, the Italian text is returned, so a caption is always produced.
    ''' </summary>
    Private Function GetString(ByVal engString As String,
                               ByVal ItalianString As String) As String
        Try
            Return DataTools.Decoder.GetString(engString, DataTools.DecoderKey)
        Catch
            Return ItalianString
        End Try
    End Function

    Private Sub VariableManagerForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim helpText As String

        ' Runs on every Shown, so the working copy and the lists restart from the builder's
        ' current state each time the form appears.
        lbVarsManager.Items.Clear()
        m_ExcelTableTemp = Nothing
        m_RowsModesManagerList = Nothing
        m_ExcelTableTemp = New DataTable

        ' When the builder has no variables table, the working copy stays a new empty table and
        ' the variable list stays empty.
        If Not m_FormBuilder.m_ExcelTableVariables Is Nothing Then
            ' DataTable.Copy gives an independent table, so edits here leave the builder's table
            ' alone until Apply; the list takes the builder's variable names in their order.
            m_ExcelTableTemp = m_FormBuilder.m_ExcelTableVariables.Copy
            lbVarsManager.Items.AddRange(m_FormBuilder.lbVars.Items)
        End If

        HelpPicture.Visible = True

        helpText = String.Empty
        ' LanguageIndex 1 to 4 selects English, Italian, French or Spanish help text; any other
        ' value leaves the tooltip empty.
        Select Case DataTools.LanguageIndex
            Case 1
                helpText = "Add, delete, load or save variables and their categories." & Environment.NewLine &
                           "Yellow/orange items are new, white/gray items already exist." & Environment.NewLine &
                           "Press Apply to confirm the changes."
            Case 2
                helpText = "Aggiungi, cancella, carica o salva variabili e modalità." & Environment.NewLine &
                           "Gli elementi gialli/arancioni sono nuovi, quelli bianchi/grigi esistono già." & Environment.NewLine &
                           "Premi Applica per confermare le modifiche."
            Case 3
                helpText = "Ajoutez, supprimez, chargez ou enregistrez variables et modalités." & Environment.NewLine &
                           "Les éléments jaunes/orange sont nouveaux, les blancs/gris existent déjà." & Environment.NewLine &
                           "Cliquez sur Appliquer pour confirmer les modifications."
            Case 4
                helpText = "Añada, borre, cargue o guarde variables y categorías." & Environment.NewLine &
                           "Los elementos amarillos/naranjas son nuevos, los blancos/grises ya existen." & Environment.NewLine &
                           "Pulse Aplicar para confirmar los cambios."
        End Select

        toolTipVar.SetToolTip(HelpPicture, helpText)

    End Sub

    Private Sub lbVars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVarsManager.Click
    End Sub

    ''' <summary>
    ''' Shows the categories of the selected variable, built from the working copy and sorted by
    ''' value; ASCII checks before and after close the form on a non-ASCII name.
    ''' </summary>
    Private Sub lbVars_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVarsManager.SelectedIndexChanged

        Dim dv As DataView
        Dim varStringName As String
        Dim modeStringName As String

        ' Each pass tests the selected item's name, so the result depends only on the selection;
        ' with nothing selected, the empty name is what gets checked.
        For Item As Integer = 0 To lbVarsManager.Items.Count - 1

            ' No selection reads as an empty name, as .NET's GetItemText(Nothing) gives (Mono's throws).
            varStringName = If(lbVarsManager.SelectedItem Is Nothing, String.Empty, lbVarsManager.GetItemText(lbVarsManager.SelectedItem))

            If Not m_FormBuilder.checkAsciiString(varStringName) Then
                MessageBox.Show("The variable name: " & varStringName & " is not an ascii string. Close the form, please.")
                Me.Close()
                Exit Sub
            End If
        Next

        Try
            If lbVarsManager.SelectedIndex > -1 Then

                btnDelVar.Visible = True
                pnlAddMode.Visible = True

                m_RowsModesManagerList = New DataTable(lbVarsManager.SelectedItem.ToString)
                dv = New DataView(m_ExcelTableTemp)
                ' ToTable(True, column) keeps one row per distinct value, blank cells included:
                ' values yes, no, yes and two nulls give three rows.
                m_RowsModesManagerList = dv.ToTable(True, lbVarsManager.SelectedItem.ToString)

                ' With more than one row, rows whose fields are all null or whitespace are
                ' dropped, leaving yes and no in the example; after the distinct step at most one
                ' row is blank, so at least one survives. A single row is kept as it is, blank or
                ' not.
                If m_RowsModesManagerList.Rows.Count > 1 Then
                    m_RowsModesManagerList = m_RowsModesManagerList.Rows.Cast(Of DataRow)().Where(
                        Function(row) Not row.ItemArray.All(
                            Function(field) TypeOf field Is DBNull OrElse String.Compare(TryCast(field, String).Trim(), String.Empty) = 0)).CopyToDataTable()
                End If

                ' The sort is set on the default view, which is what the list box shows once
                ' bound.
                m_RowsModesManagerList.DefaultView.Sort = lbVarsManager.SelectedItem.ToString

                ' The list is bound only when at least one row remains; DisplayMember is the
                ' variable's column, so each item shows its category text.
                If m_RowsModesManagerList.Rows.Count > 0 Then
                    lbModesManager.DataSource = m_RowsModesManagerList
                    lbModesManager.DisplayMember = lbVarsManager.SelectedItem.ToString
                End If

            Else
                ' With no selection, the delete button and the add-category panel are hidden, so
                ' both actions need a chosen variable.
                btnDelVar.Visible = False
                pnlAddMode.Visible = False
            End If

        Catch exp As Exception
            MessageBox.Show("Error while loading the categories: " & exp.Message)
        End Try

        ' Same ASCII check, applied to the selected category.
        For Item As Integer = 0 To lbModesManager.Items.Count - 1

            modeStringName = If(lbModesManager.SelectedItem Is Nothing, String.Empty, lbModesManager.GetItemText(lbModesManager.SelectedItem))

            If Not m_FormBuilder.checkAsciiString(modeStringName) Then
                MessageBox.Show("The category name: " & modeStringName & " is not an ascii string. Close the form, please.")
                Me.Close()
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds a category by adding a row that holds only that value, both to the displayed category
    ''' table and to the working copy; other columns of the new row stay null.
    ''' </summary>
    Private Sub btnAdd_Mode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddMode.Click

        Dim CheckItemMode As Boolean = False
        txtAddMode.Text = txtAddMode.Text.Trim
        Dim drTable As DataRow
        Dim drModes As DataRow

        If String.IsNullOrEmpty(txtAddMode.Text) Then
            MessageBox.Show(Me.GetString("You have to digit a category name.",
                                         "Occorre digitare la descrizione della modalità da aggiungere."))
            Return
        End If

        ' Non-ASCII text gets the same message as empty text.
        If m_FormBuilder.checkAsciiString(txtAddMode.Text) = False Then
            MessageBox.Show(Me.GetString("You have to digit a category name.",
                                         "Occorre digitare la descrizione della modalità da aggiungere."))
            Return
        End If

        ' 15 characters at most, as for variable names.
        If txtAddMode.Text.Length < 16 Then

            If lbVarsManager.SelectedIndex <= -1 Then
                MessageBox.Show(Me.GetString("You have to activate a variable.",
                                             "Bisogna attivare una variable per aggiungere una modalità."))

            Else

                ' Case-insensitive match against the displayed categories: with 'Yes' listed,
                ' 'YES' is refused.
                For Each Item In lbModesManager.Items
                    If lbModesManager.GetItemText(Item).ToUpper = txtAddMode.Text.ToUpper Then

                        CheckItemMode = True
                        Exit For
                    End If
                Next Item

                If CheckItemMode = False Then

                    ' NewRow gives a row with each table's own columns; the value goes into the
                    ' column named after the selected variable in both.
                    drTable = m_RowsModesManagerList.NewRow
                    drModes = m_ExcelTableTemp.NewRow

                    drTable(lbVarsManager.SelectedItem.ToString) = txtAddMode.Text
                    drModes(lbVarsManager.SelectedItem.ToString) = txtAddMode.Text

                    m_RowsModesManagerList.Rows.Add(drTable)
                    m_ExcelTableTemp.Rows.Add(drModes)

                    ' Rebinding makes the list show the added row.
                    lbModesManager.DataSource = m_RowsModesManagerList
                    lbModesManager.DisplayMember = lbVarsManager.SelectedItem.ToString
                    lbModesManager.Refresh()

                    'Triche forzato lbVars m_FormBuilder
                    m_FormBuilder.lbModes.DataSource = Nothing
                    m_FormBuilder.lbModes.Items.Clear()
                    m_FormBuilder.lbVars.SelectedIndex = -1

                    txtAddMode.Text = String.Empty
                Else
                    MessageBox.Show(Me.GetString("The category description ", "La descrizione di modalità ") _
                              & txtAddMode.Text & " " & Me.GetString(" already exists", " esiste già"))
                    Return
                End If
            End If

        Else

            MessageBox.Show(Me.GetString("The digited category name is too long. Category names can be long max 15 characters",
                                           "Il nome di modalità digitato è troppo lungo. Il nome di modalità può essere lungo al max 15 caratteri."))
        End If

    End Sub

    ''' <summary>
    ''' Drops list bindings and items, both text boxes and both working tables; the builder's table
    ''' is not touched because the working copy is an independent copy.
    ''' </summary>
    Private Sub ClearBeforeClosing()

        lbModesManager.DataSource = Nothing
        lbModesManager.Items.Clear()

        lbVarsManager.DataSource = Nothing
        lbVarsManager.Items.Clear()

        txtAddVar.Text = String.Empty
        txtAddMode.Text = String.Empty

        m_ExcelTableTemp.Clear()
        m_ExcelTableTemp = Nothing

        If Not m_RowsModesManagerList Is Nothing Then

            m_RowsModesManagerList.Clear()
            m_RowsModesManagerList = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Applies the working copy to the builder: it warns about variables with fewer than two
    ''' distinct categories, adds new variables to the builder's tables, grids and list, replaces
    ''' the builder's variables table with a copy, and closes.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyChanges.Click

        Dim varStringName As String
        Dim varStartCount As Integer = 0
        Dim varEndCount As Integer = lbVarsManager.Items.Count - 1

        For Item As Integer = varStartCount To varEndCount

            varStringName = If(lbVarsManager.SelectedItem Is Nothing, String.Empty, lbVarsManager.GetItemText(lbVarsManager.SelectedItem))

            If Not m_FormBuilder.checkAsciiString(varStringName) Then
                MessageBox.Show("The variable name: " & varStringName & " is not an ascii string. Close the form, please.")
                Me.Close()
                Exit Sub
            End If
        Next

        Dim variable_name_wrong As String = String.Empty
        'VERIFICA DI CONTROLLO PER MEMORIZZARE GLI id DELLE VARIABILI
        'CON SOLO UNA SELEZIONE PER COLONNA
        Dim varSelNumb As Integer = 0
        ' For each column, counts the distinct non-blank values: yes, yes and an empty cell count
        ' 1 and the column is listed as wrong; yes and no count 2 and pass.
        For Each varCol As DataColumn In m_ExcelTableTemp.Columns
            varSelNumb = 0
            Dim coll_so_next_test As DataTable = m_ExcelTableTemp.DefaultView.ToTable(True, varCol.ColumnName)
            For Each crow As DataRow In coll_so_next_test.Rows
                If Not crow.ItemArray(0).ToString.Trim = String.Empty Then
                    varSelNumb += 1
                End If
            Next

            If varSelNumb < 2 Then
                variable_name_wrong = variable_name_wrong & vbCrLf & varCol.ColumnName
            End If

        Next

        ' Cancel returns to the form with nothing applied; OK continues even with listed
        ' variables.
        If Not variable_name_wrong = String.Empty Then
            If MessageBox.Show(Me, Me.GetString("WARNING: For a correct record the variables must have at least 2 questions. Wrong variables are:",
                                                "ATTENZIONE: I dati inseriti non sono corretti. Almeno 2 domande devono essere previste per una variabile. Le variabili errate sono:") &
                                   " " & variable_name_wrong &
                                   Me.GetString(" - Press Ok to apply anyway or press Cancel to return and modify it.",
                                                " - Premere Ok per applicare comunque o Cancella per tornare e modificare quanto inserito."),
                               Me.GetString("Warning message", "Messaggio di Avviso"),
                               MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' Saves the checkbox values of gvExcel's column 0 as one Boolean per grid row, in row
        ' order, so they can be restored after the column is removed and rebuilt below.
        Dim checboxcelldaTable As DataGridViewCheckBoxCell = New DataGridViewCheckBoxCell()
        Dim tblAppoSelCol As New DataTable
        tblAppoSelCol.Columns.Add("Col", GetType(Boolean))
        'copy table value from dataGridExcel
        Dim rDataTableExcel2 As DataRow

        For r As Integer = 0 To m_FormBuilder.gvExcel.Rows.Count - 1
            rDataTableExcel2 = tblAppoSelCol.NewRow
            checboxcelldaTable = CType(m_FormBuilder.gvExcel.Rows(r).Cells(0), DataGridViewCheckBoxCell)
            ' Only a value whose text is "True" counts as checked; Nothing or any other value
            ' stores False.
            If Not checboxcelldaTable.Value Is Nothing AndAlso checboxcelldaTable.Value.ToString = "True" Then
                rDataTableExcel2.Item(0) = True
            Else
                rDataTableExcel2.Item(0) = False
            End If
            tblAppoSelCol.Rows.Add(rDataTableExcel2)
        Next
        ' With the checkbox column removed, each grid column added below is the last one, which
        ' the Count - 1 index relies on.
        m_FormBuilder.gvExcel.Columns.RemoveAt(0)

        ' Only names missing from the builder's variables table are added, so variables that
        ' already existed are left as they are.
        For Each colId In lbVarsManager.Items

            If Not m_FormBuilder.m_ExcelTableVariables.Columns.Contains(lbVarsManager.GetItemText(colId)) Then

                m_FormBuilder.m_ExcelTableVariables.Columns.Add(lbVarsManager.GetItemText(colId), GetType(String))
                m_FormBuilder.m_ExcelTable.Columns.Add(lbVarsManager.GetItemText(colId), GetType(String))
                ' Mono's grid does not follow a column added to its bound table: the column joins gvExcel bound to it by name, as .NET's grid makes it.
                If Not m_FormBuilder.gvExcel.Columns.Contains(lbVarsManager.GetItemText(colId)) Then m_FormBuilder.gvExcel.Columns.Add(New DataGridViewTextBoxColumn With {.Name = lbVarsManager.GetItemText(colId), .HeaderText = lbVarsManager.GetItemText(colId), .DataPropertyName = lbVarsManager.GetItemText(colId)})
                m_FormBuilder.gvExcel.Refresh()
                ' Count - 1 is the column just appended, because the checkbox column is out of the
                ' grid at this point.
                m_FormBuilder.gvExcel.Columns(m_FormBuilder.gvExcel.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable

                ' Each new variable also gets a combo column in gvSelCols offering four roles,
                ' with row 0 set to "action"; gvSelCols must already have a row 0.
                Dim dgvComboEditor As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
                Dim editorItems As Object() = {"action", "property", "qualifier_modality", "question"}
                dgvComboEditor.Items.AddRange(editorItems)
                m_FormBuilder.gvSelCols.Columns.Add(dgvComboEditor)
                m_FormBuilder.gvSelCols.Rows(0).Cells(m_FormBuilder.gvSelCols.Columns.Count - 1).Value = "action"

                ' A matching text column in gvSelNameCol and the name in the builder's list keep
                ' those controls in step with the new variable.
                Dim tblAppoName As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
                m_FormBuilder.gvSelNameCol.Columns.Add(tblAppoName)
                m_FormBuilder.lbVars.Items.Add(lbVarsManager.GetItemText(colId))

                txtAddVar.Text = String.Empty

            End If

        Next

        ' The builder's table is replaced by a copy, so the ClearBeforeClosing below does not
        ' affect it; categories added, deleted or imported reach the builder only here.
        m_FormBuilder.m_ExcelTableVariables = m_ExcelTableTemp.Copy

        '- ripristino vecchio check contenitore da gvExcel
        m_FormBuilder.gvExcel.Columns.Insert(0, New DataGridViewCheckBoxColumn())
        m_FormBuilder.gvExcel.Columns(0).HeaderText = "select"
        m_FormBuilder.gvExcel.Columns(0).Width = m_FormBuilder.gvSelCols.Columns(0).Width

        ' Values are restored by row index, which assumes the grid rows are the same as when they
        ' were saved; each stored Boolean goes through its text, "True" or "False", back to a
        ' Boolean.
        For c As Integer = 0 To tblAppoSelCol.Rows.Count - 1
            m_FormBuilder.gvExcel.Rows(c).Cells(0).Value = System.Convert.ToBoolean(tblAppoSelCol.Rows(c).Item(0).ToString())
        Next

        ClearBeforeClosing()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Edits live only in the working copy, so closing after Yes leaves the builder unchanged; No
    ''' keeps the form open with its edits intact.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender2 As System.Object, ByVal e2 As System.EventArgs) Handles btnCancelChanges.Click

        If MessageBox.Show(Me.GetString("WARNING: All changes will be lost. Do you want to quit?",
                                        "ATTENZIONE: Tutte le modifiche verranno perse. Vuoi chiudere?"),
                                         Me.GetString("Variables Manager", "Gestione variabili"),
                                         MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ClearBeforeClosing()
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Only variables not yet in the builder's table can be deleted; for those, after confirmation,
    ''' the column and all its values leave the working copy.
    ''' </summary>
    Private Sub DeleteVar_Click(ByVal sender2 As System.Object, ByVal e2 As System.EventArgs) Handles btnDelVar.Click

        If lbVarsManager.SelectedIndex > -1 Then

            If m_FormBuilder.m_ExcelTableVariables.Columns.Contains(lbVarsManager.GetItemText(lbVarsManager.SelectedItem)) Then

                MessageBox.Show(Me.GetString("It's not possible to erase this variable in this moment, you must first close the form.",
                                             "Non è al momento possibile cancellare una variabile prima di aver chiuso il form. Chiudere e poi riprovare ad effettuare la cancellazione."))
            Else

                If MessageBox.Show(Me, Me.GetString("WARNING: you are going to erase the selected variable and all its values. Do you want to proceed?",
                                                    "ATTENZIONE: si sta per cancellare la variabile selezionata e tutti i suoi valori. Si desidera procedere?"),
                                   Me.GetString("Variables manager", "Variabili"), MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then

                    m_ExcelTableTemp.Columns.Remove(lbVarsManager.GetItemText(lbVarsManager.SelectedItem))
                    lbVarsManager.Items.Remove(lbVarsManager.SelectedItem)

                    ' The category table is emptied because its variable is gone.
                    m_RowsModesManagerList.Clear()
                    txtAddVar.Text = String.Empty
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Deletes one category of the selected variable from the working copy and the list, then
    ''' rebuilds the list by selecting the variable again.
    ''' </summary>
    Private Sub DeleteMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelMode.Click

        Dim colidIndex As Integer = 0
        Dim checkMode As Boolean = False
        Dim selIndex As Integer = -1
        Dim isEmptyMode As Boolean
        Dim modeName As String
        Dim lastRow As Integer
        Dim lastModeRow As Integer

        If lbModesManager.SelectedIndex > -1 Then

            selIndex = lbVarsManager.SelectedIndex
            ' An empty display text means there is nothing to delete, and the method does nothing.
            modeName = lbModesManager.Text
            isEmptyMode = String.IsNullOrEmpty(modeName)
            If Not isEmptyMode Then
                checkMode = True
            End If

            If checkMode Then

                If MessageBox.Show(Me, Me.GetString("WARNING: you are going to erase the selected category. Do you want to proceed?",
                                                    "ATTENZIONE: si sta per cancellare la modalità selezionata. Si desidera procedere?"),
                                   Me.GetString("Variables manager", "Variabili"),
                                   MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then

                    lastRow = m_ExcelTableTemp.Rows.Count - 1
                    txtAddMode.Text = String.Empty

                    ' Finds the index of the selected variable's column; if no column matches,
                    ' index 0 is used.
                    For c As Integer = 0 To m_ExcelTableTemp.Columns.Count - 1
                        If m_ExcelTableTemp.Columns(c).ColumnName = lbVarsManager.GetItemText(lbVarsManager.SelectedItem) Then
                            colidIndex = c
                            Exit For
                        End If
                    Next

                    ' Scans from the last row up and deletes only the first match found: with the
                    ' value in rows 2 and 7, only row 7 goes. The whole row is deleted, so values
                    ' that other variables hold in that row go too; AcceptChanges commits the
                    ' delete so the row leaves the collection.
                    For r As Integer = lastRow To 0 Step -1
                        If m_ExcelTableTemp.Rows(r).ItemArray(colidIndex).ToString = lbModesManager.GetItemText(lbModesManager.SelectedItem).ToString Then
                            m_ExcelTableTemp.Rows(r).BeginEdit()
                            m_ExcelTableTemp.Rows(r).Delete()
                            m_ExcelTableTemp.AcceptChanges()
                            Exit For
                        End If
                    Next

                    lastModeRow = m_RowsModesManagerList.Rows.Count - 1
                    ' Same bottom-up removal in the category table; on a match, moving the
                    ' selection to -1 and back to the saved index raises SelectedIndexChanged
                    ' twice, and the second raise rebuilds the list from the working copy.
                    For r As Integer = lastModeRow To 0 Step -1
                        If m_RowsModesManagerList.Rows(r).ItemArray(0).ToString = lbModesManager.GetItemText(lbModesManager.SelectedItem).ToString Then
                            m_RowsModesManagerList.Rows(r).BeginEdit()
                            m_RowsModesManagerList.Rows(r).Delete()
                            m_RowsModesManagerList.AcceptChanges()
                            lbVarsManager.SelectedIndex = -1
                            m_RowsModesManagerList.Clear()
                            lbVarsManager.SelectedIndex = selIndex
                            Exit For
                        End If
                    Next

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws each variable name: names that already exist as columns in the builder's variables
    ''' table get white, or gray when selected; others get yellow, or orange when selected; selected
    ''' text is white, other text black.
    ''' </summary>
    Private Sub lbVars_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbVarsManager.DrawItem

        e.DrawBackground()

        Dim isSel As Boolean = ((e.State And DrawItemState.Selected) = DrawItemState.Selected)
        Dim idx As Integer = e.Index
        ' DrawItem can arrive with an index outside the items; then only the background and the
        ' focus rectangle are drawn.
        If (idx >= 0 AndAlso idx < lbVarsManager.Items.Count) Then
            Dim s As String = lbVarsManager.Items(idx).ToString()
            Dim g As Graphics = e.Graphics
            Dim bc As Color
            If m_FormBuilder.m_ExcelTableVariables.Columns.Contains(lbVarsManager.GetItemText(lbVarsManager.Items(idx))) Then
                If isSel Then
                    bc = Color.Gray
                Else
                    bc = Color.White
                End If
            Else
                If isSel Then
                    bc = Color.Orange
                Else
                    bc = Color.Yellow
                End If
            End If
            Using backBrush As New SolidBrush(bc)
                g.FillRectangle(backBrush, e.Bounds)
            End Using
            g.DrawString(s, e.Font, If(isSel, Brushes.White, Brushes.Black), lbVarsManager.GetItemRectangle(idx).Location)

        End If
        e.DrawFocusRectangle()

    End Sub

    Private Sub lbMode_CLick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbModesManager.Click
    End Sub

    ''' <summary>
    ''' Draws each category: white or gray when the builder's table already has a row with that
    ''' value in the selected variable's column, yellow or orange otherwise, and also when the
    ''' variable itself is new.
    ''' </summary>
    Private Sub lbModes_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lbModesManager.DrawItem

        ' Any exception while drawing is caught and ignored, leaving that item as far as it was
        ' drawn.
        Try

            Dim backnotcontained As Boolean = False

            e.DrawBackground()

            Dim isSel As Boolean = ((e.State And DrawItemState.Selected) = DrawItemState.Selected)
            Dim idx As Integer = e.Index

            If (idx >= 0 AndAlso idx < lbModesManager.Items.Count) Then

                ' Items are DataRowViews of the bound table; the text drawn is the cell in the
                ' selected variable's column.
                Dim rwv As DataRowView = CType(lbModesManager.Items(idx), DataRowView)
                Dim idxLanguage As String = rwv.Row(lbVarsManager.GetItemText(lbVarsManager.SelectedItem)).ToString
                Dim g As Graphics = e.Graphics
                Dim bc As Color

                If lbVarsManager.SelectedIndex > -1 AndAlso lbModesManager.Items.Count > 0 Then

                    backnotcontained = True

                    If m_FormBuilder.m_ExcelTableVariables.Columns.Contains(lbVarsManager.GetItemText(lbVarsManager.SelectedItem.ToString)) Then
                        ' Builds a filter such as Age='it''s' for DataTable.Select, doubling
                        ' single quotes so a value with an apostrophe still parses.
                        Dim varControl As String = lbVarsManager.GetItemText(lbVarsManager.SelectedItem) & "='" & idxLanguage.Replace("'", "''") & "'"
                        Dim varLength As DataRow() = m_FormBuilder.m_ExcelTableVariables.Select(varControl)
                        If varLength.Length > 0 Then
                            backnotcontained = False
                        Else
                            backnotcontained = True
                        End If
                    End If

                    If backnotcontained = False Then
                        If isSel Then bc = Color.Gray Else bc = Color.White
                    Else
                        If isSel Then bc = Color.Orange Else bc = Color.Yellow
                    End If

                Else
                    ' With no selected variable or no items, every category is drawn white.
                    bc = Color.White
                End If

                Using backBrush As New SolidBrush(bc)
                    g.FillRectangle(backBrush, e.Bounds)
                End Using
                g.DrawString(idxLanguage, e.Font, If(isSel, Brushes.White, Brushes.Black), lbModesManager.GetItemRectangle(idx).Location)

            End If

            e.DrawFocusRectangle()

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Imports variables from a text file: lines that start with DATA carry space-separated tokens
    ''' of the form mark, name, underscore, value. The first such line fixes the columns, and every
    ''' such line, the first included, becomes one row.
    ''' </summary>
    Private Sub ImportTabExcelVars(ByVal pto As String)

        Dim line As String
        Dim firstLoad As Boolean
        Dim a() As String
        Dim r As String = String.Empty
        Dim coll_temp As DataTable
        Dim rowData As DataRow
        Dim coll_so_next_check As DataTable

        firstLoad = True

        Using reader As New StreamReader(pto, System.Text.Encoding.Default)

            r = reader.ReadToEnd

            a = r.Split(ControlChars.Lf)
            coll_temp = New DataTable

            Using strs As StringReader = New StringReader(r)

                rowData = Nothing

                While ImportStreamReaderLine(line, strs.ReadLine()) IsNot Nothing
                    ' Only lines with DATA at the very start are used; five characters are cut,
                    ' and if TABLE then follows, ten more are cut.
                    If line.IndexOf("DATA") = 0 Then
                        line = line.Remove(0, 5)
                        If line.ToUpper.IndexOf("TABLE") = 0 Then
                            line = line.Remove(0, 10)
                        End If

                        'creating column names
                        If firstLoad = True Then
                            firstLoad = False
                            ' Columns come only from tokens with exactly one underscore whose
                            ' first part starts with '*': '*age_30' gives column 'age', while
                            ' 'age_30' or '*a_b_c' give none. Names already in the working copy
                            ' are skipped, so this import never adds values to existing variables.
                            Dim columnNames() As String = line.Trim().Split({" "c}, StringSplitOptions.None)
                            For Each item As String In columnNames
                                Dim newCol As String = String.Empty
                                If Not item = String.Empty Then
                                    Dim itemNewQ As String() = item.Split({"_"c}, StringSplitOptions.None)
                                    If itemNewQ.Length = 2 AndAlso Not itemNewQ(0) = String.Empty AndAlso itemNewQ(0).IndexOf("*"c) = 0 Then
                                        newCol = itemNewQ(0).Substring(1)
                                        Dim dc86 As New DataColumn(newCol, Type.GetType("System.String"))
                                        If Not m_ExcelTableTemp.Columns.Contains(newCol) Then
                                            coll_temp.Columns.Add(dc86)
                                        End If
                                    End If
                                End If
                            Next

                        End If

                        rowData = coll_temp.NewRow
                        ' For values the '*' is not required: the first character of the name part
                        ' is dropped whatever it is, so 'xage_40' also fills 'age'; a value is
                        ' stored only when the first line created that column.
                        Dim columnValues() As String = line.Trim().Split({" "c}, StringSplitOptions.None)
                        For Each item As String In columnValues
                            Dim newColVar As String = String.Empty
                            If Not item = String.Empty Then
                                Dim itemNewQ As String() = item.Split({"_"c}, StringSplitOptions.None)
                                If itemNewQ.Length = 2 AndAlso Not itemNewQ(0) = String.Empty Then
                                    newColVar = itemNewQ(0).Substring(1)
                                    If coll_temp.Columns.Contains(newColVar) Then rowData(newColVar) = itemNewQ(1)
                                End If
                            End If
                        Next
                        coll_temp.Rows.Add(rowData)
                    End If

                End While

                ' With no DATA line there are no rows, and the file is refused as badly formatted.
                If coll_temp.Rows.Count > 0 Then
                    'fill only new item
                    For c As Integer = 0 To coll_temp.Columns.Count - 1

                        ' For each imported column, its distinct values, blank included, are
                        ' appended to the working copy by Merge; with no key set, Merge adds them
                        ' as new rows that hold only that column.
                        coll_so_next_check = coll_temp.DefaultView.ToTable(True, coll_temp.Columns(c).ColumnName)

                        If coll_so_next_check.Rows.Count > 0 Then

                            lbVarsManager.Items.Add(coll_temp.Columns(c).ColumnName)
                            m_ExcelTableTemp.Columns.Add(coll_temp.Columns(c).ColumnName, GetType(String))
                            m_ExcelTableTemp.Merge(coll_so_next_check)

                        End If

                    Next

                    ' The category table is emptied; it is rebuilt on the next variable selection.
                    If Not m_RowsModesManagerList Is Nothing Then
                        m_RowsModesManagerList.Clear()
                    End If

                Else
                    MessageBox.Show(Me.GetString("The file has not the correct format.", "Il file non ha il format corretto."))

                End If
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Reads an XML scheme in the layout saveFileDialog1_FileOk writes: each action element names a
    ''' variable, and each qstn element after it adds one row holding its text in that variable's
    ''' column.
    ''' </summary>
    Private Sub ImportTabXmlVars(ByVal pto As String)
        Try

            Dim coll_temp As DataTable
            Dim coll_so_next_check As DataTable
            Dim varLoadName As String = String.Empty
            Dim xmlr As XmlTextReader = New XmlTextReader(pto)
            ' With no resolver set, DTDs and external entities referenced by the file are not
            ' fetched.
            xmlr.XmlResolver = Nothing

            coll_temp = New DataTable()

            Dim row As DataRow
            While xmlr.Read()
                If xmlr.NodeType = XmlNodeType.Element Then
                    If xmlr.Name = "action" Then
                        varLoadName = xmlr.GetAttribute("name")
                        coll_temp.Columns.Add(varLoadName)
                    End If
                End If

                If xmlr.NodeType = XmlNodeType.Element AndAlso xmlr.Name = "qstn" Then
                    row = coll_temp.NewRow()
                    row(varLoadName) = xmlr.ReadElementString("qstn")
                    coll_temp.Rows.Add(row)
                End If
            End While
            xmlr.Close()
            ' Unlike the text import, this one adds to existing variables: a variable already in
            ' the working copy gets the file's distinct values appended as rows, and only new
            ' names are added to the list.
            If coll_temp.Rows.Count > 0 Then

                For c As Integer = 0 To coll_temp.Columns.Count - 1

                    coll_so_next_check = coll_temp.DefaultView.ToTable(True, coll_temp.Columns(c).ColumnName)

                    If coll_so_next_check.Rows.Count > 0 Then

                        If Not m_ExcelTableTemp.Columns.Contains(coll_temp.Columns(c).ColumnName) Then
                            lbVarsManager.Items.Add(coll_temp.Columns(c).ColumnName)
                            m_ExcelTableTemp.Columns.Add(coll_temp.Columns(c).ColumnName, GetType(String))
                        End If

                        m_ExcelTableTemp.Merge(coll_so_next_check)

                    End If

                Next

                If Not m_RowsModesManagerList Is Nothing Then m_RowsModesManagerList.Clear()

            Else
                MessageBox.Show(Me.GetString("The file has not the correct format.", "Il file non ha il format corretto."))

            End If
        Catch exp As Exception
            ' Any read or parse error ends up here with a single format message.
            MessageBox.Show(Me, Me.GetString("The file could not be read: it has not the correct format.",
                                             "Il file non può essere letto: non è formattato correttamente."),
                            Me.GetString("Loading error", "Errore di caricamento"))
        End Try

    End Sub

    ''' <summary>
    ''' The filter offers txt, then xml; the extension alone picks the loader, so '.txt' in any case
    ''' goes to the text import and anything else, including no extension, goes to the XML import.
    ''' </summary>
    Private Sub btnLoadMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadVarFromCorpus.Click

        Dim pto As String = String.Empty

        openFileDialog1.Filter = Me.GetString("txt files|*.txt|xml files",
                                              "file txt|*.txt|file xml") & "|*.xml"
        openFileDialog1.FileName = String.Empty

        If openFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            pto = openFileDialog1.FileName
            Dim pfe As String = System.IO.Path.GetExtension(pto)

            If pfe.ToUpper = ".TXT" Then
                ImportTabExcelVars(pto)
            Else
                ImportTabXmlVars(pto)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only opens the save dialog; the file is written in saveFileDialog1_FileOk once a name is
    ''' confirmed. With no columns in the working copy, it warns instead.
    ''' </summary>
    Private Sub btnSavMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveScheme.Click

        Dim varStringName As String
        Dim varStartCount As Integer = 0
        Dim varEndCount As Integer = lbVarsManager.Items.Count - 1

        For Item As Integer = varStartCount To varEndCount

            varStringName = If(lbVarsManager.SelectedItem Is Nothing, String.Empty, lbVarsManager.GetItemText(lbVarsManager.SelectedItem))

            If Not m_FormBuilder.checkAsciiString(varStringName) Then

                MessageBox.Show("The variable name: " & varStringName & " is not an ascii string. Close the form, please.")
                Me.Close()
                Exit Sub
            End If
        Next

        If m_ExcelTableTemp.Columns.Count > 0 Then
            saveFileDialog1.ShowDialog()
        Else
            MessageBox.Show(Me, Me.GetString("Loading file format or file is wrong.", "Il formato o il file da caricare sono errati."),
                            Me.GetString("Warning message", "Messaggio di Avviso"))
        End If

    End Sub

    ''' <summary>
    ''' Writes the working copy as a Variable root, with one action element per column in column
    ''' order and one qstn element per non-empty cell in row order, indented with tabs and CRLF;
    ''' ImportTabXmlVars reads this same layout.
    ''' </summary>
    Private Sub saveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles saveFileDialog1.FileOk

        Try
            Dim xmlw As XmlTextWriter
            xmlw = New XmlTextWriter(saveFileDialog1.FileName, Nothing)
            xmlw.WriteStartDocument()
            xmlw.WriteWhitespace(vbCrLf)
            xmlw.WriteStartElement("Variable")

            xmlw.WriteWhitespace(vbCrLf)

            For Each varCol As DataColumn In m_ExcelTableTemp.Columns

                xmlw.WriteWhitespace(vbTab)
                xmlw.WriteStartElement("action")
                xmlw.WriteAttributeString("name", varCol.ColumnName)
                xmlw.WriteWhitespace(vbCrLf)

                Dim valMode As Integer = 0

                For Each modeRow As DataRow In m_ExcelTableTemp.Rows

                    ' DBNull gives empty text, so null and empty cells are both skipped; repeated
                    ' values are written each time they occur.
                    If Not (modeRow(varCol).ToString Is Nothing OrElse modeRow(varCol).ToString = String.Empty) Then
                        xmlw.WriteWhitespace(vbTab & vbTab)
                        xmlw.WriteElementString("qstn", modeRow(varCol).ToString)
                        xmlw.WriteWhitespace(vbCrLf)
                        valMode += 1
                    End If

                Next

                xmlw.WriteWhitespace(vbTab)
                xmlw.WriteEndElement()
                xmlw.WriteWhitespace(vbCrLf)

            Next

            xmlw.WriteEndElement()
            xmlw.WriteWhitespace(vbCrLf)
            xmlw.WriteEndDocument()
            xmlw.Close()
        Catch exp As Exception
            MessageBox.Show("Error while saving the scheme: " & exp.Message)
        End Try

    End Sub

    Private Sub HelpPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpPicture.Click
    End Sub

    Private Sub openFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles openFileDialog1.FileOk
    End Sub

    ''' <summary>
    ''' Assigns value to target and returns it, so the While condition both stores the line and
    ''' tests it for Nothing, which StringReader.ReadLine returns at the end of the text.
    ''' </summary>
    Private Shared Function ImportStreamReaderLine(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    Private Sub lbModes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbModesManager.SelectedIndexChanged
    End Sub
End Class
