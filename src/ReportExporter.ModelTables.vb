' Runs one of two table-building routines over the application's database, chosen by
' DataTools.ProcessStatus. When ProcessStatus is 1, it checks two record counts against minimums
' and asks before replacing results from an earlier run. It then drops and rebuilds working and
' result tables through DataTools commands, writing in-memory DataTables for the filtered data, a
' model table and a language table. For any other ProcessStatus, it counts rows and rebuilds a
' second set of tables only for counts from 100 to 30000, asking first if a certain column already
' exists. Every query passes through the shared DataTools.CurrentCommand field, and ProcessStatus
' becomes 99 whenever the first routine stops early.
Partial Module ReportExporter

    Public Sub RunStartupChecks()
        Dim nombre_fichero As String
        Dim tasa_de_repeticion As Short
        Dim numero_max_reg As Integer
        Dim fila As Integer
        Dim numero_registros As Object
        Dim op_calculo_frecuencias_VC As Short
        Dim existe_tabla As Short
        Dim existe_previa As Short
        Dim respuesta As Short
        Dim respuesta_derecatear As Short
        Dim total_registros_de_la_tabla As Integer
        Dim en_rango As Short
        Dim tabla_copia As String
        Dim tabla_modelo As DataTable
        Dim tabla_9 As DataTable
        Dim nombre_tabla As String
        Dim lista As String
        Dim tabla_5_bis As DataTable
        Dim tabla_2 As DataTable
        Dim tabla_6 As DataTable
        Dim criterio As String
        Dim tabla_7 As DataTable
        Dim tipo_dato As String
        Dim record As DataRow
        Dim fila_1 As DataRow
        Dim fila_2 As DataRow
        Dim fila_3 As DataRow
        Dim fila_4 As DataRow
        Dim extension As String
        Dim fichero As String

        ' ProcessStatus 1 selects the rebuild-with-checks path. Any other value, including a 99
        ' left by an earlier stop, takes the count-range path at the end.
        If DataTools.ProcessStatus = 1 Then

            ' When LanguageCodes(1) equals a fixed string, the count query is built with
            ' LanguageCodes(2) and (3) spliced in; otherwise a fixed query is used. The same test
            ' chooses between plain and parameterised commands throughout this branch.
            If Not DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) Then
                DataTools.CurrentCommand = StringTable.GetString(-1927347912)
            Else
                DataTools.CurrentCommand = StringTable.GetString(-1927346551) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928002387) + DataTools.LanguageCodes(3) + StringTable.GetString(-1927843274)
            End If

            ' determinacion del numero de registros que hay que procesar
            '
            DataTools.ScalarResult = 0
            ' ScalarResult is zeroed just before the call and read right after it, so the count
            ' comes only from this query.
            DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
            numero_registros = DataTools.ScalarResult

            ' Fewer than 50 records stops the run with status 99 and a critical message in the
            ' language given by LanguageIndex. Values outside 1 to 4 show no message. A count of
            ' exactly 50 passes.
            If numero_registros < 50 Then '  CANTIDAD INSUFICIENTE DE DATOS PARA PROCESAR   -----------------------

                Select Case DataTools.LanguageIndex

                    Case 1
                        MsgBox(StringTable.GetString(-1927346636) + Str(numero_registros) + StringTable.GetString(-1927346632), MsgBoxStyle.Critical)
                    Case 2
                        MsgBox(StringTable.GetString(-1927346265) + Str(numero_registros) + StringTable.GetString(-1927346261), MsgBoxStyle.Critical)
                    Case 3
                        MsgBox(StringTable.GetString(-1927346394) + Str(numero_registros) + StringTable.GetString(-1927346377), MsgBoxStyle.Critical)
                    Case 4
                        MsgBox(StringTable.GetString(-1927347048) + Str(numero_registros) + StringTable.GetString(-1927347028), MsgBoxStyle.Critical)

                End Select

                DataTools.ProcessStatus = 99

            Else

                numero_registros = 0

                If Not DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927347171)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1928166675) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928002387) + DataTools.LanguageCodes(3) + StringTable.GetString(-1927346873)
                End If

                ' The second check reads a table rather than a scalar. Row 0 must exist: its
                ' column 0 holds a label used in the message and its column 1 holds the count
                ' tested against 10.
                tabla_6 = DataTools.QueryTable(DataTools.CurrentCommand)

                numero_registros = tabla_6.Rows(0)(1)

                ' A count below 10 stops the run with status 99. For example, a count of 9 shows
                ' the label and " 9" (Str adds a leading space for positive numbers) in the chosen
                ' language.
                If numero_registros < 10 Then '  CANTIDAD INSUFICIENTE DE DATOS PARA PROCESAR   -----------------------

                    Select Case DataTools.LanguageIndex

                        Case 1
                            MsgBox(StringTable.GetString(-1927346924) & StringTable.GetString(-1927345456) + tabla_6.Rows(0)(0) + StringTable.GetString(-1927871041) + Str(tabla_6.Rows(0)(1)) + StringTable.GetString(-1927921989) + StringTable.GetString(-1927921989) + StringTable.GetString(-1927345436), MsgBoxStyle.Critical)
                        Case 2
                            MsgBox(StringTable.GetString(-1927345535) & StringTable.GetString(-1927345456) + tabla_6.Rows(0)(0) + StringTable.GetString(-1927871041) + Str(tabla_6.Rows(0)(1)) + StringTable.GetString(-1927921989) + StringTable.GetString(-1927921989) + StringTable.GetString(-1927345588), MsgBoxStyle.Critical)
                        Case 3
                            MsgBox(StringTable.GetString(-1927345546) & StringTable.GetString(-1927345456) + tabla_6.Rows(0)(0) + StringTable.GetString(-1927871041) + Str(tabla_6.Rows(0)(1)) + StringTable.GetString(-1927921989) + StringTable.GetString(-1927921989) + StringTable.GetString(-1927345615), MsgBoxStyle.Critical)
                        Case 4
                            MsgBox(StringTable.GetString(-1927345179) & StringTable.GetString(-1927345456) + tabla_6.Rows(0)(0) + StringTable.GetString(-1927871041) + Str(tabla_6.Rows(0)(1)) + StringTable.GetString(-1927921989) + StringTable.GetString(-1927921989) + StringTable.GetString(-1927345228), MsgBoxStyle.Critical)
                    End Select

                    DataTools.ProcessStatus = 99

                Else

                    numero_registros = 0
                    existe_previa = 0
                    ' existe_previa records whether a table from an earlier run exists. The user
                    ' is asked before it is replaced only in that case.
                    If DataTools.TableExists(StringTable.GetString(-1927845828)) Then existe_previa = 1
                    If existe_previa = 1 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927926308)
                        tabla_7 = DataTools.QueryTable(DataTools.CurrentCommand)
                        ' The last row of the query result decides the wording. Its first column
                        ' is compared with the same fixed string later written as the last row of
                        ' tabla_9. A mismatch picks message 1086; a match picks message 1410 with
                        ' title 446.
                        fila = tabla_7.Rows.Count - 1
                        numero_registros = tabla_7.Rows(fila)(0)

                        If numero_registros <> StringTable.GetString(-1927912075) Then
                            respuesta = MsgBox(DataTools.Messages(297) + StringTable.GetString(-1927926464) + DataTools.Messages(1086) + StringTable.GetString(-1927847559), MsgBoxStyle.YesNo)
                        Else
                            respuesta = MsgBox(DataTools.Messages(297) + StringTable.GetString(-1927926464) + DataTools.Messages(1410) + StringTable.GetString(-1927847559), MsgBoxStyle.YesNo, DataTools.Messages(446))
                        End If

                        ' Leaving here on No happens before the
                        ' progress form, wait cursor or any drop, so nothing has changed yet.
                        If respuesta = MsgBoxResult.No Then
                            DataTools.ProcessStatus = 99
                            Exit Sub
                        End If
                    End If

                    ' The form is closed before its controls are reset and it is shown again, so
                    ' it appears with only the title, first text line and busy bar. Refresh paints
                    ' it before the long work below blocks the UI thread.
                    My.Forms.ProgressForm.Close()
                    My.Forms.ProgressForm.Text = DataTools.Messages(1410)
                    My.Forms.ProgressForm.BusyBar.Visible = False
                    My.Forms.ProgressForm.TextLine1.Text = DataTools.Messages(422)
                    My.Forms.ProgressForm.TextLine1.Visible = True
                    My.Forms.ProgressForm.TextLine3.Visible = False
                    My.Forms.ProgressForm.Choice1.Visible = False
                    My.Forms.ProgressForm.Choice2.Visible = False
                    My.Forms.ProgressForm.TextLine2.Visible = False
                    My.Forms.ProgressForm.OkChoice.Visible = False
                    My.Forms.ProgressForm.BusyBar.Visible = True
                    My.Forms.ProgressForm.Show()
                    My.Forms.ProgressForm.Refresh()
                    Cursor.Current = Cursors.WaitCursor

                    ' All six result tables are dropped up front, including the one checked for
                    ' earlier results. Every table below is therefore rebuilt from scratch rather
                    ' than appended to.
                    DataTools.DropTable(StringTable.GetString(-1927926454))
                    DataTools.DropTable(StringTable.GetString(-1927926606))
                    DataTools.DropTable(StringTable.GetString(-1927845828))
                    DataTools.DropTable(StringTable.GetString(-1927926439))
                    DataTools.DropTable(StringTable.GetString(-1927926415))
                    DataTools.DropTable(StringTable.GetString(-1927926511))

                    ' AnalysisMode 2 builds from a fixed run of seven commands. Its two working
                    ' tables are dropped both before, to clear leftovers, and after, to remove
                    ' them once used.
                    If DataTools.AnalysisMode = 2 Then

                        DataTools.DropTable(StringTable.GetString(-1927908378))
                        DataTools.DropTable(StringTable.GetString(-1927345316))

                        DataTools.CurrentCommand = StringTable.GetString(-1927345304)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1927345355)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1927346076)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1927345693)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1927345847)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1927344547)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1927344356)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.DropTable(StringTable.GetString(-1927908378))
                        DataTools.DropTable(StringTable.GetString(-1927345316))

                    Else

                        ' The data-type fragment depends on Phase: 1 picks one string and any
                        ' other value picks the other. It is spliced into two places in the plain
                        ' command but only once in the language-coded one.
                        tipo_dato = String.Empty
                        If DataTools.Phase = 1 Then
                            tipo_dato = StringTable.GetString(-1927998254)
                        Else
                            tipo_dato = StringTable.GetString(-1927998239)
                        End If

                        If Not DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927344995) + tipo_dato + StringTable.GetString(-1927344656) + tipo_dato + StringTable.GetString(-1927344752)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927344711)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        Else
                            DataTools.CurrentCommand = StringTable.GetString(-1927286177) + DataTools.LanguageCodes(2) + StringTable.GetString(-1927997200) + DataTools.LanguageCodes(3) + StringTable.GetString(-1927285922) + tipo_dato + StringTable.GetString(-1927285901)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927286581) + DataTools.LanguageCodes(2) + StringTable.GetString(-1928002387) + DataTools.LanguageCodes(3) + StringTable.GetString(-1927286278)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If

                    End If

                    ' This dropped table has the same name later given to tabla_copia, so it must
                    ' not exist when the copy is created below.
                    DataTools.DropTable(StringTable.GetString(-1928061447))

                    DataTools.CurrentCommand = StringTable.GetString(-1927286500)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    criterio = Nothing
                    ' LoadFilter is given FilterText and a Nothing criterio. The filtered rows are
                    ' then fetched using FilterText itself as the query, so tabla_2 depends on
                    ' what LoadFilter leaves in that field.
                    DataTools.LoadFilter(DataTools.FilterText, criterio)
                    tabla_2 = DataTools.QueryTable(DataTools.FilterText)

                    DataTools.DropTable(StringTable.GetString(-1927810695))

                    lista = Nothing
                    ' The column list starts with a fixed prefix and skips column 0 of tabla_2.
                    ' Each middle column is appended with a separator and suffix, and the last
                    ' column gets a closing suffix instead.
                    lista = StringTable.GetString(-1927931137)

                    ' A For loop leaves its counter one past the upper bound, so after the loop
                    ' fila equals Columns.Count - 1, the last column. tabla_2 needs at least two
                    ' columns for that index to exist.
                    For fila = 1 To tabla_2.Columns.Count - 2
                        lista = lista + StringTable.GetString(-1927861861) + Trim(tabla_2.Columns(fila).ColumnName.ToString) + StringTable.GetString(-1927811756)
                    Next

                    ' With five columns, the loop adds columns 1 to 3 and this line adds column 4.
                    ' With two columns, the loop is skipped and this line alone adds column 1.
                    lista = lista + StringTable.GetString(-1927861861) + Trim(tabla_2.Columns(fila).ColumnName.ToString) + StringTable.GetString(-1927840729)

                    tabla_copia = StringTable.GetString(-1928061447)
                    ' The create statement joins the fixed prefix, the staging table name and the
                    ' column list. WriteTable then fills the table from tabla_2, the next command
                    ' consumes it, and the staging table is dropped again.
                    DataTools.CurrentCommand = StringTable.GetString(-1927840716) + tabla_copia + lista
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.WriteTable(tabla_2, tabla_copia)

                    DataTools.CurrentCommand = StringTable.GetString(-1928068272)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    DataTools.DropTable(StringTable.GetString(-1928061447))

                    ' ModelIndex is fixed at 3 in AnalysisMode 2. Otherwise it is the row count
                    ' from a query, converted with CShort, which overflows above 32767.
                    If DataTools.AnalysisMode = 2 Then
                        DataTools.ModelIndex = 3
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927285244)
                        DataTools.ScalarResult = 0
                        DataTools.CountTableRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                        DataTools.ModelIndex = CShort(DataTools.ScalarResult)
                    End If

                    If DataTools.AnalysisMode = 2 Then
                        DataTools.CurrentCommand = StringTable.GetString(-1927284829)
                    Else
                        DataTools.CurrentCommand = StringTable.GetString(-1927285564)
                    End If
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    ' This table is dropped again just before tabla_modelo is written under the
                    ' same name below.
                    DataTools.DropTable(StringTable.GetString(-1927926454))

                    ' ModelIndex is spliced in as text. Trim removes the leading space that Str
                    ' adds, so 3 becomes "3" rather than " 3".
                    DataTools.CurrentCommand = StringTable.GetString(-1927285760) + Trim(Str(DataTools.ModelIndex)) + StringTable.GetString(-1927285718)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    ' The middle column's name ends with ModelIndex (a fixed prefix followed by
                    ' "3" in AnalysisMode 2), and rows must be filled using the same computed
                    ' name. The trailing + "" changes nothing.
                    tabla_modelo = New DataTable
                    tabla_modelo.Columns.Add(StringTable.GetString(-1927840320))
                    tabla_modelo.Columns.Add(StringTable.GetString(-1927840311) + Trim(Str(DataTools.ModelIndex)) + "")
                    tabla_modelo.Columns.Add(StringTable.GetString(-1927923488))

                    DataTools.CurrentCommand = StringTable.GetString(-1927285299)
                    tabla_5_bis = DataTools.QueryTable(DataTools.CurrentCommand)

                    ' Each row of tabla_5_bis becomes one model row. Column 0 is copied into both
                    ' outer columns. The middle column takes Val of the last two characters of
                    ' column 1, so a value ending in "07" gives 7, and one whose last two
                    ' characters start with a letter gives 0.
                    For fila = 0 To tabla_5_bis.Rows.Count - 1
                        record = tabla_modelo.NewRow
                        record(StringTable.GetString(-1927840320)) = tabla_5_bis.Rows(fila)(0)
                        record(StringTable.GetString(-1927840311) + Trim(Str(DataTools.ModelIndex)) + "") = Val(Right(tabla_5_bis.Rows(fila)(1), 2))
                        record(StringTable.GetString(-1927923488)) = tabla_5_bis.Rows(fila)(0)
                        tabla_modelo.Rows.Add(record)
                    Next

                    ' TableName is shared state, so it still holds this name after WriteTable
                    ' returns.
                    DataTools.TableName = StringTable.GetString(-1927926454)
                    DataTools.WriteTable(tabla_modelo, DataTools.TableName)

                    DataTools.DropTable(StringTable.GetString(-1927926606))

                    DataTools.CurrentCommand = StringTable.GetString(-1927933898)
                    DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    ' tabla_9 gets two rows whose content depends on the language test. Without
                    ' language codes, both rows fill only the first column; with them, the first
                    ' row also carries LanguageCodes(2) and (3). In both cases the second row
                    ' holds the fixed value that the earlier-run check compares against.
                    tabla_9 = New DataTable
                    tabla_9.Columns.Add(StringTable.GetString(-1927285419))
                    tabla_9.Columns.Add(StringTable.GetString(-1927997897))
                    tabla_9.Columns.Add(StringTable.GetString(-1927285413))

                    If Not DataTools.LanguageCodes(1) = StringTable.GetString(-1928049069) Then

                        fila_1 = tabla_9.NewRow
                        fila_1(StringTable.GetString(-1927285419)) = StringTable.GetString(-1927844832)
                        tabla_9.Rows.Add(fila_1)

                        fila_2 = tabla_9.NewRow
                        fila_2(StringTable.GetString(-1927285419)) = StringTable.GetString(-1927912075)
                        tabla_9.Rows.Add(fila_2)

                    Else

                        fila_3 = tabla_9.NewRow
                        fila_3(StringTable.GetString(-1927285419)) = StringTable.GetString(-1927845454)
                        fila_3(StringTable.GetString(-1927997897)) = DataTools.LanguageCodes(2)
                        fila_3(StringTable.GetString(-1927285413)) = DataTools.LanguageCodes(3)
                        tabla_9.Rows.Add(fila_3)

                        fila_4 = tabla_9.NewRow
                        fila_4(StringTable.GetString(-1927285419)) = StringTable.GetString(-1927912075)
                        tabla_9.Rows.Add(fila_4)

                    End If

                    nombre_tabla = StringTable.GetString(-1927926606)
                    DataTools.WriteTable(tabla_9, nombre_tabla)

                    DataTools.DropTable(StringTable.GetString(-1927845743))

                    ' The two commands run only when the checked table already exists. Nothing in
                    ' this branch creates that table.
                    existe_tabla = 0
                    If DataTools.TableExists(StringTable.GetString(-1927872107)) Then existe_tabla = 1

                    If existe_tabla = 1 Then

                        DataTools.CurrentCommand = StringTable.GetString(-1928036657)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1927285398)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    End If

                    ' The progress form is closed before the completion message so it does not sit
                    ' over it.
                    My.Forms.ProgressForm.Close()

                    ' The report file name follows LanguageIndex. Outside 1 to 4 it stays Nothing,
                    ' which adds nothing to the message text.
                    Select Case DataTools.LanguageIndex

                        Case 1
                            nombre_fichero = StringTable.GetString(-1927285461)

                        Case 2
                            nombre_fichero = StringTable.GetString(-1927284091)

                        Case 3
                            nombre_fichero = StringTable.GetString(-1927284129)

                        Case 4
                            nombre_fichero = StringTable.GetString(-1927284173)

                    End Select

                    ' The completion message appears only when FormatCode is 99. In AnalysisMode 2
                    ' it names the file; otherwise it combines messages 1438, 24 (upper-cased) and
                    ' 166.
                    If DataTools.FormatCode = 99 Then
                        If Not DataTools.AnalysisMode = 2 Then
                            MsgBox(DataTools.Messages(415) + StringTable.GetString(-1927283817) + DataTools.Messages(1438) + StringTable.GetString(-1927283800) + UCase(Trim(DataTools.Messages(24))) + StringTable.GetString(-1927283777) + Trim(DataTools.Messages(166)), MsgBoxStyle.OkOnly)
                        Else
                            MsgBox(DataTools.Messages(415) + StringTable.GetString(-1927283892) + Trim(DataTools.Messages(166)) + StringTable.GetString(-1927846952) + nombre_fichero, MsgBoxStyle.OkOnly)
                        End If
                    End If

                    ' The wait cursor is reset only on this full path. The early exits above
                    ' return before the wait cursor was set.
                    Cursor.Current = Cursors.Default

                End If
            End If

        Else

            ' This path counts rows and proceeds only for 100 to 30000 inclusive. A count of 99 or
            ' 30001 skips all rebuilding, leaves tasa_de_repeticion at its default 0, and shows no
            ' completion message.
            DataTools.CurrentCommand = StringTable.GetString(-1927931307)
            DataTools.ScalarResult = 0
            DataTools.CountQueryRows(DataTools.CurrentCommand, DataTools.ScalarResult)
            numero_max_reg = CInt(DataTools.ScalarResult)

            en_rango = 0

            If numero_max_reg >= 100 And numero_max_reg <= 30000 Then en_rango = 1

            If en_rango = 1 Then

                ' 6 is the value of MsgBoxResult.Yes, so the block below runs whenever the count
                ' is in range.
                respuesta = 6

                If respuesta = 6 Then

                    ' tasa_de_repeticion starts at 1, meaning rebuild, and drops to 0 only if the
                    ' user declines the prompt below.
                    tasa_de_repeticion = 1

                    fichero = StringTable.GetString(-1927930228)
                    extension = StringTable.GetString(-1927843272)

                    op_calculo_frecuencias_VC = 0

                    ' The user gets a Yes/No prompt only if ColumnExists reports true for fichero
                    ' and extension. The progress form is closed first so it does not hide the
                    ' question.
                    If DataTools.ColumnExists(fichero, extension) Then op_calculo_frecuencias_VC = 1

                    If op_calculo_frecuencias_VC = 1 Then

                        My.Forms.ProgressForm.Close()

                        respuesta_derecatear = MsgBox(DataTools.Messages(1133) + StringTable.GetString(-1927841309) + DataTools.Messages(1209), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)

                        ' Yes runs three commands and stores the extension string in
                        ' LanguageCodes(11). No sets tasa_de_repeticion to 0, which skips the
                        ' whole rebuild and the final message.
                        If respuesta_derecatear = MsgBoxResult.Yes Then

                            DataTools.CurrentCommand = StringTable.GetString(-1927283871)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1928117180)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                            DataTools.CurrentCommand = StringTable.GetString(-1927930976)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)

                            DataTools.LanguageCodes(11) = StringTable.GetString(-1927843272)

                        Else

                            tasa_de_repeticion = 0

                        End If

                    End If

                    If tasa_de_repeticion = 1 Then

                        ' The rebuild starts by dropping a scratch table. It is dropped again
                        ' after the commands that use it, together with a second working table.
                        DataTools.DropTable(StringTable.GetString(-1927931033))

                        DataTools.CurrentCommand = StringTable.GetString(-1927931024)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927931096)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927931688)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927931767)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927283917)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927284501)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1928115218)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        ' fichero, the table whose column was checked above, is dropped only after
                        ' the first seven commands, so the column check saw it as it was before
                        ' the rebuild.
                        DataTools.DropTable(StringTable.GetString(-1927930228))
                        DataTools.DropTable(StringTable.GetString(-1927930212))

                        DataTools.CurrentCommand = StringTable.GetString(-1927930200)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927930271)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927929862)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.DropTable(StringTable.GetString(-1927929923))
                        DataTools.DropTable(StringTable.GetString(-1927931033))

                        DataTools.CurrentCommand = StringTable.GetString(-1927930046)
                        DataTools.ScalarResult = 0
                        DataTools.CountTableRows(DataTools.CurrentCommand, DataTools.ScalarResult)
                        ' The row count is converted to Integer here and later embedded as text in
                        ' a command.
                        total_registros_de_la_tabla = CInt(DataTools.ScalarResult)

                        existe_tabla = 0
                        If DataTools.TableExists(StringTable.GetString(-1927872107)) Then existe_tabla = 1

                        ' The table is created only when missing, so an existing one is kept. The
                        ' command carrying the row count runs either way.
                        If existe_tabla = 0 Then
                            DataTools.CurrentCommand = StringTable.GetString(-1927930081)
                            DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        End If

                        DataTools.CurrentCommand = StringTable.GetString(-1927284717) & total_registros_de_la_tabla & StringTable.GetString(-1927847559)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                        DataTools.CurrentCommand = StringTable.GetString(-1927930710)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927930778)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)
                        DataTools.CurrentCommand = StringTable.GetString(-1927930861)
                        DataTools.ExecuteCommand(DataTools.CurrentCommand)

                    End If

                End If
            End If

            ' The form is closed on every outcome of this path, including an out-of-range count.
            My.Forms.ProgressForm.Close()

            ' Both the message and the cursor reset require a completed rebuild and FormatCode 99.
            ' Otherwise the cursor is left unchanged.
            If tasa_de_repeticion = 1 And DataTools.FormatCode = 99 Then

                MsgBox(DataTools.Messages(415) + StringTable.GetString(-1927284252) + DataTools.Messages(1438) + StringTable.GetString(-1927930399) + DataTools.Messages(30), MsgBoxStyle.OkOnly)
                Cursor.Current = Cursors.Default

            End If

        End If

    End Sub

End Module
