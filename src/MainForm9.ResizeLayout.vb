' Lays out the main window on each resize, placing Panel2, Ta_Panel17, the ProEssentials1 and
' Pesgo2 controls, TextBox3, HeaderPanel and SidePanel according to DataTools.TaskType (modes 1 to
' 5) and DataTools.ResizeEnabled. The handler runs one of two near-parallel layout passes
' depending on _isReady. Each pass first stacks Panel2 and Ta_Panel17 down the left, puts
' ProEssentials1 and Pesgo2 to their right, and then applies per-mode adjustments. Mode 5 finishes
' its own layout and returns early. The other modes fall through to a shared tail that sizes
' PreviewBrowser, derives one common height hs6 for FooterPanel, both chart controls and
' SidePanel, and hides My.Forms.MainForm8.
Imports Gigasoft.ProEssentials

Partial Friend NotInheritable Class MainForm9
    Inherits Form

    ''' <summary>
    ''' Positions are assigned from current sizes rather than adjusted by deltas, so repeated Resize
    ''' events give the same layout. The Panel2.Height increment near the end follows a fresh
    ''' assignment of Panel2.Height earlier in the same call.
    ''' </summary>
    Private Sub HandleFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Between 500 and 1300 px wide (both bounds exclusive), Ta_Panel21 is collapsed to 20 px,
        ' hidden, and its search text cleared. Outside that range it keeps whatever state it had.
        If Me.Width > 500 And Me.Width < 1300 Then

            Ta_Panel21.Height = 20
            SearchTextBox.TextBox.Text = String.Empty
            Ta_Panel21.Visible = False

        End If

        ' Keeps Panel2 directly under the toolstrip. Later positions for Ta_Panel17, the charts
        ' and TextBox3 are measured from Panel2.
        Panel2.Top = Me.MainToolStrip.Height

        ' The ready and not-ready passes use different offsets and handle modes 3 and 5
        ' differently, so a layout change usually has to be made in both.
        If _isReady Then

            ' In mode 3 without DataTools.ResizeEnabled the form is made fully transparent and the handler returns
            ' at once, so My.Forms.MainForm8 is neither touched nor hidden.
            If DataTools.TaskType = 3 And Not DataTools.ResizeEnabled Then

                Me.Opacity = 0
                Exit Sub
            End If

            ' This checks My.Forms.MainForm8's state before the next line may minimize it. Modes 3 and 5 are
            ' never minimized here.
            If My.Forms.MainForm8.WindowState = FormWindowState.Minimized Then My.Forms.MainForm8.Visible = False

            If DataTools.ResizeEnabled And DataTools.TaskType <> 3 And DataTools.TaskType <> 5 Then My.Forms.MainForm8.WindowState = FormWindowState.Minimized
            My.Forms.MainForm8.ShowInTaskbar = False

            ' Panel2 fills the form height less Ta_Panel17 and a per-mode margin. For example,
            ' Height 800 and Ta_Panel17 150 give 560 in mode 2, 530 in modes 1 and 3, and 550
            ' otherwise.
            If DataTools.TaskType = 2 Then
                Panel2.Height = Me.Height - Ta_Panel17.Height - 90
            Else
                If DataTools.TaskType = 1 Or DataTools.TaskType = 3 Then Panel2.Height = Me.Height - Ta_Panel17.Height - 120 Else Panel2.Height = Me.Height - Ta_Panel17.Height - 100
            End If

            If DataTools.TaskType = 1 Or DataTools.TaskType = 3 Then
                ' The Y value is Panel2.Height plus a gap, measured from the client top rather
                ' than from Panel2's bottom edge.
                Ta_Panel17.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + 25)
            Else
                Ta_Panel17.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + 45)
            End If
            ' With a String operand, Visual Basic's + converts it and adds numerically, so X is
            ' Panel2.Left + Panel2.Width + 10. Pesgo2 sits 5 px lower than ProEssentials1.
            ProEssentials1.Location = New Point(Panel2.Location.X.ToString + Panel2.Width + 10, Panel2.Location.Y.ToString)
            Pesgo2.Location = New Point(Panel2.Location.X.ToString + Panel2.Width + 10, Panel2.Location.Y.ToString + 5)

            ' The controls take the width left after Panel2 and a 50 px margin: a 1200 px form
            ' with a 300 px Panel2 gives 850.
            ProEssentials1.Width = Me.Width - Panel2.Width - 50
            Pesgo2.Width = ProEssentials1.Width

            ' This height positions TextBox3 just below. For modes that reach the end of the
            ' handler, the final chart height is replaced by the shared hs6.
            ProEssentials1.Height = Panel2.Height + Ta_Panel17.Height - 3
            Pesgo2.Height = ProEssentials1.Height

            TextBox3.Text = UCase(ResultPath)

            If DataTools.TaskType = 2 Then
                ' TextBox3 overlaps the chart's bottom by 8 px in mode 2 and sits 8 px below it
                ' otherwise.
                TextBox3.Location = New Point(0, Panel2.Location.Y.ToString + ProEssentials1.Height - 8)
            Else
                TextBox3.Location = New Point(0, Panel2.Location.Y.ToString + ProEssentials1.Height + 8)
            End If
            TextBox3.Width = Me.Width

            If DataTools.TaskType = 3 Then

                ' Stacks the mode-3 controls downward from y = 5, each 2 px below the previous
                ' bottom (Ta_TextBox5 sits flush under Ta_Panel29). For example, a 30 px
                ' Ta_Panel29 puts Ta_TextBox5 at 35.
                Ta_Panel29.Top = 5
                Ta_TextBox5.Top = Ta_Panel29.Top + Ta_Panel29.Height
                Ta_Label43.Top = Ta_TextBox5.Top + Ta_TextBox5.Height + 2
                Ta_Panel31.Top = Ta_Label43.Top + Ta_Label43.Height + 2
                OpenButton.Top = Ta_Panel31.Top + Ta_Panel31.Height + 2
                Ta_Label43.Visible = True
                OpenButton.Visible = True

            End If


            ' Mode 5 ends in Exit Sub on both paths, so the preview sizing, the shared height
            ' block and the final ShowInTaskbar and My.Forms.MainForm8.Hide() never run for mode 5 once
            ' _isReady is set.
            If DataTools.TaskType = 5 Then

                StatusPanel.Visible = True
                Ta_RootImage8.Visible = True

                Ta_Panel26.Visible = False
                HeaderPanel.Visible = False
                Ta_Panel17.Visible = False
                SidePanel.Top = Panel2.Top
                ' Each SidePanel size is applied only above its threshold, so on a very small form
                ' the previous size is kept rather than a non-positive one.
                If Me.Width > 350 Then SidePanel.Width = Me.Width - 350
                If Me.Height > 120 Then SidePanel.Height = Me.Height - 100
                Panel2.Height = Me.Height - Ta_Panel17.Height - 200

                ProEssentials1.Visible = False


                ' StatusPanel takes the slot under Panel2 that Ta_Panel17 uses in the other modes.
                StatusPanel.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + 30)
                Ta_RootImage8.Location = New Point(StatusPanel.Location.X.ToString, StatusPanel.Top + StatusPanel.Height - 10)

                ' Overrides the vertical position just set, anchoring the image 5 px above
                ' TextBox3.
                Ta_RootImage8.Top = TextBox3.Top - Ta_RootImage8.Height - 5

                Dim hs As Double

                If DataTools.ResizeEnabled Then

                    If cmn_t1 Then

                        StyleGridColumns() : StyleGridColumns()

                        ' In this branch hs is measured from the TextBox3-anchored
                        ' Ta_RootImage8.Top, before the image is moved under StatusPanel. The
                        ' fall-through path below moves the image first, so the two paths can give
                        ' different heights.
                        If MainToolStrip.Height > 30 Then
                            hs = Ta_RootImage8.Top - 50
                        Else
                            hs = Ta_RootImage8.Top
                        End If

                        Ta_RootImage8.Top = StatusPanel.Top + StatusPanel.Height
                        TextBox3.Top = Ta_RootImage8.Top + Ta_RootImage8.Height
                        FooterPanel.Top = MainToolStrip.Height + 5

                        FooterPanel.Height = hs
                        ProEssentials1.Top = MainToolStrip.Height + 5
                        ProEssentials1.Height = hs
                        Pesgo2.Top = MainToolStrip.Height + 5
                        Pesgo2.Height = hs
                        SidePanel.Top = MainToolStrip.Height + 5
                        SidePanel.Height = hs
                        Exit Sub

                    Else

                        ' With ResizeEnabled but cmn_t1 False, the preview is fitted only while
                        ' ResultsGrid is hidden, and then the common mode-5 layout below still
                        ' runs.
                        If Not Me.ResultsGrid.Visible Then FitPreviewToSidePanel()

                    End If

                End If

                ' Here the image moves under StatusPanel before hs is measured. A StatusPanel at
                ' top 400 with height 100 gives Top 500, so hs is 500, or 450 when the toolstrip
                ' is taller than 30 px.
                Ta_RootImage8.Top = StatusPanel.Top + StatusPanel.Height

                If MainToolStrip.Height > 30 Then
                    hs = Ta_RootImage8.Top - 50
                Else
                    hs = Ta_RootImage8.Top
                End If

                TextBox3.Top = Ta_RootImage8.Top + Ta_RootImage8.Height + 15

                ' FooterPanel, both chart controls and SidePanel share one top just under the
                ' toolstrip and the same height hs.
                FooterPanel.Top = MainToolStrip.Height + 5
                FooterPanel.Height = hs
                ProEssentials1.Top = MainToolStrip.Height + 5
                ProEssentials1.Height = hs
                Pesgo2.Top = MainToolStrip.Height + 5
                Pesgo2.Height = hs
                SidePanel.Top = MainToolStrip.Height + 5
                SidePanel.Height = hs
                Exit Sub

            End If

            If DataTools.TaskType = 4 Then

                SidePanel.Top = Panel2.Top
                If Me.Width > 350 Then SidePanel.Width = Me.Width - 293
                ' Fractional offsets are converted to the Integer Height with Visual Basic's
                ' round-half-to-even rule: a height of 800 gives 708.5, which is stored as 708.
                If Me.Height > 120 Then SidePanel.Height = Me.Height - 91.5
                Panel2.Height = Me.Height - Ta_Panel17.Height - 170

                ProEssentials1.Visible = False
                Ta_Panel17.Visible = False

                Ta_Panel26.Visible = True
                ' In mode 4, Ta_Panel26 takes the place of the hidden Ta_Panel17 under Panel2, and
                ' HeaderPanel is stacked directly beneath it.
                Ta_Panel26.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + 40)
                HeaderPanel.Location = New Point(Ta_Panel26.Location.X.ToString, Ta_Panel26.Top + Ta_Panel26.Height)

            Else

                If DataTools.TaskType = 2 Then
                    ' HeaderPanel overlaps Ta_Panel17's bottom by 60 px in mode 2 and by 40 px
                    ' otherwise. Modes 1 and 3 are repositioned again just below.
                    HeaderPanel.Location = New Point(Ta_Panel17.Location.X.ToString, Ta_Panel17.Top + Ta_Panel17.Height - 60)
                Else
                    HeaderPanel.Location = New Point(Ta_Panel17.Location.X.ToString, Ta_Panel17.Top + Ta_Panel17.Height - 40)
                End If

            End If

            If DataTools.TaskType = 1 Or DataTools.TaskType = 3 Then

                ' Replaces the position set above, so for modes 1 and 3 HeaderPanel overlaps
                ' Ta_Panel17 by only 15 px.
                HeaderPanel.Location = New Point(Ta_Panel17.Location.X.ToString, Ta_Panel17.Top + Ta_Panel17.Height - 15)

                If DataTools.TaskType = 1 Then

                    ' Mode 1 stacks Ta_Panel29, DetailsGroup and Ta_Panel31 at fixed 39, 40 and 41
                    ' px steps from Ta_TextBox5, and places OpenButton 16 px above HeaderPanel.
                    Ta_Panel29.Top = Ta_TextBox5.Top + 39
                    DetailsGroup.Top = Ta_Panel29.Top + 40
                    Ta_Panel31.Top = DetailsGroup.Top + 41
                    OpenButton.Top = HeaderPanel.Top - 16
                Else
                    OpenButton.Top = Ta_Panel31.Top + Ta_Panel31.Height + 2
                End If

                OpenButton.Visible = True

                TextBox3.Location = New Point(0, HeaderPanel.Top + 45)

                ' This handler only disables the date picker, for modes 1 and 3; it never enables
                ' it again.
                Dt_DateTimePicker3.Enabled = False

            Else
                OpenButton.Visible = False
            End If

            If DataTools.TaskType = 3 Then

                ' For mode 3 this replaces the position stacked under Ta_Panel31 earlier in this
                ' pass.
                OpenButton.Top = (HeaderPanel.Top - 20)
                SidePanel.Top = Panel2.Top
                If Me.Width > 350 Then SidePanel.Width = Me.Width - 280
                If Me.Height > 120 Then SidePanel.Height = Me.Height - 117.6470588235294

            End If

            ' CancelButton is only ever enabled here, never disabled, so in other cases it keeps
            ' its previous state.
            If DataTools.TaskType = 3 And ResultsGrid.Visible = True Then CancelButton.Enabled = True

            ' FooterPanel follows SidePanel horizontally; its top and height are set in the shared
            ' tail.
            FooterPanel.Left = SidePanel.Left

        Else

            If DataTools.TaskType = 3 And Not DataTools.ResizeEnabled Then

                Me.Opacity = 0
                Exit Sub
            End If


            If My.Forms.MainForm8.WindowState = FormWindowState.Minimized Then My.Forms.MainForm8.Visible = False

            If DataTools.ResizeEnabled And DataTools.TaskType <> 3 And DataTools.TaskType <> 5 Then My.Forms.MainForm8.WindowState = FormWindowState.Minimized
            My.Forms.MainForm8.ShowInTaskbar = False


            If DataTools.TaskType = 2 Then
                Panel2.Height = Me.Height - Ta_Panel17.Height - 90
            Else
                ' Unlike the ready pass, only mode 1 gets the 120 px margin and the 25 px
                ' Ta_Panel17 gap. Before _isReady is set, mode 3 uses 100 and 45.
                If DataTools.TaskType = 1 Then Panel2.Height = Me.Height - Ta_Panel17.Height - 120 Else Panel2.Height = Me.Height - Ta_Panel17.Height - 100
            End If

            If DataTools.TaskType = 1 Then
                Ta_Panel17.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + 25)
            Else
                Ta_Panel17.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + 45)
            End If
            ProEssentials1.Location = New Point(Panel2.Location.X.ToString + Panel2.Width + 10, Panel2.Location.Y.ToString)
            Pesgo2.Location = New Point(Panel2.Location.X.ToString + Panel2.Width + 10, Panel2.Location.Y.ToString + 5)

            ProEssentials1.Width = Me.Width - Panel2.Width - 50
            Pesgo2.Width = ProEssentials1.Width

            ProEssentials1.Height = Panel2.Height + Ta_Panel17.Height - 3
            Pesgo2.Height = ProEssentials1.Height

            TextBox3.Text = UCase(ResultPath)

            If DataTools.TaskType = 2 Then
                TextBox3.Location = New Point(0, Panel2.Location.Y.ToString + ProEssentials1.Height - 8)
            Else
                TextBox3.Location = New Point(0, Panel2.Location.Y.ToString + ProEssentials1.Height + 8)
            End If
            TextBox3.Width = Me.Width

            ' Before _isReady is set, mode 3 places OpenButton relative to HeaderPanel and sizes
            ' SidePanel within this single block.
            If DataTools.TaskType = 3 Then

                Ta_Panel29.Top = 5
                Ta_TextBox5.Top = Ta_Panel29.Top + Ta_Panel29.Height
                Ta_Label43.Top = Ta_TextBox5.Top + Ta_TextBox5.Height + 2
                Ta_Panel31.Top = Ta_Label43.Top + Ta_Label43.Height + 2

                Ta_Label43.Visible = True
                OpenButton.Visible = True
                OpenButton.Top = (HeaderPanel.Top - 20)
                SidePanel.Top = Panel2.Top
                If Me.Width > 350 Then SidePanel.Width = Me.Width - 280
                If Me.Height > 120 Then SidePanel.Height = Me.Height - 117.6470588235294

            End If

            If DataTools.TaskType = 5 Then

                StatusPanel.Visible = True
                Ta_RootImage8.Visible = True

                Ta_Panel26.Visible = False
                HeaderPanel.Visible = False
                Ta_Panel17.Visible = False
                SidePanel.Top = Panel2.Top
                ' SidePanel width is reduced by 280 px here instead of 350 in the ready pass, and
                ' Panel2 uses a 155 px margin instead of 200.
                If Me.Width > 350 Then SidePanel.Width = Me.Width - 280
                If Me.Height > 120 Then SidePanel.Height = Me.Height - 100
                Panel2.Height = Me.Height - Ta_Panel17.Height - 155

                ProEssentials1.Visible = False

                StatusPanel.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + 30)
                Ta_RootImage8.Location = New Point(StatusPanel.Location.X.ToString, StatusPanel.Top + StatusPanel.Height - 10)

                Ta_RootImage8.Top = TextBox3.Top - Ta_RootImage8.Height - 5
                ' ShowSummaryGrid or FitPreviewToSidePanel runs only with DataTools.ResizeEnabled. Either way the handler returns
                ' without the shared layout below.
                If DataTools.ResizeEnabled Then
                    If Me.ResultsGrid.Visible Then
                        ShowSummaryGrid()
                    Else
                        FitPreviewToSidePanel()
                    End If
                End If
                Exit Sub
            End If

            If DataTools.TaskType = 4 Then

                SidePanel.Top = Panel2.Top
                If Me.Width > 350 Then SidePanel.Width = Me.Width - 280
                If Me.Height > 120 Then SidePanel.Height = Me.Height - 100
                Panel2.Height = Me.Height - Ta_Panel17.Height - 170

                ProEssentials1.Visible = False
                Ta_Panel17.Visible = False

                Ta_Panel26.Visible = True
                Ta_Panel26.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + 40)
                HeaderPanel.Location = New Point(Ta_Panel26.Location.X.ToString, Ta_Panel26.Top + Ta_Panel26.Height)
            Else

                If DataTools.TaskType = 2 Then
                    HeaderPanel.Location = New Point(Ta_Panel17.Location.X.ToString, Ta_Panel17.Top + Ta_Panel17.Height - 60)
                Else
                    HeaderPanel.Location = New Point(Ta_Panel17.Location.X.ToString, Ta_Panel17.Top + Ta_Panel17.Height - 40)
                End If

            End If

            If DataTools.TaskType = 1 Then

                HeaderPanel.Location = New Point(Ta_Panel17.Location.X.ToString, Ta_Panel17.Top + Ta_Panel17.Height - 15)
                OpenButton.Top = (HeaderPanel.Top - 22)
                OpenButton.Visible = True

                TextBox3.Location = New Point(0, HeaderPanel.Top + 45)

                Dt_DateTimePicker3.Enabled = False

            Else

                ' On this pass, every mode that reaches this point other than mode 1 ends with
                ' OpenButton hidden.
                OpenButton.Visible = False

            End If


        End If

        If PreviewBrowser.Visible Then

            ' Columns 0 to 2 are read, so ResultsGrid needs at least three columns whenever
            ' PreviewBrowser is visible.
            Dim panel2k As Double = ResultsGrid.Left + ResultsGrid.Columns(0).Width + ResultsGrid.Columns(1).Width + ResultsGrid.Columns(2).Width

            ' Scales the grid's left edge plus its first three column widths by 82/72. Left 0 with
            ' widths 100, 150 and 110 gives 360, scaled to 410, so the browser starts at 435; in a
            ' 1000 px SidePanel it is 1000 - 410 - 70 = 520 wide.
            panel2k = panel2k / 72 * 82

            PreviewBrowser.Left = panel2k + 25
            PreviewBrowser.Height = ResultsGrid.Height
            PreviewBrowser.Width = SidePanel.Width - panel2k - (SidePanel.Width * 7 / 100)

            PreviewBrowser.ScrollBarsEnabled = True
            PreviewBrowser.Refresh()

        End If

        ' hs6 stays 0 when DataTools.TaskType is above 5, which collapses the panels below to the toolstrip
        ' adjustment alone.
        Dim hs6 As Double


        If DataTools.TaskType <= 3 Then

            ' hs6 is HeaderPanel's top minus its own height, measured before mode 1 moves
            ' HeaderPanel further down. For example, Top 600 and Height 80 give 520.
            hs6 = HeaderPanel.Top - HeaderPanel.Height

            TextBox3.Top = HeaderPanel.Top + HeaderPanel.Height

        ElseIf DataTools.TaskType = 4 Then
            hs6 = HeaderPanel.Top - HeaderPanel.Height
            TextBox3.Top = HeaderPanel.Top + HeaderPanel.Height
        ElseIf DataTools.TaskType = 5 Then

            hs6 = Ta_RootImage8.Top - Ta_RootImage8.Height
            TextBox3.Top = Ta_RootImage8.Top + Ta_RootImage8.Height
        End If


        If MainToolStrip.Height < 40 Then

            ' With a toolstrip under 40 px, hs6 grows by the toolstrip height plus 10, so a 25 px
            ' toolstrip turns 520 into 555. Modes 2 and 4 also add OpenButton's height to Panel2.
            hs6 = hs6 + MainToolStrip.Height + 10

            If DataTools.TaskType = 2 Or DataTools.TaskType = 4 Then
                Panel2.Height = Panel2.Height + OpenButton.Height
            End If

        End If

        If DataTools.TaskType = 1 Then

            ' Mode 1 puts HeaderPanel at Panel2.Height + Ta_Panel17.Height + 15 and TextBox3 5 px
            ' under it. hs6 was already fixed from HeaderPanel's earlier position.
            HeaderPanel.Location = New Point(Panel2.Location.X.ToString, Panel2.Height + Ta_Panel17.Height + 15)
            TextBox3.Top = HeaderPanel.Top + HeaderPanel.Height + 5

        End If

        FooterPanel.Top = MainToolStrip.Height + 5
        FooterPanel.Height = hs6

        ProEssentials1.Top = MainToolStrip.Height + 5
        ProEssentials1.Height = hs6
        Pesgo2.Top = MainToolStrip.Height + 5
        Pesgo2.Height = hs6
        ' This replaces the SidePanel heights set per mode earlier; only the mode-specific widths
        ' carry over.
        SidePanel.Top = MainToolStrip.Height + 5
        SidePanel.Height = hs6
        ' The taskbar entry moves to this form and MainForm8 is hidden, the last step for every
        ' mode that reaches the end of the handler.
        Me.ShowInTaskbar = True
        My.Forms.MainForm8.Hide()

    End Sub

End Class
