' Builds an HTML profile report for the language code held in slot 4 of DataTools.LanguageCodes
' and saves it to a file the user picks. ExportToFile2 stops early while any task is active or no
' code is set. It then runs a fixed chain of drop, execute and query calls through DataTools, and
' twice sends an in-memory table back through ExportTableToFile. Two final queries give the rows
' that become HTML fragments, all appended to one string, followed by version and profile-label
' text from My.Resources. The string is written to the chosen file, the file is opened, and three
' tables are dropped at the end; every command and markup fragment comes from StringTable, so the
' code fixes only the order of calls.
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Public Sub ExportToFile2()

        '------------------------------
        If DataTools.ActiveTaskCount <> 0 Then
            MsgBox(StringTable.GetString(-1927872963))
            Exit Sub
        End If
        '------------------------------
        If DataTools.LanguageCodes(4) = String.Empty Then
            MsgBox(StringTable.GetString(-1927872533))
            Exit Sub
        End If

        ' Commands receive cd as stored, while row matching and the file name use its upper-case
        ' form.
        Dim cd As String = DataTools.LanguageCodes(4)
        '----------------
        Dim tmr1 As String
        tmr1 = StringTable.GetString(-1927810711)
        ' Both tables are dropped so that the commands after them start without them; -1927872628
        ' is dropped again once the next three commands have run.
        DataTools.DropTable(tmr1)
        '----------------
        tmr1 = StringTable.GetString(-1927872628)
        DataTools.DropTable(tmr1)
        '-----------------
        ' number of decimals
        '-----------------
        Dim n_dec As Short
        ' When _isLoaded is set, n_dec is 15, otherwise 25; the number is spliced as text into the
        ' two commands below, so a False flag puts 25 between their first two fragments.
        If _isLoaded Then
            n_dec = 15
        Else
            n_dec = 25
        End If
        '-----------------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927832554) & n_dec & StringTable.GetString(-1927872611) & cd & StringTable.GetString(-1927873402)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '
        DataTools.CurrentCommand = StringTable.GetString(-1927832554) & n_dec & StringTable.GetString(-1927873429) & cd & StringTable.GetString(-1927873186)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '
        DataTools.CurrentCommand = StringTable.GetString(-1927879985)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '------------------------
        tmr1 = StringTable.GetString(-1927872628)
        DataTools.DropTable(tmr1)
        tmr1 = StringTable.GetString(-1927880060)
        DataTools.DropTable(tmr1)
        '
        DataTools.CurrentCommand = StringTable.GetString(-1927880044)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '
        Dim DtC1 As DataTable = New DataTable
        ' DtC1 has one column and takes upper-cased values from two queries in turn, so all rows
        ' of the first query come before those of the second; an empty result adds nothing.
        DtC1.Columns.Add(StringTable.GetString(-1927820605))
        '-------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927880128)
        Dim dt As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        For _rowIndex = 0 To dt.Rows.Count - 1
            Dim RowC1 As DataRow = DtC1.NewRow()
            RowC1(StringTable.GetString(-1927820605)) = UCase(dt.Rows(_rowIndex)(0))
            DtC1.Rows.Add(RowC1)
        Next
        '-------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927880187)
        Dim dt_temp As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        For _rowIndex = 0 To dt_temp.Rows.Count - 1
            Dim RowC1 As DataRow = DtC1.NewRow()
            RowC1(StringTable.GetString(-1927820605)) = UCase(dt_temp.Rows(_rowIndex)(0))
            DtC1.Rows.Add(RowC1)
        Next
        '----------------
        DataTools.ExportTableToFile(DtC1, StringTable.GetString(-1927880060))
        '----------------
        tmr1 = StringTable.GetString(-1927810780)
        DataTools.DropTable(tmr1)
        '----------------
        DataTools.CurrentCommand = StringTable.GetString(-1927880134)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '----------------
        tmr1 = StringTable.GetString(-1927880060)
        DataTools.DropTable(tmr1)
        '----------------
        DataTools.CurrentCommand = StringTable.GetString(-1927879798)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '-------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927879867)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '----------------
        tmr1 = StringTable.GetString(-1927811015)
        DataTools.DropTable(tmr1)
        '----------------
        DataTools.CurrentCommand = StringTable.GetString(-1927880479) & cd & StringTable.GetString(-1927880293) & cd & StringTable.GetString(-1927866227)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '----------------
        tmr1 = StringTable.GetString(-1927810794)
        DataTools.DropTable(tmr1)
        '----------------
        DataTools.CurrentCommand = StringTable.GetString(-1927880382)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '-------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927878981)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '-------------------
        Dim DtC2 As DataTable = New DataTable
        DtC2.Columns.Add(StringTable.GetString(-1927820605))
        DtC2.Columns.Add(StringTable.GetString(-1927847745))
        '------------------
        tmr1 = StringTable.GetString(-1927880060)
        DataTools.DropTable(tmr1)
        '------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927879054)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '----------------
        DataTools.CurrentCommand = StringTable.GetString(-1927873672)
        Dim dt_temp_2 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        For _rowIndex = 0 To dt_temp_2.Rows.Count - 1
            Dim RowC2 As DataRow = DtC2.NewRow()
            RowC2(StringTable.GetString(-1927820605)) = UCase(dt_temp_2.Rows(_rowIndex)(0))
            ' The position is the loop counter, so the third row of the query result stores 2.
            RowC2(StringTable.GetString(-1927847745)) = _rowIndex
            DtC2.Rows.Add(RowC2)
        Next
        '-----------------------
        DataTools.ExportTableToFile(DtC2, StringTable.GetString(-1927880060))
        '-----------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927879118)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '------------
        DataTools.CurrentCommand = StringTable.GetString(-1927878725)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        '-----------------------------------------------
        DataTools.CurrentCommand = StringTable.GetString(-1927879474)
        Dim DtR1 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' nr and nl drive the two HTML loops below, each of which stops one row before the end.
        Dim nr As Integer = DtR1.Rows.Count
        DataTools.CurrentCommand = StringTable.GetString(-1927873750)
        Dim DtR2 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        Dim nl As Integer = DtR2.Rows.Count
        '-----------------------------------------------
        Dim toff0 As String = Environment.GetFolderPath(
                    Environment.SpecialFolder.CommonApplicationData) + StringTable.GetString(-1927874420)
        Dim html_TAG As String
        html_TAG = StringTable.GetString(-1927874398)
        html_TAG += StringTable.GetString(-1927874376)
        html_TAG = html_TAG + StringTable.GetString(-1927874465) + toff0 + StringTable.GetString(-1927874443)
        html_TAG += StringTable.GetString(-1927874553)
        html_TAG += StringTable.GetString(-1927874098)
        '-------------------------------------------------------------
        html_TAG = html_TAG + StringTable.GetString(-1927874077) + DataTools.FontName + StringTable.GetString(-1927874163)
        '-------------------------------------------------------------
        html_TAG += StringTable.GetString(-1927874145)
        html_TAG += StringTable.GetString(-1927874203)
        '-------------------
        Dim hh As String = My.Resources.GetVersionInfo()
        ' The version text is wrapped by the same separator fragment on both sides.
        html_TAG = html_TAG + StringTable.GetString(-1927841309) + hh + StringTable.GetString(-1927841309)
        html_TAG += StringTable.GetString(-1927874279)
        html_TAG += StringTable.GetString(-1927874249)

        ' The loop covers rows 0 to nr - 2, and when it ends the counter equals nr - 1, so the
        ' block after it writes the last row; with nr = 3 the loop writes rows 0 and 1, then row 2
        ' ends with -1927846071 instead of -1927872777.
        For _rowIndex = 0 To nr - 2
            ' A case-insensitive match on column 0 picks fragment -1927879566 for the row of the
            ' current code and -1927872802 for all others; columns 0 and 2 are written upper-cased
            ' inside double quotes.
            If UCase(DtR1.Rows(_rowIndex)(0)) = UCase(cd) Then
                html_TAG = html_TAG + StringTable.GetString(-1927872829) & StringTable.GetString(-1927808203) & UCase(DtR1.Rows(_rowIndex)(0)) & """" & StringTable.GetString(-1927879566) & """" & UCase(DtR1.Rows(_rowIndex)(2)) & """" & StringTable.GetString(-1927872777) & StringTable.GetString(-1927841309)
            Else
                html_TAG = html_TAG + StringTable.GetString(-1927872829) & StringTable.GetString(-1927808203) & UCase(DtR1.Rows(_rowIndex)(0)) & """" & StringTable.GetString(-1927872802) & """" & UCase(DtR1.Rows(_rowIndex)(2)) & """" & StringTable.GetString(-1927872777) & StringTable.GetString(-1927841309)
            End If
        Next

        If UCase(DtR1.Rows(_rowIndex)(0)) = UCase(cd) Then
            html_TAG = html_TAG + StringTable.GetString(-1927872829) & StringTable.GetString(-1927808203) & UCase(DtR1.Rows(_rowIndex)(0)) & """" & StringTable.GetString(-1927879566) & """" & UCase(DtR1.Rows(_rowIndex)(2)) & """" & StringTable.GetString(-1927846071) & StringTable.GetString(-1927841309)
        Else
            html_TAG = html_TAG + StringTable.GetString(-1927872829) & StringTable.GetString(-1927808203) & UCase(DtR1.Rows(_rowIndex)(0)) & """" & StringTable.GetString(-1927872802) & """" & UCase(DtR1.Rows(_rowIndex)(2)) & """" & StringTable.GetString(-1927846071) & StringTable.GetString(-1927841309)
        End If

        html_TAG += StringTable.GetString(-1927872776)
        html_TAG += StringTable.GetString(-1927872893)
        '----------------
        For _rowIndex = 0 To nl - 2
            html_TAG = html_TAG + StringTable.GetString(-1927872865) + Str(UCase(DtR2.Rows(_rowIndex)(1))) + StringTable.GetString(-1927872844) + Str(UCase(DtR2.Rows(_rowIndex)(3))) + StringTable.GetString(-1927872955) + Str(UCase(DtR2.Rows(_rowIndex)(4))) + StringTable.GetString(-1927872939)
        Next

        html_TAG = html_TAG + StringTable.GetString(-1927872865) + Str(UCase(DtR2.Rows(_rowIndex)(1))) + StringTable.GetString(-1927872844) + Str(UCase(DtR2.Rows(_rowIndex)(3))) + StringTable.GetString(-1927872955) + Str(UCase(DtR2.Rows(_rowIndex)(4))) + StringTable.GetString(-1927913051)
        html_TAG += StringTable.GetString(-1927872936)

        '-----Name of the profile labels-----------
        Dim dnol As String
        ' The profile label names, after one more separator, complete the report string before the
        ' save dialog opens.
        dnol = My.Resources.GetProfileLabelNames()
        html_TAG = html_TAG + StringTable.GetString(-1927841309) + dnol
        '-----------------------------------
        Dim sfdl As System.Windows.Forms.SaveFileDialog = New SaveFileDialog()
        ' The default file name is the upper-case code followed by a fixed suffix.
        Dim htmfn As String = UCase(cd) + StringTable.GetString(-1927872912)
        '----------------------------------
        sfdl.FileName = htmfn
        sfdl.Filter = StringTable.GetString(-1927873016)
        '-------------------------------------
        sfdl.Title = StringTable.GetString(-1927872988)
        sfdl.InitialDirectory = DataTools.InitialDirectory
        '-------------------
        If sfdl.ShowDialog() <> System.Windows.Forms.DialogResult.OK _
          Or sfdl.FileName = String.Empty Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        '-------------------
        Try
            Dim fn As String = sfdl.FileName
            '-----------------
            DataTools.PrepareOutputFile(fn)
            '-------------
            Using Fl As New IO.StreamWriter(sfdl.FileName, True)
                Fl.WriteLine(html_TAG)
                ' Closing the writer flushes the report before Process.Start opens the file with
                ' its associated program.
                Fl.Close()
                '----------------------------------------
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                System.Diagnostics.Process.Start(sfdl.FileName)
            End Using
        Catch ex As Exception
            ' Any exception from preparing, writing or opening the file is shown as a message, and
            ' execution then goes on to the table drops below.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
        '-------------------------------------------------------------

        tmr1 = StringTable.GetString(-1927880060)
        ' These drops run whether or not the file was written, but never after a cancelled dialog.
        DataTools.DropTable(tmr1)
        '----------------
        tmr1 = StringTable.GetString(-1927811015)
        DataTools.DropTable(tmr1)
        '----------------
        tmr1 = StringTable.GetString(-1927850665)
        DataTools.DropTable(tmr1)
        '-------------------------------------------------------------

    End Sub


End Class
