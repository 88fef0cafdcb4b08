''' <summary>
''' Trains a square Kohonen self-organizing map on numeric rows read from a text file under
''' DataTools.dpp, assigns each row to its closest map unit and stores those unit labels. Data flows
''' from parsing into the data array, then through 60 training passes of winner search and
''' neighbourhood update, then through a final assignment into win1, win2 and the text labels in
''' iromer. The labels are written to a text file, then loaded into a DataTable and exported through
''' DataTools, and the text file is deleted. All working state lives in module-level fields that
''' this routine overwrites on each call.
''' </summary>
Module SomTrainer
    Private eta0 As Double
    Private t2 As Double
    Private deltaeta As Double
    Private roweff As Integer
    Private colfin As Integer
    Private neta As Integer
    Private nx As Integer
    Private q1 As Integer
    Private q2 As Integer
    Private t1 As Single
    Private itfin1 As Integer
    Private itfin As Integer
    Private ic As Integer
    Private ir As Integer
    Private linea As String
    Private i As Integer
    Private spa As Integer
    Private spa1 As Integer
    Private ric As String
    Private qm As Integer
    Private kw As Single
    Private icont As Integer
    Private d As Single
    Private icount As Integer
    Private mini As Single
    Private iw1 As Integer
    Private iw2 As Integer
    Private som As Double
    Private mse As Single
    Private rm As Single
    Private tau2 As Double
    Private i1 As Integer
    Private i2 As Integer
    Private riga As String
    Private causa As String
    Private eta As Single
    Private percorso As String
    Private righe As Integer
    Private colonna As Integer
    Private iwin1 As Integer
    Private iwin2 As Integer

    Public Sub TrainSelfOrganizingMap(ByRef e As Object)
        ' Rnd(-1) followed by Randomize with a fixed seed restarts the generator at a repeatable
        ' point, so the same input always gets the same starting weights and the same map.
        Rnd(-1) : Randomize(0)
        ' implementa procedura di kohonen
        Dim data(,) As Single, iromer() As String, currow As String
        Dim w(,,) As Single, win1() As Integer, win2() As Integer, icolor(,) As Integer, iclu As String
        Dim daL1() As Single, daL2() As Single
        Dim idra As DataRow : FileClose(1)
        ' The file begins with the row count and the column count, read as two Input fields,
        ' before the data lines.
        FileOpen(1, DataTools.dpp & StringTable.bst(-1927861738), OpenMode.Input)
        Input(1, roweff) : Input(1, colfin)
        ' End stops the whole application, not just this routine.
        If roweff <= 0 Then
            MsgBox(StringTable.bst(-1927331821))
            End
        End If
        ' The map is square: e gives both its rows and its columns, so e = 4 yields 16 units.
        eta0 = 0.3 : t2 = 4 : deltaeta = 0.999 : neta = e : nx = e
        righe = Str(neta) : colonna = Str(nx)
        q1 = neta : q2 = nx
        t1 = 50 * q1 * q2
        ' itfin1 ends at 60, so training makes 60 passes over the data. With itfin = 1, each Rnd
        ' call returns the next number in the seeded sequence. Arrays are used from index 1, so
        ' index 0 is left unused.
        itfin1 = Int(t1 / roweff) : itfin = 1 : itfin1 = 60 : ReDim data(roweff, colfin), iromer(roweff), w(neta, nx, colfin), icolor(neta, nx), win1(roweff), win2(roweff), daL1(colfin), daL2(colfin)
        ic = 0
        For ir = 1 To roweff
            ' Characters other than the separator build the current token, and a separator stores
            ' it. A run of separators counts as one, because spa1 blocks storing until a
            ' non-separator character appears.
            linea = LineInput(1) : For i = 1 To Len(linea)
                If Mid(linea, i, 1) = StringTable.bst(-1927846139) Then
                    If spa = 0 And spa1 = 0 And ric <> "" Then ic = ic + 1 : data(ir, ic) = Val(ric) : ric = ""
                    If spa1 = 0 Then spa1 = 1
                Else
                    spa = 0 : ric = ric & Mid(linea, i, 1) : spa1 = 0
                End If
            Next
            ' Stores the last field of a line that has no trailing separator.
            If ric <> "" Then ic = ic + 1 : data(ir, ic) = Val(ric) : ric = ""
            ic = 0
        Next ir : FileClose(1)
        ' These start values are replaced by any real datum, so daL1 ends as each column's maximum
        ' and daL2 as its minimum.
        For ic = 1 To colfin
            daL1(ic) = -1.0E+7 : daL2(ic) = 1.0E+7
        Next ic
        For ir = 1 To roweff
            For ic = 1 To colfin
                If data(ir, ic) > daL1(ic) Then daL1(ic) = data(ir, ic)
                If data(ir, ic) < daL2(ic) Then daL2(ic) = data(ir, ic)
            Next ic
        Next ir
        If q1 > q2 Then qm = q1 Else qm = q2
        For ir = 1 To q1
            For ic = 1 To q2
                For kw = 1 To colfin
                    w(ir, ic, kw) = Rnd(itfin)
                Next
            Next
        Next
        icont = 0 : d = 0.0#
        ' From here on, run-time errors are ignored and execution continues at the next statement.
        On Error Resume Next
        icount = 0
        Do
            d = 0.0#
            For ir = 1 To roweff
                icont = icont + 1 : iwin1 = 0
                iwin2 = 0 : mini = 100000.0#
                For iw1 = 1 To q1
                    For iw2 = 1 To q2
                        som = 0.0# : mse = 0 ' som = norma
                        For kw = 1 To colfin
                            som = som + (data(ir, kw) - w(iw1, iw2, kw)) ^ 2
                        Next
                        som = Math.Sqrt(som)
                        ' The first unit is always taken as a starting winner, so iwin1 and iwin2
                        ' are never left at 0 during training.
                        If som < mini Or (iw1 = 1 And iw2 = 1) Then
                            mini = som : iwin1 = iw1 : iwin2 = iw2
                        End If
                    Next iw2
                Next iw1
                d = d + mini
                eta0 = eta0 * deltaeta : t2 = t2 * deltaeta
                'raggi
                If qm * (1001 - icont) / 1000.0# + 0.9999999999 > 1 Then rm = qm * (1001 - icont) / 1000.0# + 0.9999999999 Else rm = 1
                If 0.9 * (1 - icont / 1000) > 0.01 Then tau2 = 0.9 * (1 - icont / 1000) Else tau2 = 0.01
                ' Updates every unit in the square of side 2*rm+1 centred on the winner, and jumps
                ' to 700 to skip cells outside the grid.
                For i1 = (iwin1 - rm) To (iwin1 + rm)
                    For i2 = (iwin2 - rm) To (iwin2 + rm)
                        If i1 < 1 Or i1 > q1 Then GoTo 700
                        If i2 < 1 Or i2 > q2 Then GoTo 700
                        For kw = 1 To colfin
                            ' Moves each weight a fraction tau2 of the way toward the sample: with
                            ' tau2 = 0.5, weight 0.2 and datum 1.0, the weight becomes 0.6.
                            w(i1, i2, kw) = w(i1, i2, kw) + tau2 * (data(ir, kw) - w(i1, i2, kw))
                        Next
700:                Next i2
                Next i1
            Next ir
            icount = icount + 1
        Loop Until icount = itfin1
        ' The final assignment uses the mean squared difference instead of the Euclidean distance
        ' and has no first-unit fallback, so a row whose every distance reaches 100000 keeps
        ' winner 0.
        For ir = 1 To roweff
            iwin1 = 0 : iwin2 = 0 : mini = 100000.0#
            For iw1 = 1 To q1
                For iw2 = 1 To q2
                    som = 0.0# : mse = 0
                    For kw = 1 To colfin
                        som = som + (data(ir, kw) - w(iw1, iw2, kw)) ^ 2
                    Next
                    som = som / colfin : If som < mini Then mini = som : iwin1 = iw1 : iwin2 = iw2
                Next
            Next
            win1(ir) = iwin1 : win2(ir) = iwin2
        Next
        ' icolor counts how many rows each unit wins.
        For ir = 1 To q1
            For ic = 1 To q2
                icolor(ir, ic) = 0
                For kw = 1 To roweff : If win1(kw) = ir And win2(kw) = ic Then icolor(ir, ic) = icolor(ir, ic) + 1
                Next
            Next
        Next
        ' Row 3 and column 4 give "34" when the map has fewer than 10 columns; wider maps pad the
        ' column with zeros.
        For ir = 1 To roweff : iromer(ir) = win1(ir) & win2(ir).ToString(New String("0"c, Len(CStr(q2))))
        Next
        FileClose(2) : FileOpen(2, DataTools.dpp & StringTable.bst(-1927331338), OpenMode.Output)
        ir = 0
        For ir = 1 To roweff
            ' Right keeps at least three characters of the prefix and label together, padding
            ' short labels on the left to width 3. Each label is followed by the separator string.
            riga = Right(StringTable.bst(-1927843541) & iromer(ir), Math.Max(3, Len(iromer(ir)))) : Print(2, riga) : PrintLine(2, StringTable.bst(-1927846139))
        Next
        PrintLine(2, StringTable.bst(-1927846139)) : FileClose(2)
        ' The old table is dropped and a command is run before the new labels are exported under
        ' the same table name.
        DataTools.DropTable(StringTable.bst(-1927861486))
        DataTools.CurrentCommand = StringTable.bst(-1927331449) : DataTools.ExecuteCommand(DataTools.CurrentCommand)
        Dim dt As New DataTable
        dt.Columns.Add(StringTable.bst(-1927866458))
        dt.Columns.Add(StringTable.bst(-1927851933))
        ir = 0
        For ir = 1 To roweff
            idra = dt.NewRow
            idra.Item(StringTable.bst(-1927866458)) = ir
            ' CDbl stores the label as a number, so the text "34" becomes 34.
            idra.Item(StringTable.bst(-1927851933)) = CDbl(iromer(ir))
            dt.Rows.Add(idra)
        Next
        currow = StringTable.bst(-1927861486) : DataTools.ExportTableToFile(dt, currow)
        percorso = DataTools.dpp & StringTable.bst(-1927331338)
        ' Dir returns an empty string when the file is absent, so Kill only removes the label file
        ' once its contents are in the exported table.
        iclu = Dir(percorso, FileAttribute.Normal)
        If iclu <> "" Then Kill(percorso)
    End Sub
End Module
