Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form


    Private Sub ExportReport()
        Dim ft As Integer
        Dim countA As Integer
        Dim firstCount, secondCount As Integer
        Dim fl As String = UCase(DataTools.LanguageCodes(4))
        DataTools.CurrentCommand = StringTable.GetString(-1927824425) + Replace(fl, "'", "''") + StringTable.GetString(-1927824585)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        firstCount = CInt(DataTools.ScalarResult)
        DataTools.CurrentCommand = StringTable.GetString(-1927825231) + Replace(fl, "'", "''") + StringTable.GetString(-1927825076)
        DataTools.ScalarResult = 0
        DataTools.ExecuteScalar(DataTools.CurrentCommand, DataTools.ScalarResult)
        secondCount = CInt(DataTools.ScalarResult)
        If firstCount < 1 Or secondCount < 1 Then
            MsgBox(DataTools.Messages(345), MsgBoxStyle.Exclamation, StringTable.GetString(-1927846943))
            Exit Sub
        End If
        Dim tableName As String
        tableName = StringTable.GetString(-1927825037)
        DataTools.DropTable(tableName)
        tableName = StringTable.GetString(-1927825151)
        DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetString(-1927825133)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        fl = UCase(DataTools.LanguageCodes(4))
        DataTools.CurrentCommand = StringTable.GetString(-1927823630) + Replace(fl, "'", "''") + StringTable.GetString(-1927824585)
        Dim ExpConc As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        ft = ExpConc.Rows.Count
        If ft > 10 Then
            ft = 10
        End If
        Dim tablel As DataTable = New DataTable
        tablel.Columns.Add(StringTable.GetString(-1927823399))
        tablel.Columns.Add(StringTable.GetString(-1927823389))
        tablel.Columns.Add(StringTable.GetString(-1927840419))
        Dim row As DataRow
        For _rowIndex = 0 To (ft - 1)
            row = tablel.NewRow
            row.Item(StringTable.GetString(-1927823399)) = ExpConc.Rows(_rowIndex).Item(1)
            row.Item(StringTable.GetString(-1927823389)) = fl
            row.Item(StringTable.GetString(-1927840419)) = ExpConc.Rows(_rowIndex).Item(0)
            tablel.Rows.Add(row)
        Next
        DataTools.CurrentCommand = StringTable.GetString(-1927823364) + Replace(fl, "'", "''") + StringTable.GetString(-1927825076)
        Dim ExpConcR As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        countA = ExpConcR.Rows.Count
        If countA > 10 Then
            countA = 10
        End If
        For _rowIndex = 0 To (countA - 1)
            row = tablel.NewRow
            row.Item(StringTable.GetString(-1927823399)) = fl
            row.Item(StringTable.GetString(-1927823389)) = ExpConcR.Rows(_rowIndex).Item(0)
            row.Item(StringTable.GetString(-1927840419)) = ExpConcR.Rows(_rowIndex).Item(1)
            tablel.Rows.Add(row)
        Next
        Dim pairTableName As String = StringTable.GetString(-1927825151)
        Dim wrkDTS As Object = tablel
        DataTools.SaveTable(wrkDTS, pairTableName)
        tablel = CType(wrkDTS, DataTable)
        DataTools.CurrentCommand = StringTable.GetString(-1927824233)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        tableName = StringTable.GetString(-1927824300)
        DataTools.DropTable(tableName)
        DataTools.CurrentCommand = StringTable.GetString(-1927824296)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927824333)
        Dim ANALYSIS_01 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
        Dim table As DataTable = New DataTable
        table.Columns.Add(StringTable.GetString(-1927820605))
        For _rowIndex = 0 To (ANALYSIS_01.Rows.Count - 1)
            row = table.NewRow
            row.Item(StringTable.GetString(-1927820605)) = ANALYSIS_01.Rows(_rowIndex).Item(0)
            table.Rows.Add(row)
        Next
        Dim wordTableName As String = StringTable.GetString(-1927824300)
        Dim wrkDTS1 As Object = table
        DataTools.SaveTable(wrkDTS1, wordTableName)
        table = CType(wrkDTS1, DataTable)

        DataTools.CurrentCommand = StringTable.GetString(-1927823983)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927824012)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927824083)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)
        DataTools.CurrentCommand = StringTable.GetString(-1927830864)
        DataTools.ExecuteCommand(DataTools.CurrentCommand)

        Dim mxdg, mxds As String
        mxdg = DataTools.LicenseKey + StringTable.GetString(-1927842872) + fl + StringTable.GetString(-1927830580)
        mxds = DataTools.LicenseKey + StringTable.GetString(-1927842872) + fl + StringTable.GetString(-1927830568)
        Dim saveDialog As SaveFileDialog = New SaveFileDialog
        saveDialog.FileName = mxdg
        saveDialog.Filter = StringTable.GetString(-1927830543)
        saveDialog.Title = StringTable.GetString(-1927830634)
        saveDialog.InitialDirectory = DataTools.InitialDirectory

        If saveDialog.ShowDialog <> Windows.Forms.DialogResult.OK Or saveDialog.FileName = String.Empty Then GoTo EndExport

        Dim fpath As String = saveDialog.FileName
        DataTools.PrepareOutputFile(fpath)

        Dim testa As String
        Dim filob6 As New System.IO.StreamWriter(saveDialog.FileName, True)
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            filob6.WriteLine(StringTable.GetString(-1927830615))

            testa = StringTable.GetString(-1927830615)
            filob6.WriteLine(StringTable.GetString(-1927830690))
            testa = testa + StringTable.GetString(-1927831376)
            filob6.WriteLine(StringTable.GetString(-1927831148))
            filob6.WriteLine(StringTable.GetString(-1927831217))
            filob6.WriteLine(StringTable.GetString(-1927831294))
            testa = testa + StringTable.GetString(-1927831242)
            testa = testa + StringTable.GetString(-1927829781)
            testa = testa + StringTable.GetString(-1927829848)
            DataTools.CurrentCommand = StringTable.GetString(-1927829922)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927829970) + Replace(fl, "'", "''") + StringTable.GetString(-1927843274)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927829619) + Replace(fl, "'", "''") + StringTable.GetString(-1927843274)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927829656)
            Dim Dis As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim sfs As Short
            sfs = Dis.Rows.Count
            Dim X(sfs) As Single
            Dim Y(sfs) As Single
            Dim baseChi As Single
            Dim radius As Object
            Dim test As Single
            baseChi = CType(Dis.Rows(0).Item(StringTable.GetString(-1927840419)), Single)
            X(1) = baseChi
            For _rowIndex = 1 To (sfs - 1)
                '--non si può dividere per zero--
                If Dis.Rows(_rowIndex).Item(StringTable.GetString(-1927840419)) <> 0 Then
                    X(_rowIndex + 1) = (baseChi * (baseChi / Dis.Rows(_rowIndex).Item(StringTable.GetString(-1927840419))))
                End If
            Next
            MaxAbsX = -999999
            MaxAbsY = -999999
            '---Trasf. le Chi da polari a cartesiane  e trova MAX e Min--
            '--- X = Raggio * COS. base-- Y = Raggio * Sen base---
            For _columnIndex = 1 To sfs
                radius = X(_columnIndex)
                X(_columnIndex) = X(_columnIndex) * Math.Cos(_columnIndex * 9 * Math.PI / 180)
                If X(_columnIndex) > 0 Then
                    X(_columnIndex) = X(_columnIndex) * -1
                End If
                Y(_columnIndex) = radius * Math.Sin(_columnIndex * 9 * Math.PI / 180)
                If Y(_columnIndex) > 0 Then
                    Y(_columnIndex) = Y(_columnIndex) * -1
                End If
                '--Trova max e min in X e Y---
                If Math.Abs(X(_columnIndex)) > MaxAbsX Then MaxAbsX = Math.Abs(X(_columnIndex))
                If Math.Abs(Y(_columnIndex)) > MaxAbsY Then MaxAbsY = Math.Abs(Y(_columnIndex))
            Next
            For _rowIndex = 1 To sfs
                X(_rowIndex) = 1 * Math.Abs(X(_rowIndex)) / MaxAbsX * -1
                Y(_rowIndex) = 1 * Math.Abs(Y(_rowIndex)) / MaxAbsY * -1
            Next
            DataTools.CurrentCommand = StringTable.GetString(-1927830364)
            DataTools.SingleResult = 0
            DataTools.ReadSingleValue(DataTools.CurrentCommand, DataTools.SingleResult)

            If DataTools.SingleResult > 0.1F Then
                test = (DataTools.SingleResult * 100) / 2
            Else
                If DataTools.SingleResult > 0.05F Then
                    test = (DataTools.SingleResult * 50) / 2
                Else
                    test = (DataTools.SingleResult * 20) / 2
                End If
            End If

            For _rowIndex = 0 To sfs - 1
                '----passa da cordinate 1 a 1000
                If test <> 0 Then
                    Dis.Rows(_rowIndex).Item(StringTable.GetString(-1927830419)) = X(_rowIndex + 1) * 1000 / test
                    Dis.Rows(_rowIndex).Item(StringTable.GetString(-1927830415)) = Y(_rowIndex + 1) * 1000 / test
                Else
                    Dis.Rows(_rowIndex).Item(StringTable.GetString(-1927830419)) = X(_rowIndex + 1) * 1000
                    Dis.Rows(_rowIndex).Item(StringTable.GetString(-1927830415)) = Y(_rowIndex + 1) * 1000
                End If
            Next

            DataTools.CurrentCommand = StringTable.GetString(-1927830523)
            Dim Dis2 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            sfs = Dis2.Rows.Count
            ReDim X(sfs)
            ReDim Y(sfs)
            Dim baseChi2 As Single
            baseChi2 = baseChi
            For _rowIndex = 0 To (sfs - 1)
                '--non si può dividere per zero--
                If Dis2.Rows(_rowIndex).Item(StringTable.GetString(-1927840419)) <> 0 Then
                    X(_rowIndex + 1) = (baseChi2 * (baseChi2 / Dis2.Rows(_rowIndex).Item(StringTable.GetString(-1927840419))))
                End If
            Next
            MaxAbsX = -999999
            MaxAbsY = -999999
            '---Trasf. le Chi da polari a cartesiane  e trova MAX e Min--
            '--- X = Raggio * COS. base-- Y = Raggio * Sen base---
            For _columnIndex = 1 To sfs
                radius = X(_columnIndex)
                X(_columnIndex) = X(_columnIndex) * Math.Cos(_columnIndex * 9 * Math.PI / 180)
                If X(_columnIndex) < 0 Then
                    X(_columnIndex) = X(_columnIndex) * -1
                End If
                Y(_columnIndex) = radius * Math.Sin(_columnIndex * 9 * Math.PI / 180)
                If Y(_columnIndex) < 0 Then
                    Y(_columnIndex) = Y(_columnIndex) * -1
                End If
                '--Trova max e min in X e Y---
                If Math.Abs(X(_columnIndex)) > MaxAbsX Then MaxAbsX = Math.Abs(X(_columnIndex))
                If Math.Abs(Y(_columnIndex)) > MaxAbsY Then MaxAbsY = Math.Abs(Y(_columnIndex))
            Next
            For _rowIndex = 1 To sfs
                X(_rowIndex) = 1 * Math.Abs(X(_rowIndex)) / MaxAbsX
                Y(_rowIndex) = 1 * Math.Abs(Y(_rowIndex)) / MaxAbsY
            Next

            If DataTools.SingleResult > 0.1F Then
                test = (DataTools.SingleResult * 100) / 2
            Else
                If DataTools.SingleResult > 0.05F Then
                    test = (DataTools.SingleResult * 50) / 2
                Else
                    test = (DataTools.SingleResult * 20) / 2
                End If
            End If

            For _rowIndex = 0 To sfs - 1
                '----passa da cordinate 1 a 1000
                If test <> 0 Then
                    Dis2.Rows(_rowIndex).Item(StringTable.GetString(-1927830419)) = X(_rowIndex + 1) * 1000 / test
                    Dis2.Rows(_rowIndex).Item(StringTable.GetString(-1927830415)) = Y(_rowIndex + 1) * 1000 / test
                Else
                    Dis2.Rows(_rowIndex).Item(StringTable.GetString(-1927830419)) = X(_rowIndex + 1) * 1000
                    Dis2.Rows(_rowIndex).Item(StringTable.GetString(-1927830415)) = Y(_rowIndex + 1) * 1000
                End If
            Next

            DataTools.CurrentCommand = StringTable.GetString(-1927830089)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Dim distTableName As String = StringTable.GetString(-1927825151)
            wrkDTS = Dis
            DataTools.SaveTable(wrkDTS, distTableName)
            Dis = CType(wrkDTS, DataTable)

            Dim clusterTableName As String = StringTable.GetString(-1927825151)
            wrkDTS1 = Dis2
            DataTools.SaveTable(wrkDTS1, clusterTableName)
            Dis2 = CType(wrkDTS1, DataTable)

            filob6.WriteLine(StringTable.GetString(-1927830187))
            filob6.WriteLine(StringTable.GetString(-1927830173))
            filob6.WriteLine(StringTable.GetString(-1927830149))
            testa = testa + StringTable.GetString(-1927830254)
            testa = testa + StringTable.GetString(-1927830230)
            testa = testa + StringTable.GetString(-1927828788)
            Dim lenword As Integer
            lenword = Len(fl)
            Dim ciclo As Integer
            ciclo = 7 - lenword

            If ciclo >= 0 Then
                filob6.WriteLine(StringTable.GetString(-1927828763) + Str(0.0) + StringTable.GetString(-1927828737) + Str(0.0) + StringTable.GetString(-1927828861))
                testa = testa + StringTable.GetString(-1927828824) + Str(0.0) + StringTable.GetString(-1927828737) + Str(0.0) + StringTable.GetString(-1927828861)
            Else
                Dim labelWidth As Integer = 70 + (Math.Abs(ciclo) * 10)
                Dim lenp As Object = Trim(Str(labelWidth))
                filob6.WriteLine(StringTable.GetString(-1927828763) + Str(0.0) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828916) + StringTable.GetString(-1927808203) + Str(0.0) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828906) & Chr(34) + lenp + StringTable.GetString(-1927828892) + Chr(34) + StringTable.GetString(-1927828883) + Chr(34) + StringTable.GetString(-1927828868) + Chr(34) + StringTable.GetString(-1927828985))
                testa = testa + StringTable.GetString(-1927841309) + StringTable.GetString(-1927828984) + StringTable.GetString(-1927808203) + Str(0.0) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828916) + StringTable.GetString(-1927808203) + Str(0.0) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828906) & Chr(34) + lenp + StringTable.GetString(-1927828892) + Chr(34) + StringTable.GetString(-1927828883) + Chr(34) + StringTable.GetString(-1927828868) + Chr(34) + StringTable.GetString(-1927828985)
            End If

            filob6.WriteLine(StringTable.GetString(-1927828959))
            filob6.WriteLine(StringTable.GetString(-1927828519))
            testa = testa + StringTable.GetString(-1927828572)
            testa = testa + StringTable.GetString(-1927828642)
            Dim fu As String
            fu = UCase(fl)
            DataTools.CleanText(fu)
            filob6.WriteLine(StringTable.GetString(-1927828709) + fu + StringTable.GetString(-1927828685))
            filob6.WriteLine(StringTable.GetString(-1927829304))
            filob6.WriteLine(StringTable.GetString(-1927829258))
            filob6.WriteLine(StringTable.GetString(-1927829316))
            filob6.WriteLine(StringTable.GetString(-1927829420))
            filob6.WriteLine(StringTable.GetString(-1927829404))
            testa = testa + StringTable.GetString(-1927829397) + fu + StringTable.GetString(-1927828685)
            testa = testa + StringTable.GetString(-1927829491)
            testa = testa + StringTable.GetString(-1927829451)
            testa = testa + StringTable.GetString(-1927828995)
            testa = testa + StringTable.GetString(-1927829097)
            testa = testa + StringTable.GetString(-1927829087)
            DataTools.CurrentCommand = StringTable.GetString(-1927829070) + Replace(fl, "'", "''") + StringTable.GetString(-1927843274)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)
            DataTools.CurrentCommand = StringTable.GetString(-1927829237) + Replace(fl, "'", "''") + StringTable.GetString(-1927843274)
            DataTools.ExecuteCommand(DataTools.CurrentCommand)

            Dim totale As Integer
            Dim Dis1 As DataTable
            totale = 0
            DataTools.CurrentCommand = StringTable.GetString(-1927827749)
            Dis1 = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim wordQ As String
            For _rowIndex = 0 To (Dis1.Rows.Count - 1)
                totale = totale + 1
                wordQ = Replace(CStr(Dis1.Rows(_rowIndex).Item(0)), "'", "''")
                DataTools.CurrentCommand = StringTable.GetString(-1927827841) + CStr(totale) + StringTable.GetString(-1927827927) + wordQ + StringTable.GetString(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Next
            DataTools.CurrentCommand = StringTable.GetString(-1927827499)
            Dim Dis11 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim wordA As String
            For _rowIndex = 0 To (Dis11.Rows.Count - 1)
                totale = totale + 1
                wordA = Replace(CStr(Dis11.Rows(_rowIndex).Item(1)), "'", "''")
                DataTools.CurrentCommand = StringTable.GetString(-1927827597) + CStr(totale) + StringTable.GetString(-1927827665) + wordA + StringTable.GetString(-1927843274)
                DataTools.ExecuteCommand(DataTools.CurrentCommand)
            Next
            DataTools.CurrentCommand = StringTable.GetString(-1927828270)
            Dim Dis111 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For _rowIndex = 0 To (Dis111.Rows.Count - 1)
                filob6.WriteLine(StringTable.GetString(-1927828368) + Trim(Str(Dis111.Rows.Item(_rowIndex).Item(1))) + StringTable.GetString(-1927828477))
                filob6.WriteLine(StringTable.GetString(-1927830173))
                filob6.WriteLine(StringTable.GetString(-1927830149))
                testa = testa + StringTable.GetString(-1927828460) + Trim(Str(Dis111.Rows.Item(_rowIndex).Item(1))) + StringTable.GetString(-1927828477)
                testa = testa + StringTable.GetString(-1927830230)
                testa = testa + StringTable.GetString(-1927828788)
                lenword = Len(Dis111.Rows.Item(_rowIndex).Item(0))
                ciclo = 7 - lenword
                If ciclo >= 0 Then
                    filob6.WriteLine(StringTable.GetString(-1927828763) + Str(Dis111.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927828737) + Str(Dis111.Rows.Item(_rowIndex).Item(4)) + StringTable.GetString(-1927828861))
                    testa = testa + StringTable.GetString(-1927828824) + Str(Dis111.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927828737) + Str(Dis111.Rows.Item(_rowIndex).Item(4)) + StringTable.GetString(-1927828861)
                Else
                    Dim labelWidth As Integer = 70 + (Math.Abs(ciclo) * 10)
                    Dim lenp As Object = Trim(Str(labelWidth))
                    filob6.WriteLine(StringTable.GetString(-1927828763) + Str(Dis111.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828916) + StringTable.GetString(-1927808203) + Str(Dis111.Rows.Item(_rowIndex).Item(4)) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828906) & Chr(34) + lenp + StringTable.GetString(-1927828892) + Chr(34) + StringTable.GetString(-1927828883) + Chr(34) + StringTable.GetString(-1927828868) + Chr(34) + StringTable.GetString(-1927828985))
                    testa = testa + StringTable.GetString(-1927841309) + StringTable.GetString(-1927828984) + StringTable.GetString(-1927808203) + Str(Dis111.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828916) + StringTable.GetString(-1927808203) + Str(Dis111.Rows.Item(_rowIndex).Item(4)) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828906) & Chr(34) + lenp + StringTable.GetString(-1927828892) + Chr(34) + StringTable.GetString(-1927828883) + Chr(34) + StringTable.GetString(-1927828868) + Chr(34) + StringTable.GetString(-1927828985)
                End If
                filob6.WriteLine(StringTable.GetString(-1927828447))
                filob6.WriteLine(StringTable.GetString(-1927828519))
                testa = testa + StringTable.GetString(-1927828007)
                testa = testa + StringTable.GetString(-1927828642)
                fu = UCase(Dis111.Rows.Item(_rowIndex).Item(0))
                DataTools.CleanText(fu)
                filob6.WriteLine(StringTable.GetString(-1927828709) + fu + StringTable.GetString(-1927828685))
                filob6.WriteLine(StringTable.GetString(-1927829304))
                filob6.WriteLine(StringTable.GetString(-1927829316))
                filob6.WriteLine(StringTable.GetString(-1927829420))
                filob6.WriteLine(StringTable.GetString(-1927829404))
                testa = testa + StringTable.GetString(-1927829397) + fu + StringTable.GetString(-1927828685)
                testa = testa + StringTable.GetString(-1927829491)
                testa = testa + StringTable.GetString(-1927828995)
                testa = testa + StringTable.GetString(-1927829097)
                testa = testa + StringTable.GetString(-1927829087)
            Next
            DataTools.CurrentCommand = StringTable.GetString(-1927828077)
            Dim Dis112 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            For _rowIndex = 0 To (Dis112.Rows.Count - 1)
                filob6.WriteLine(StringTable.GetString(-1927828368) + Trim(Str(Dis112.Rows.Item(_rowIndex).Item(1))) + StringTable.GetString(-1927828477))
                filob6.WriteLine(StringTable.GetString(-1927830173))
                filob6.WriteLine(StringTable.GetString(-1927830149))
                testa = testa + StringTable.GetString(-1927828460) + Trim(Str(Dis112.Rows.Item(_rowIndex).Item(1))) + StringTable.GetString(-1927828477)
                testa = testa + StringTable.GetString(-1927830230)
                testa = testa + StringTable.GetString(-1927828788)
                lenword = Len(Dis112.Rows.Item(_rowIndex).Item(0))
                ciclo = 7 - lenword
                If ciclo >= 0 Then
                    filob6.WriteLine(StringTable.GetString(-1927828763) + Str(Dis112.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927828737) + Str(Dis112.Rows.Item(_rowIndex).Item(4)) + StringTable.GetString(-1927828861))
                    testa = testa + StringTable.GetString(-1927828824) + Str(Dis112.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927828737) + Str(Dis112.Rows.Item(_rowIndex).Item(4)) + StringTable.GetString(-1927828861)
                Else
                    Dim labelWidth As Integer = 70 + (Math.Abs(ciclo) * 10)
                    Dim lenp As Object = Trim(Str(labelWidth))
                    filob6.WriteLine(StringTable.GetString(-1927828763) + Str(Dis112.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828916) + StringTable.GetString(-1927808203) + Str(Dis112.Rows.Item(_rowIndex).Item(4)) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828906) & Chr(34) + lenp + StringTable.GetString(-1927828892) + Chr(34) + StringTable.GetString(-1927828883) + Chr(34) + StringTable.GetString(-1927828868) + Chr(34) + StringTable.GetString(-1927828985))
                    testa = testa + StringTable.GetString(-1927841309) + StringTable.GetString(-1927828984) + StringTable.GetString(-1927808203) + Str(Dis112.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828916) + StringTable.GetString(-1927808203) + Str(Dis112.Rows.Item(_rowIndex).Item(4)) + StringTable.GetString(-1927808203) + StringTable.GetString(-1927828906) & Chr(34) + lenp + StringTable.GetString(-1927828892) + Chr(34) + StringTable.GetString(-1927828883) + Chr(34) + StringTable.GetString(-1927828868) + Chr(34) + StringTable.GetString(-1927828985)
                End If
                filob6.WriteLine(StringTable.GetString(-1927828165))
                filob6.WriteLine(StringTable.GetString(-1927828519))
                testa = testa + StringTable.GetString(-1927834893)
                testa = testa + StringTable.GetString(-1927828642)
                fu = UCase(Dis112.Rows.Item(_rowIndex).Item(0))
                DataTools.CleanText(fu)
                filob6.WriteLine(StringTable.GetString(-1927828709) + fu + StringTable.GetString(-1927828685))
                filob6.WriteLine(StringTable.GetString(-1927829304))
                filob6.WriteLine(StringTable.GetString(-1927829316))
                filob6.WriteLine(StringTable.GetString(-1927829420))
                filob6.WriteLine(StringTable.GetString(-1927829404))
                testa = testa + StringTable.GetString(-1927829397) + fu + StringTable.GetString(-1927828685)
                testa = testa + StringTable.GetString(-1927829491)
                testa = testa + StringTable.GetString(-1927828995)
                testa = testa + StringTable.GetString(-1927829097)
                testa = testa + StringTable.GetString(-1927829087)
            Next
            DataTools.CurrentCommand = StringTable.GetString(-1927834955)
            Dim Dis222 As DataTable = DataTools.GetDataTable(DataTools.CurrentCommand)
            Dim disText As String
            For _rowIndex = 0 To (Dis222.Rows.Count - 1)
                disText = Str(CDbl(Format(Dis222.Rows.Item(_rowIndex).Item(StringTable.GetString(-1927840419)), StringTable.GetString(-1927834686))))
                disText = LTrim(disText)
                filob6.WriteLine(StringTable.GetString(-1927834667) + Trim(Str(_rowIndex)) + StringTable.GetString(-1927834649) + Trim(Dis222.Rows.Item(_rowIndex).Item(1)) + StringTable.GetString(-1927834639) + Trim(Dis222.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927828477))
                filob6.WriteLine(StringTable.GetString(-1927834749))
                filob6.WriteLine(StringTable.GetString(-1927834725))
                filob6.WriteLine(StringTable.GetString(-1927834690))
                filob6.WriteLine(StringTable.GetString(-1927834763))
                filob6.WriteLine(StringTable.GetString(-1927834826))
                filob6.WriteLine(StringTable.GetString(-1927835421) + disText + StringTable.GetString(-1927835482))
                filob6.WriteLine(StringTable.GetString(-1927835469))
                filob6.WriteLine(StringTable.GetString(-1927835548))
                filob6.WriteLine(StringTable.GetString(-1927835522))
                filob6.WriteLine(StringTable.GetString(-1927835635))
                testa = testa + StringTable.GetString(-1927835629) + Trim(Str(_rowIndex)) + StringTable.GetString(-1927834649) + Trim(Dis222.Rows.Item(_rowIndex).Item(1)) + StringTable.GetString(-1927834639) + Trim(Dis222.Rows.Item(_rowIndex).Item(3)) + StringTable.GetString(-1927828477)
                testa = testa + StringTable.GetString(-1927835601)
                testa = testa + StringTable.GetString(-1927835199)
                testa = testa + StringTable.GetString(-1927835162)
                testa = testa + StringTable.GetString(-1927835233)
                testa = testa + StringTable.GetString(-1927835302)
                testa = testa + StringTable.GetString(-1927835375) + disText + StringTable.GetString(-1927835482)
                testa = testa + StringTable.GetString(-1927833899)
                testa = testa + StringTable.GetString(-1927833864)
                testa = testa + StringTable.GetString(-1927833956)
                testa = testa + StringTable.GetString(-1927833939)
            Next
            filob6.WriteLine(StringTable.GetString(-1927833923))
            filob6.WriteLine(StringTable.GetString(-1927834036))
            testa = testa + StringTable.GetString(-1927834019)
            testa = testa + StringTable.GetString(-1927834002)

            FileClose(1)
            FileClose(2)
            tableName = StringTable.GetString(-1927824300)
            DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927825037)
            DataTools.DropTable(tableName)
            tableName = StringTable.GetString(-1927825151)
            DataTools.DropTable(tableName)
            Windows.Forms.Cursor.Current = Cursors.Default
        Finally
            If filob6 IsNot Nothing Then DirectCast(filob6, IDisposable).Dispose()
        End Try

        Dim saveDialog2 As SaveFileDialog = New SaveFileDialog
        saveDialog2.FileName = mxds
        saveDialog2.Filter = StringTable.GetString(-1927830543)
        saveDialog2.Title = StringTable.GetString(-1927830634)
        saveDialog2.InitialDirectory = DataTools.InitialDirectory
        If saveDialog2.ShowDialog <> Windows.Forms.DialogResult.OK Or saveDialog2.FileName = String.Empty Then GoTo EndExport
        Dim fpath1 As String = saveDialog2.FileName
        DataTools.PrepareOutputFile(fpath1)

        Dim filob7 As New System.IO.StreamWriter(saveDialog2.FileName, True)
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            filob7.WriteLine(testa)

            Windows.Forms.Cursor.Current = Cursors.Default
        Finally
            If filob7 IsNot Nothing Then DirectCast(filob7, IDisposable).Dispose()
        End Try
EndExport:
    End Sub
End Class
