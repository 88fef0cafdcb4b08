' Builds an ordering of chart items from pairs of linked items. It first collects item pairs,
' either by running one query for each adjacent pair of item numbers or by reading a single source
' query, and exports them under a table name. It then reads link rows with a further query and
' walks them depth first into DataTools.SequenceOrder. Items the walk never reaches are dropped
' into the remaining empty slots. Finally DataTools.SequencePosition is filled as the reverse
' lookup from item to slot. IsAlreadyOrdered supports the walk by scanning the slots placed so
' far.
Partial Module ChartConfigurator

    Public Sub BuildSequenceTables()
        Dim lastZeroIndex As Integer
        Dim current As Short
        Dim finished As Boolean
        Dim rowCount, i, candidate As Integer
        Dim k As Short
        Dim pos, j, n, r As Integer
        Dim found As Short
        Dim pending As String
        Dim itemLimit As Short
        Dim targets() As Short
        Dim sources() As Short
        Dim linkTable As DataTable
        Dim visited() As Short
        Dim matched As Short
        Dim missing As Integer
        Dim pairTable As DataTable
        Dim pairTableName As String
        Dim resultTable As DataTable
        Dim pairRow As DataRow
        Dim groupTable As DataTable
        Dim groupTableName As String
        Dim sourceTable As DataTable
        Dim groupRow As DataRow
        Dim tableName As String

        ' Restricted mode caps the item count at 20 before anything is sized from it.
        If DataTools.RestrictedMode >= 1 Then
            DataTools.ItemCount = 20
        End If
        ' Slots 1 to 50 hold one link row each and slot 0 stays unused; the arrays are widened
        ' below when more link rows or a larger walk limit need them.
        ReDim sources(50)
        ReDim targets(50)
        ReDim visited(50)
        tableName = StringTable.GetString(-1928115036)
        DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetString(-1927422184)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        If Not (DataTools.AnalysisType = 8) Then
            ' The walk limit starts two below the item count. It is raised to one below as soon as
            ' any pair query returns more than one row. It bounds which link slots the walk scans
            ' and restarts from.
            itemLimit = CShort(DataTools.ItemCount - 2)
            pairTable = New DataTable()
            pairTable.Columns.Add(StringTable.GetString(-1927422764))
            pairTable.Columns.Add(StringTable.GetString(-1927422754))
            ' Each pass builds a query around k and k+1. Every returned row adds one row to the
            ' shared two-column pair table.
            For k = 2 To CShort(DataTools.ItemCount - 1)
                If DataTools.AnalysisType = 8 Then
                    DataTools.CurrentCommand = StringTable.GetString(-1927422752) & Trim(Str(k)) &
                        StringTable.GetString(-1927422836) & Trim(Str(k + 1)) &
                        StringTable.GetString(-1927422796) & Trim(Str(k)) &
                        StringTable.GetString(-1927422862) & Trim(Str(k + 1)) &
                        StringTable.GetString(-1927422958) & Trim(Str(k)) &
                        StringTable.GetString(-1927422524) & Trim(Str(k + 1)) &
                        StringTable.GetString(-1927422491)
                Else
                    DataTools.CurrentCommand = StringTable.GetString(-1927422488) & Trim(Str(k)) &
                        StringTable.GetString(-1927422583) & Trim(Str(k + 1)) &
                        StringTable.GetString(-1927422538) & Trim(Str(k)) &
                        StringTable.GetString(-1927422602) & Trim(Str(k + 1)) &
                        StringTable.GetString(-1927422709) & Trim(Str(k)) &
                        StringTable.GetString(-1927422670) & Trim(Str(k + 1)) &
                        StringTable.GetString(-1927422491)
                End If
                resultTable = DataTools.GetDataTable(DataTools.CurrentCommand)
                rowCount = resultTable.Rows.Count
                If rowCount > 1 Then
                    itemLimit = CShort(DataTools.ItemCount - 1)
                End If
                For r = 0 To rowCount - 1
                    pairRow = pairTable.NewRow()
                    pairRow(StringTable.GetString(-1927422764)) = resultTable.Rows(r)(StringTable.GetString(-1927429424))
                    pairRow(StringTable.GetString(-1927422754)) = resultTable.Rows(r)(StringTable.GetString(-1927429413))
                    pairTable.Rows.Add(pairRow)
                Next
            Next
            pairTableName = StringTable.GetString(-1928115036)
            ' The pair table is exported under the same name that was dropped at the start of the
            ' method.
            DataTools.ExportTableToFile(pairTable, pairTableName)
        Else
            groupTable = New DataTable()
            groupTable.Columns.Add(StringTable.GetString(-1927422764))
            groupTable.Columns.Add(StringTable.GetString(-1927422754))
            DataTools.CurrentCommand = StringTable.GetString(-1927429394)
            sourceTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            rowCount = sourceTable.Rows.Count
            ' In this branch the walk limit is the number of source rows.
            itemLimit = CShort(rowCount)
            For r = 0 To rowCount - 1
                groupRow = groupTable.NewRow()
                groupRow(StringTable.GetString(-1927422764)) = sourceTable.Rows(r)(StringTable.GetString(-1927847344))
                groupRow(StringTable.GetString(-1927422754)) = sourceTable.Rows(r)(StringTable.GetString(-1927847321))
                groupTable.Rows.Add(groupRow)
            Next
            groupTableName = StringTable.GetString(-1928115036)
            DataTools.ExportTableToFile(groupTable, groupTableName)
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1928160544)
        linkTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ' When widened, the arrays reach the larger of the link count and the walk limit. For
        ' example, 60 link rows and a limit of 18 give indices 0 to 60.
        If linkTable.Rows.Count > 50 Or itemLimit > 50 Then
            ReDim sources(Math.Max(linkTable.Rows.Count, itemLimit))
            ReDim targets(Math.Max(linkTable.Rows.Count, itemLimit))
            ReDim visited(Math.Max(linkTable.Rows.Count, itemLimit))
        End If
        ' Link row r goes to slot r+1, which matches the 1-based loops of the walk.
        For r = 0 To linkTable.Rows.Count - 1
            sources(r + 1) = CShort(linkTable.Rows(r)(StringTable.GetString(-1927422764)))
            targets(r + 1) = CShort(linkTable.Rows(r)(StringTable.GetString(-1927422754)))
        Next

        For i = 1 To itemLimit
            visited(i) = 0
        Next
        ' The order keeps one slot past the items for the 0 the walk writes when it ends on an
        ' empty link slot.
        ReDim DataTools.SequenceOrder(DataTools.ItemCount + 1)
        ReDim DataTools.SequencePosition(DataTools.ItemCount)
        For i = 1 To DataTools.ItemCount
            DataTools.SequenceOrder(i) = 0
        Next
        For i = 1 To DataTools.ItemCount
            DataTools.SequencePosition(i) = 0
        Next

        ' The walk starts from the source of the first link row.
        pos = 1
        DataTools.SequenceOrder(pos) = sources(1)
        current = sources(1)
        finished = False
        pending = String.Empty
        ' Example: with links 1→2, 1→3 and 3→4 and a limit of 3, the order starts as 1. Scanning
        ' from 1 pushes 2, then 3. The top entry 3 is placed, and its link pushes 4, which is
        ' placed next. Item 4 has no links, so 2 is popped and placed, giving 1,3,4,2. All links
        ' are then visited, so the walk ends.
        Do
            matched = 0
            For j = 1 To itemLimit
                If sources(j) = current And visited(j) = 0 Then
                    matched = 1
                    visited(j) = 1
                    ' Each target is appended as a fixed two-character piece. This lets pending
                    ' work as a stack, read with Right and popped with Left two characters at a
                    ' time. The last target pushed is followed first.
                    pending &= Right(StringTable.GetString(-1927934913) & Trim(Str(targets(j))), 2)
                End If
            Next
            ' Targets already in the order are popped off the top, so a link never places the same
            ' item a second time.
            Do While pending <> String.Empty AndAlso IsAlreadyOrdered(CInt(Val(Right(pending, 2))), pos)
                pending = Left(pending, Len(pending) - 2)
            Loop
            ' The top target becomes the next slot and the new current item. Setting matched here
            ' keeps the restart branch below from running on this pass.
            If pending <> String.Empty Then
                pos += 1
                DataTools.SequenceOrder(pos) = CInt(Val(Right(pending, 2)))
                current = CShort(Val(Right(pending, 2)))
                pending = Left(pending, Len(pending) - 2)
                matched = 1
            End If
            ' When the current item has no unvisited links and the stack is empty, the walk jumps
            ' to the source of the first unvisited link. It appends that source to the order
            ' without checking it. If no unvisited link remains, current stays 0 and the loop
            ' ends.
            If matched = 0 And pending = String.Empty Then
                current = 0
                For k = 1 To itemLimit
                    If visited(k) = 0 Then
                        current = sources(k)
                        pos += 1
                        DataTools.SequenceOrder(pos) = current
                        Exit For
                    End If
                Next
                If current = 0 Then
                    finished = True
                End If
            End If
        Loop While Not finished

        ' After this loop, lastZeroIndex holds the highest empty slot in 1 to ItemCount. It stays
        ' 0 if no slot is empty.
        For r = 1 To DataTools.ItemCount
            If DataTools.SequenceOrder(r) = 0 Then
                lastZeroIndex = r
            End If
        Next

        ' Candidates run from ItemCount down to 1. Because the highest missing item fills the last
        ' empty slot, the missing items end up in ascending order.
        For candidate = DataTools.ItemCount To 1 Step -1
            found = 0
            For r = 1 To DataTools.ItemCount
                If DataTools.SequenceOrder(r) = candidate Then
                    found = 1
                    Exit For
                End If
            Next
            If found = 0 Then
                missing = candidate
                ' Each missing item takes the last empty slot, which then moves back to the empty
                ' slot before it, so the missing items fill the empty slots in ascending order.
                DataTools.SequenceOrder(lastZeroIndex) = missing
                Do While lastZeroIndex > 0 AndAlso DataTools.SequenceOrder(lastZeroIndex) <> 0
                    lastZeroIndex -= 1
                Loop
            End If
        Next

        ' Each item n gets the first slot holding it. An item that appears nowhere in the order
        ' keeps position 0.
        For n = 1 To DataTools.ItemCount
            For j = 1 To DataTools.ItemCount
                If DataTools.SequenceOrder(j) = n Then
                    DataTools.SequencePosition(n) = j
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Scans slots 1 to count in a linear pass. The walk passes pos, so only slots already placed
    ''' are checked.
    ''' </summary>
    Private Function IsAlreadyOrdered(item As Integer, count As Integer) As Boolean
        Dim idx As Integer
        For idx = 1 To count
            If DataTools.SequenceOrder(idx) = item Then
                Return True
            End If
        Next
        Return False
    End Function

End Module
