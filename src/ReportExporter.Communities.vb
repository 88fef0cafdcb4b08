' Loads a weighted edge list from the table passed in (column 0 and column 1 as integer node ids,
' column 2 as a Double weight) into a graph, runs Community.BestPartition on it and writes the
' result to the database through DataTools. Every SQL step sets DataTools.CurrentCommand from
' StringTable text and then executes it, and DataTools.ProbeSize is the shared slot that scalar
' queries write into. One branch stores the single partition as a two-column table. The other
' builds a dendrogram, writes one table per level, runs commands that combine the levels and
' counts communities per level. It then stores a per-level summary table, shows those counts in a
' message box and can export a CellGrid file.
Imports LouvainCommunity
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportExporter
    Public Sub ComputeCommunities(ByRef e As System.Data.DataTable)

        Dim la As New LouvainCommunity.Graph

        Dim lx As Integer = 0

        For az As Integer = 0 To e.Rows.Count - 1

            ' Each cell is converted implicitly from Object, so a DBNull or non-numeric cell
            ' throws an InvalidCastException and stops the import at that row.
            Dim bz As Integer = e.Rows(az).Item(0)
            Dim ez As Integer = e.Rows(az).Item(1)
            Dim ey As Double = e.Rows(az).Item(2)
            la.AddEdge(bz, ez, ey)
            lx = lx + 1
        Next

        Dim fg As Stopwatch = New Stopwatch
        fg.Restart()

        Dim a As Boolean = False


        If a Then

            ' The read value is overwritten straight away, so only the 1 passed to SetGlobalInt
            ' reaches the shared global before the partition runs.
            Dim progress As Integer = LouvainCommunity.Globals.GlobalInt
            progress = 1
            LouvainCommunity.Globals.SetGlobalInt(progress)
            Dim ima As Dictionary(Of Integer, Integer) = Community.BestPartition(la)
            Dim imb As DataTable = New DataTable()
            imb.Columns.Add(StringTable.GetString(-1927866458))
            imb.Columns.Add(StringTable.GetString(-1927935771))
            ' Each key/value pair of the partition becomes one row, with the key in the first
            ' column and the value in the second.
            For Each kvp In ima
                Dim row = imb.NewRow()
                row(StringTable.GetString(-1927866458)) = kvp.Key
                row(StringTable.GetString(-1927935771)) = kvp.Value
                imb.Rows.Add(row)
            Next

            ' The old table is dropped before the command runs and StoreTable fills it, so a
            ' repeated run does not meet a leftover table of the same name.
            DataTools.DropTable(StringTable.GetString(-1927808391))
            DataTools.CurrentCommand = StringTable.GetString(-1927300890)
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

            Dim tableName As String = StringTable.GetString(-1927808391)
            DataTools.StoreTable(imb, tableName)

            progress = 1


        Else

            Dim stage As Integer = LouvainCommunity.Globals.GlobalInt
            stage = 0
            ' The shared global is set to 0 before BestPartition and to 1 before
            ' GenerateDendrogram, which marks which phase is running.
            LouvainCommunity.Globals.SetGlobalInt(stage)

            Dim mb As Dictionary(Of Integer, Integer) = Community.BestPartition(la)

            stage = 1
            LouvainCommunity.Globals.SetGlobalInt(stage)

            Dim dend As Dendrogram = Community.GenerateDendrogram(la, mb)

            Dim i As Integer = dend.Length

            ' Writes one table per dendrogram level. Trim(Str(j)) strips the leading space that
            ' Str gives non-negative numbers, so level 2 gets the suffix "2" and not " 2".
            For j As Integer = 0 To dend.Length - 1

                Dim dt As DataTable = New DataTable()
                dt.Columns.Add(StringTable.GetString(-1927866458))
                dt.Columns.Add(StringTable.GetString(-1927935771))
                For Each kvp In dend.PartitionAtLevel(j)
                    Dim row = dt.NewRow()
                    row(StringTable.GetString(-1927866458)) = kvp.Key
                    row(StringTable.GetString(-1927935771)) = kvp.Value
                    dt.Rows.Add(row)
                Next

                Dim levelName As String = StringTable.GetString(-1927300960) + Trim(Str(j))
                DataTools.DropTable(levelName)
                DataTools.CurrentCommand = StringTable.GetString(-1927840716) + levelName + StringTable.GetString(-1927300930)
                DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
                DataTools.StoreTable(dt, levelName)

            Next


            DataTools.CurrentCommand = StringTable.GetString(-1927301020)
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

            ' These loops start at 1, so level 0 is never passed through the second table prefix
            ' here.
            For linc As Integer = 1 To dend.Length - 1
                Dim dropName As String = StringTable.GetString(-1927834497) + Trim(Str(linc))
                DataTools.CurrentCommand = StringTable.GetString(-1927301082) + dropName + StringTable.GetString(-1927300658)
                DataTools.ExecuteNonQuery(DataTools.CurrentCommand)
            Next

            For linc As Integer = 1 To dend.Length - 1

                Dim saf As String = StringTable.GetString(-1927300960) + Trim(Str(linc))
                Dim saf1 As String = StringTable.GetString(-1927834497) + Trim(Str(linc))

                ' Each level's second-prefix table is filled by a command that uses the same
                ' level's first-prefix table three times.
                DataTools.CurrentCommand = StringTable.GetString(-1927300655) + saf1 + StringTable.GetString(-1927300612) + saf + StringTable.GetString(-1927300729) + saf + StringTable.GetString(-1927300687) + saf + StringTable.GetString(-1927300775)
                DataTools.ExecuteNonQuery(DataTools.CurrentCommand)


            Next


            DataTools.DropTable(StringTable.GetString(-1927809910))

            DataTools.CurrentCommand = StringTable.GetString(-1927300758)
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)


            ' Only the intermediate first-prefix tables for levels 1 and up are dropped, and level
            ' 0's table is kept.
            For linc As Integer = 1 To dend.Length - 1
                Dim sb As String = StringTable.GetString(-1927300960) + Trim(Str(linc))
                DataTools.DropTable(sb)
            Next


            DataTools.DropTable(StringTable.GetString(-1927808391))

            Dim lb As String = StringTable.GetString(-1927834497) + Trim(Str(dend.Length - 1))

            DataTools.CurrentCommand = StringTable.GetString(-1927300820) + lb + StringTable.GetString(-1927299388)
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)


            ' Holds one entry per level (indices 0 to dend.Length - 1), each storing a per-level
            ' scalar result plus one.
            Dim an(dend.Length - 1) As Integer

            For ai As Integer = 0 To dend.Length - 1

                Dim ft = StringTable.GetString(-1927834497) + Trim(Str(ai))
                DataTools.CurrentCommand = StringTable.GetString(-1927299435) + ft + StringTable.GetString(-1927299396)
                ' ProbeSize is reset before each query so a value left from the previous level
                ' cannot carry over. The stored value is the result plus one, so a result of 4
                ' stores 5.
                DataTools.ProbeSize = 0

                DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)

                an(ai) = DataTools.ProbeSize + 1

            Next


            DataTools.CurrentCommand = StringTable.GetString(-1927299481)
            DataTools.ProbeSize = 0
            ' This value appears in the summary text and the message box but is not stored in any
            ' table.
            DataTools.QueryValue(DataTools.CurrentCommand, DataTools.ProbeSize)
            DataTools.DropTable(StringTable.GetString(-1927808383))
            DataTools.CurrentCommand = StringTable.GetString(-1927299575)
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)


            Dim tb As DataTable = New DataTable()
            tb.Columns.Add(StringTable.GetString(-1927299112))
            tb.Columns.Add(StringTable.GetString(-1927834519))
            tb.Columns.Add(StringTable.GetString(-1927299096))

            Dim td As String = StringTable.GetString(-1927299085) + Trim(Str(DataTools.ProbeSize)) + StringTable.GetString(-1927843940)

            ' The loop runs from 1 so the text labels are 1-based, while the stored level column
            ' holds linc - 1. Str(linc) is not trimmed here, so the label carries a leading space.
            For linc As Integer = 1 To dend.Length
                td = td + StringTable.GetString(-1927299174) + Str(linc) + StringTable.GetString(-1927299146) + Str(an(linc - 1)) + StringTable.GetString(-1927843940)
                Dim tf As DataRow
                tf = tb.NewRow()

                tf(StringTable.GetString(-1927299112)) = linc - 1
                tf(StringTable.GetString(-1927834519)) = an(linc - 1)

                ' Flag 1 marks levels whose count equals the top level's, and flag 2 marks levels
                ' matching the level below the top; a level matching both gets 1. With counts {40,
                ' 12, 7, 5} the flags are 0, 0, 2, 1. With one level the first test is always
                ' true, so an(-1) is never read.
                If an(linc - 1) = an(dend.Length - 1) Then
                    tf(StringTable.GetString(-1927299096)) = 1
                ElseIf (an(linc - 1) = an(dend.Length - 2)) Then
                    tf(StringTable.GetString(-1927299096)) = 2
                Else
                    tf(StringTable.GetString(-1927299096)) = 0
                End If

                tb.Rows.Add(tf)
            Next



            DataTools.StoreTable(tb, StringTable.GetString(-1927808383))


            MsgBox(StringTable.GetString(-1927299250) + Trim(Str(DataTools.ProbeSize)) + StringTable.GetString(-1927299326) + Str(an(dend.Length - 1)) + StringTable.GetString(-1927299290) + td)

            Dim topLevel As Integer = dend.Length - 1

            Dim xb As String = String.Empty
            ' xb lists the levels from the top down to 0, each followed by the same separator
            ' text.
            For ai As Integer = topLevel To 0 Step -1
                xb = xb + StringTable.GetString(-1927299278) + Trim(Str(ai)) + StringTable.GetString(-1927843413)
            Next

            Dim xc As String = String.Empty

            For ai As Integer = 0 To topLevel
                xc = xc + StringTable.GetString(-1927299278) + Trim(Str(ai)) + StringTable.GetString(-1927843413)
            Next

            ' xb and xc are built from the same pieces, so their lengths are equal and xc ends up
            ' as xb without its last character, a trailing separator. The ascending order built
            ' just above is replaced.
            xc = Strings.Left(xb, Strings.Len(xc) - 1)

            DataTools.DropTable(StringTable.GetString(-1927809118))

            DataTools.CurrentCommand = StringTable.GetString(-1928314439) + xb + StringTable.GetString(-1927299875) + xc + String.Empty
            DataTools.ExecuteNonQuery(DataTools.CurrentCommand)


            Dim a5 As Boolean = True
            If Not (a5) Then

                ' Reads the combined rows into c. The first topLevel + 1 columns are per-level
                ' values, and the next two columns are copied after them.
                DataTools.CurrentCommand = StringTable.GetString(-1928314439) + xb + StringTable.GetString(-1927300088) + xc + String.Empty
                Dim c As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)


                Dim Tabel As DataTable = New DataTable

                For ai As Integer = 0 To topLevel
                    Dim roow = StringTable.GetString(-1927834547) + Trim(Str(ai))
                    Tabel.Columns.Add(roow)
                Next

                Tabel.Columns.Add(StringTable.GetString(-1927820605))
                Tabel.Columns.Add(StringTable.GetString(-1927832923))

                For linc As Integer = 0 To c.Rows.Count - 1
                    Dim tabelor As DataRow = Tabel.NewRow
                    For can As Integer = 0 To topLevel
                        Dim nama = StringTable.GetString(-1927834547) + Trim(Str(can))
                        ' Level values are shifted up by one before being written as text, so a 0
                        ' becomes "1".
                        tabelor(nama) = Trim(Str(c.Rows(linc)(can) + 1))

                    Next
                    ' LateGet calls a Strings member, resolved by name at run time, with the cell
                    ' as its only argument.
                    tabelor(StringTable.GetString(-1927820605)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {c.Rows(linc)(topLevel + 1)}, Nothing, Nothing, Nothing)
                    tabelor(StringTable.GetString(-1927832923)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {c.Rows(linc)(topLevel + 2)}, Nothing, Nothing, Nothing)

                    Tabel.Rows.Add(tabelor)


                Next

                ' OperationMode is 253 only for the ShowTable call and is set back to 0 afterward.
                DataTools.OperationMode = 253
                DataTools.ShowTable(Tabel)
                Dim hf As Integer = 0

                DataTools.ExportBuffer = String.Empty


                DataTools.OperationMode = 0


                DataTools.DropTable(StringTable.GetString(-1927809118))

                DataTools.CurrentCommand = StringTable.GetString(-1928314439) + xb + StringTable.GetString(-1927299875) + xc + String.Empty
                DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

                DataTools.CurrentCommand = StringTable.GetString(-1927299670)
                DataTools.ExecuteNonQuery(DataTools.CurrentCommand)


                DataTools.CurrentCommand = StringTable.GetString(-1927299729) + CStr(c.Rows.Count + 1) + StringTable.GetString(-1927846139)
                DataTools.ExecuteNonQuery(DataTools.CurrentCommand)


                ' For each level from 1 up, the previous level's scalar plus one goes into the
                ' command on the current level's table, so a result of 9 passes 10.
                For i0 As Integer = 1 To topLevel

                    Dim lvl As String = StringTable.GetString(-1927834497) + Trim(Str(i0 - 1))
                    Dim lvf As String = StringTable.GetString(-1927834497) + Trim(Str(i0))

                    DataTools.CurrentCommand = StringTable.GetString(-1927299804) + lvl + StringTable.GetString(-1927299781)
                    DataTools.ProbeSize = 0
                    DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ProbeSize)
                    DataTools.ProbeSize = DataTools.ProbeSize + 1

                    DataTools.CurrentCommand = StringTable.GetString(-1927306522) + lvf + StringTable.GetString(-1927306619) + lvf + StringTable.GetString(-1928017795) + CStr(DataTools.ProbeSize) + StringTable.GetString(-1927846139)
                    DataTools.ExecuteNonQuery(DataTools.CurrentCommand)

                    DataTools.ProbeSize = 0

                Next

                Dim av As String = StringTable.GetString(-1927834497) + Trim(Str(topLevel))
                DataTools.CurrentCommand = StringTable.GetString(-1927299804) + av + StringTable.GetString(-1927299781)

                Dim buncom As Integer = 0

                DataTools.ExecuteScalar(DataTools.CurrentCommand, buncom)

                Dim menuju As Integer = c.Rows.Count

                ' VB sizes these arrays menuju + 1. The fill starts at index 1, leaving slot 0 at
                ' its default, so table1 may hold at most menuju rows.
                Dim col(menuju) As String
                Dim edc(menuju) As Integer
                DataTools.CurrentCommand = StringTable.GetString(-1927306616)

                Dim table1 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)

                For linc As Integer = 0 To table1.Rows.Count - 1
                    col(linc + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {table1.Rows(linc)(0)}, Nothing, Nothing, Nothing))
                    edc(linc + 1) = CInt(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {table1.Rows(linc)(1)}, Nothing, Nothing, Nothing))
                Next

                Dim bunedc As Integer = buncom - menuju

                Dim lucem(buncom) As Integer
                Dim lucem1(buncom) As Integer

                DataTools.OperationMode = 515
                ' CShort throws an OverflowException if bunedc + 1 exceeds 32767. ImportCode and
                ' OperationMode 515 apply only while the CellGrid is built and are then reset.
                DataTools.ImportCode = CShort(bunedc + 1)

                Dim yoo As CellGrid
                yoo = New CellGrid(menuju, col, edc)

                DataTools.OperationMode = 0
                DataTools.ImportCode = 0

                Dim whi As String = String.Empty

                For ai As Integer = 0 To topLevel
                    whi = whi + StringTable.GetString(-1927834497) + Trim(Str(ai)) + StringTable.GetString(-1927847568)
                Next
                ' Cuts the last two characters so the trailing separator after the final level
                ' name is not sent in the query.
                whi = Strings.Left(whi, Strings.Len(whi) - 2)

                DataTools.CurrentCommand = StringTable.GetString(-1927306685) + whi + StringTable.GetString(-1927306662)

                Dim c1 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)


                ' For each row, the slot at value - 1 holds the value, and lucem1 at that slot
                ' holds the value in the next column to the right. Row (3, 7, 9) sets lucem(2)=3,
                ' lucem1(2)=7, lucem(6)=7, lucem1(6)=9 and lucem(8)=9. Every value must lie in 1
                ' to buncom + 1.
                For linc As Integer = 0 To c1.Rows.Count - 1
                    For cunt As Integer = 0 To c1.Columns.Count - 1
                        lucem(c1.Rows(linc)(cunt) - 1) = CType(c1.Rows(linc)(cunt), Integer)
                        If (cunt <= c1.Columns.Count - 2) Then
                            lucem1(c1.Rows(linc)(cunt) - 1) = CType(c1.Rows(linc)(cunt + 1), Integer)
                        End If

                    Next
                Next


                ' The final slot gets the id one past the top-level count.
                lucem(buncom) = buncom + 1

                ' Index 0 is skipped. Any other slot with no right-hand value found gets buncom +
                ' 1, and the last slot is then set back to 0 below.
                For cunt As Integer = 1 To lucem1.Length - 1
                    If (lucem1(cunt) = 0) Then
                        lucem1(cunt) = buncom + 1
                    End If
                Next

                lucem1(buncom) = 0

                ' The loop sits inside the Try, so the first failing SetValue shows its message
                ' and skips all remaining pairs.
                Try

                    For linc As Integer = 0 To buncom
                        yoo.SetValue(lucem(linc), lucem1(linc))
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                DataTools.ExportBuffer = String.Empty
                ' Any old file at this path is deleted before the grid is saved there, and the
                ' file is removed again after saving.
                Dim lud = DataTools.WorkingPath + StringTable.GetString(-1927831969)
                DataTools.DeleteFile(lud)

                yoo.Save(lud)
                DataTools.DeleteFile(lud)

                DataTools.CloseDatabase()

                DataTools.DropTable(StringTable.GetString(-1927809910))


                stage = 1

            End If

            ' OperationMode ends at 0 whichever inner branch ran.
            DataTools.OperationMode = 0
            stage = 1

        End If


    End Sub


End Module
