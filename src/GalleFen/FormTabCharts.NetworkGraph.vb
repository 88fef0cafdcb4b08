#Region " Imports "

Imports Microsoft.VisualBasic.CompilerServices
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

#End Region   ' Imports

Namespace GalleFen
Partial Public Class FormTabCharts
    Inherits Form


#Region " Simnet - create the network graph "

    Private Sub PlotChartData()
        'Simnet network
        Dim fig, q1 As Integer
        Dim stringa() As String
        Dim i3 As Integer
        Dim LIN As String
        Dim MAX_X, MAX_Y As Single
        Dim n_lbs As Integer
        Dim arr_X(), arr_Y(), R_X() As Double
        Dim angleRADIANTI As Single

        Dim angolo As Double = GetPesgoControl().Width
        Dim altezza As Double = GetPesgoControl().Height
        stringa = New String(300) {}
        GetPegoControl().Visible = False
        Cursor.Current = Cursors.WaitCursor
        LIN = DataTools.LanguageCodes(4)

        If DataTools.ErrorCode = 622 Then
            LIN = DataTools.LanguageCodes(10)
            DataTools.ErrorCode = 0
        End If

        DataTools.CurrentCommand = StringTable.GetString(-1927906584) & Replace(LIN, "'", "''") & StringTable.GetString(-1927906680)
        Dim scalarValue As Double = 0
        DataTools.QueryScalar(DataTools.CurrentCommand, scalarValue)
        'USCITA CON ERRORE
        If scalarValue = 0 Then
            Exit Sub
        End If
        DataTools.LanguageCodes(4) = String.Empty

        DataTools.CurrentCommand = StringTable.GetString(-1927906639)
        Dim DOC_IMPOR As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        For i9 = 0 To DOC_IMPOR.Rows.Count - 1
            If Strings.Left(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {DOC_IMPOR.Rows(i9).Item(0)}, Nothing, Nothing, Nothing)), Len(LIN)) = LIN And DataTools.LanguageCodes(4) = String.Empty Then
                LIN = CStr(DOC_IMPOR.Rows(i9).Item(StringTable.GetString(-1927820605)))
                DataTools.LanguageCodes(4) = LIN
            End If
        Next
        'EVENTUALE CORREZIONE
        If DataTools.LanguageCodes(4) = String.Empty Then DataTools.LanguageCodes(4) = LIN
        Dim quotedLin As String = Replace(LIN, "'", "''")
        DataTools.CurrentCommand = StringTable.GetString(-1927906717) & quotedLin & StringTable.GetString(-1927906787) & quotedLin & StringTable.GetString(-1927906331) & quotedLin & StringTable.GetString(-1927906425) & quotedLin & StringTable.GetString(-1927906397)
        DataTools.ScalarResult = 0
        DataTools.QueryCount(DataTools.CurrentCommand, DataTools.ScalarResult)
        Dim NUM_LINK As Integer = CInt(DataTools.ScalarResult)

        ReDim arr_X(50)
        ReDim arr_Y(50)
        ReDim R_X(300)
        For i4 = 1 To 300
            stringa(i4) = String.Empty
        Next
        DataTools.CurrentCommand = StringTable.GetString(-1927906717) & quotedLin & StringTable.GetString(-1927906787) & quotedLin & StringTable.GetString(-1927906384) & quotedLin & StringTable.GetString(-1927906460) & quotedLin & StringTable.GetString(-1927906433) & quotedLin & StringTable.GetString(-1927906397)
        Dim TABSIM1 As DataTable = DataTools.QueryTable(DataTools.CurrentCommand)
        n_lbs = TABSIM1.Rows.Count
        If n_lbs > 20 Then n_lbs = 20
        DataTools.ReferenceValue = CStr(TABSIM1.Rows(0).Item(1))
        For i1 = 0 To n_lbs - 1
            stringa(i1 + 1) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable.GetString(-1927843999), New Object() {TABSIM1.Rows(i1).Item(0)}, Nothing, Nothing, Nothing))
            arr_X(i1 + 1) = CDbl(DataTools.ReferenceValue) * (CDbl(DataTools.ReferenceValue) / TABSIM1.Rows(i1).Item(1))
            If i1 = 1 Then
                arr_X(i1 + 1) = CDbl(DataTools.ReferenceValue)
            End If
        Next
        MAX_X = -999999
        MAX_Y = -999999
        'MappaCartesiana:
        fig = 1
        For i3 = 1 To n_lbs
            angleRADIANTI = arr_X(fig)
            arr_X(fig) = arr_X(fig) * Math.Cos((i3 * 18) * Math.PI / 180)
            arr_Y(fig) = angleRADIANTI * Math.Sin((i3 * 18) * Math.PI / 180)
            If arr_X(fig) <> 0 Then
                If Math.Abs(arr_X(fig)) > MAX_X Then MAX_X = Math.Abs(arr_X(fig))
            End If
            If Math.Abs(arr_Y(fig)) <> 0 Then
                If Math.Abs(arr_Y(fig)) > MAX_Y Then MAX_Y = Math.Abs(arr_Y(fig))
            End If
            If arr_X(fig) = 0 Then arr_X(fig) = 0.03
            If arr_Y(fig) = 0 Then arr_Y(fig) = 0.03
            arr_X(fig) = arr_X(fig) * (altezza / angolo)
            fig = fig + 1
        Next
        For i5 = 1 To n_lbs
            If arr_X(i5) <> 0 Then
                If arr_X(i5) > 0 Then arr_X(i5) = arr_X(i5) / MAX_X
                If arr_X(i5) < 0 Then arr_X(i5) = Math.Abs(arr_X(i5)) / Math.Abs(MAX_X) * -1
            End If
            If arr_Y(i5) <> 0 Then
                If arr_Y(i5) > 0 Then arr_Y(i5) = arr_Y(i5) / MAX_Y
                If arr_Y(i5) < 0 Then arr_Y(i5) = Math.Abs(arr_Y(i5)) / Math.Abs(MAX_Y) * -1
            End If
        Next


        GetPesgoControl().PeFunction.Reinitialize()
        GetPesgoControl().PeFunction.ReinitializeResetImage()
        GetPesgoControl().PeFunction.Reset()

        Dim m As Short = 1
        Dim DFG As Integer = n_lbs 'MAX CLUSTERF
        Dim NAM_VARF As String = StringTable.GetString(-1927866405)
        Dim chartObject As Object = GetPesgoControl()
        DataTools.InitializeChart(chartObject)
        SetPesgoControl(CType(chartObject, Pesgo))
        chartObject = GetPesgoControl()
        ChartConfigurator.ConfigureGraph(chartObject, stringa, arr_X, arr_Y, R_X, DFG, m, NAM_VARF)
        SetPesgoControl(CType(chartObject, Pesgo))
        GetPesgoControl().PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        GetPesgoControl().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        GetPesgoControl().PeGrid.Configure.ManualMaxX = 1.2
        GetPesgoControl().PeGrid.Configure.ManualMinX = -1.2
        GetPesgoControl().PeGrid.Configure.ManualMaxY = 1.2
        GetPesgoControl().PeGrid.Configure.ManualMinY = -1.2
        GetPesgoControl().PeGrid.Option.ShowRYAxis = CType(5, ShowAxis)
        GetPesgoControl().PeGrid.Option.ShowTXAxis = CType(5, ShowAxis)

        Dim base_drivers As String = UCase(DataTools.Messages(1540))
        Dim type_of_net As String = UCase(DataTools.Messages(1541))
        GetPesgoControl().PeString.MainTitle = UCase(DataTools.LanguageCodes(4))

        If DataTools.AnalysisMode = 1 Then
            GetPesgoControl().PeString.SubTitle = StringTable.GetString(-1927861869) + DataTools.Messages(218) & StringTable.GetString(-1927846139) & DataTools.Messages(1115) & StringTable.GetString(-1927846139) & UCase(DataTools.Messages(801)) 'numero freq
        Else
            GetPesgoControl().PeString.SubTitle = StringTable.GetString(-1927861869) + DataTools.Messages(218) & StringTable.GetString(-1927846139) & DataTools.Messages(1314)  'numero freq
        End If

        Select Case DataTools.NetworkType
            Case 1
                GetPesgoControl().PeString.SubTitle = GetPesgoControl().PeString.SubTitle & StringTable.GetString(-1927824847) & UCase(DataTools.Messages(328)) & StringTable.GetString(-1927847559)
            Case 2
                GetPesgoControl().PeString.SubTitle = GetPesgoControl().PeString.SubTitle & StringTable.GetString(-1927824847) & UCase(DataTools.Messages(364)) & StringTable.GetString(-1927847559)
            Case 3
                GetPesgoControl().PeString.SubTitle = GetPesgoControl().PeString.SubTitle & StringTable.GetString(-1927824847) & UCase(DataTools.Messages(602)) & StringTable.GetString(-1927847559)
            Case 4
                GetPesgoControl().PeString.SubTitle = GetPesgoControl().PeString.SubTitle & StringTable.GetString(-1927824847) & base_drivers & StringTable.GetString(-1927847559)
            Case 5
                GetPesgoControl().PeString.SubTitle = GetPesgoControl().PeString.SubTitle & StringTable.GetString(-1927824847) & type_of_net & StringTable.GetString(-1927847559)
        End Select
        GetPesgoControl().PeFont.SubTitle.Font = StringTable.GetString(-1927846798)
        GetPesgoControl().PeFont.SubTitle.Bold = False
        GetPesgoControl().PeFont.MainTitle.Font = StringTable.GetString(-1927846798)
        GetPesgoControl().PeFont.SizeTitleCntl = 0.8F
        GetPesgoControl().PeFont.MainTitle.Bold = True
        GetPesgoControl().PeGrid.Option.ShowRYAxis = CType(5, ShowAxis)
        GetPesgoControl().PeGrid.Option.ShowTXAxis = CType(5, ShowAxis)
        GetPesgoControl().PeFunction.Reinitialize()
        GetPesgoControl().PeFont.FontSize = FontSize.Small
        GetPesgoControl().PeColor.BitmapGradientMode = True
        GetPesgoControl().PeColor.QuickStyle = QuickStyle.LightNoBorder
        GetPesgoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 224)
        GetPesgoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 224)
        GetPesgoControl().PeAnnotation.Show = True
        GetPesgoControl().PeFont.GraphAnnotationTextSize = 110
        GetPesgoControl().PeAnnotation.InFront = True
        GetPesgoControl().PeUserInterface.Menu.AnnotationControl = True
        GetPesgoControl().Visible = True
        q1 = 0
        For fif = 1 To n_lbs
            GetPesgoControl().PeAnnotation.Graph.X(q1) = arr_X(fif)
            GetPesgoControl().PeAnnotation.Graph.Y(q1) = arr_Y(fif)
            GetPesgoControl().PeAnnotation.Graph.Type(q1) = 5
            GetPesgoControl().PeAnnotation.Graph.Color(q1) = Color.FromArgb(100, 0, 0, 255)
            GetPesgoControl().PeAnnotation.Graph.InFront(q1) = CType(1, AnnotationInFront)

            q1 = q1 + 1
            GetPesgoControl().PeAnnotation.Graph.X(q1) = arr_X(fif)
            GetPesgoControl().PeAnnotation.Graph.Y(q1) = arr_Y(fif)
            GetPesgoControl().PeAnnotation.Graph.Type(q1) = 37
            GetPesgoControl().PeAnnotation.Graph.Color(q1) = Color.FromArgb(255, 0, 0, 0)
            GetPesgoControl().PeAnnotation.Graph.Text(q1) = stringa(fif)
            GetPesgoControl().PeAnnotation.Graph.InFront(q1) = CType(2, AnnotationInFront)
            GetPesgoControl().PeAnnotation.Graph.FontSize(q1) = 0.9F
            GetPesgoControl().PeAnnotation.Graph.Bold(q1) = True
            q1 = q1 + 1
            GetPesgoControl().PeAnnotation.Graph.X(q1) = arr_X(fif)
            GetPesgoControl().PeAnnotation.Graph.Y(q1) = arr_Y(fif)
            GetPesgoControl().PeAnnotation.Graph.Type(q1) = 41
            GetPesgoControl().PeAnnotation.Graph.Color(q1) = Color.FromArgb(200, 255, 0, 0)
            GetPesgoControl().PeAnnotation.Graph.Text(q1) = String.Empty
            GetPesgoControl().PeAnnotation.Graph.InFront(q1) = CType(1, AnnotationInFront)
            q1 = q1 + 1
            GetPesgoControl().PeAnnotation.Graph.X(q1) = 0
            GetPesgoControl().PeAnnotation.Graph.Y(q1) = 0
            GetPesgoControl().PeAnnotation.Graph.Type(q1) = 184
            GetPesgoControl().PeAnnotation.Graph.Color(q1) = Color.FromArgb(200, 255, 0, 0)
            GetPesgoControl().PeAnnotation.Graph.Text(q1) = String.Empty
            GetPesgoControl().PeAnnotation.Graph.InFront(q1) = CType(1, AnnotationInFront)
            GetPesgoControl().PeAnnotation.Show = True
            GetPesgoControl().PePlot.Option.GraphDataLabels = False
            q1 = q1 + 1
        Next
        GetPesgoControl().PeAnnotation.Graph.X(q1) = 0
        GetPesgoControl().PeAnnotation.Graph.Y(q1) = 0
        GetPesgoControl().PeAnnotation.Graph.Type(q1) = 37
        GetPesgoControl().PeAnnotation.Graph.Color(q1) = Color.FromArgb(255, 0, 0, 255)
        GetPesgoControl().PeAnnotation.Graph.Text(q1) = UCase(DataTools.LanguageCodes(4))
        GetPesgoControl().PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        GetPesgoControl().PeAnnotation.Graph.FontSize(q1) = 1.3F
        GetPesgoControl().PeAnnotation.Graph.InFront(q1) = CType(2, AnnotationInFront)

        GetPesgoControl().PeConfigure.BorderTypes = CType(2, TABorder)

        GetPesgoControl().PeColor.Text = Color.FromArgb(255, 0, 0, 0)

        GetPesgoControl().PeUserInterface.HotSpot.GraphAnnotation = True
        GetPesgoControl().PeAnnotation.Graph.Moveable = True
        GetPesgoControl().PeUserInterface.HotSpot.Data = True
        GetPesgoControl().PeFont.FontSize = FontSize.Large
        'disattivo il munu
        GetPesgoControl().PeUserInterface.Menu.ShowAnnotations = MenuControl.Hide
        GetPesgoControl().Visible = True

        GetPesgoControl().PeUserInterface.Dialog.PlotCustomization = False
        GetPesgoControl().PeUserInterface.Menu.DataShadow = MenuControl.Hide
        GetPesgoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPesgoControl().PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        GetPesgoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPesgoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPesgoControl().PeUserInterface.Menu.GridLine = MenuControl.Hide
        GetPesgoControl().PeUserInterface.Cursor.PromptTracking = False
        GetPesgoControl().PeGrid.Option.ShowXAxis = CType(5, ShowAxis)
        GetPesgoControl().PeGrid.Option.ShowYAxis = CType(5, ShowAxis)

        GetPegoControl().Visible = False
        PepcoControl.Visible = False

        GetPesgoControl().Refresh()
        GetPesgoControl().Visible = True

        Cursor.Current = Cursors.Default

        DataTools.Progress = 99
        DataTools.PreserveGrid = 1
        GetHistogramButton().Text = DataTools.Messages(595)
        GetPieButton().Text = DataTools.Messages(363)
        GetPieButton().Visible = True 'visualizza
        GetHistogramButton().Visible = True

        If DataTools.AnalysisMode <> 1 Then
            AggregateButton.Visible = True
        Else
            AggregateButton.Visible = False
        End If

    End Sub

#End Region  ' Simnet - crea il grafico network

End Class
End Namespace
