' Keeps a form's option states, size and group-box frames in step with its combo boxes and the
' flags in DataTools. Resize either shrinks the form to just below Button3 or scales every control
' to the primary screen and centers it. A ShowMoreButton click sets _centerRequested to force the
' scaling path. A stop-word choice clears both list flags, probes for a table and then a file of
' the chosen name, and sets the group caption and label from what was found.
Option Strict Off

Partial Friend NotInheritable Class MainForm3
    Inherits Form


    ''' <summary>
    ''' Handles Activated, so these option states are reapplied each time the form becomes active,
    ''' overriding changes made to them in between.
    ''' </summary>
    Private Sub ApplyControlStates(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Above 30000 in OptionValues(1), Option9 is forced on and Options 10 and 11 are disabled.
        If DataTools.OptionValues(1) > 30000 Then
            Option9.Enabled = True : Option9.Checked = True : Option10.Enabled = False : Option11.Enabled = False
        End If
        If MeasureComboBox.Text = StringTable.GetString(-1927962076) Then
            Option7.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Both scaling branches pass the screen height before its width to ScaleControls.
    ''' </summary>
    Private Sub FitAndCenterForm(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        If _centerRequested Then
            Dim iw As Integer = Screen.PrimaryScreen.Bounds.Width
            Dim aec As Integer = Screen.PrimaryScreen.Bounds.Height
            Dim ah As New FormScaler
            ah.ScaleControls(Me, aec, iw)
            Me.CenterToScreen()
        Else
            ' The compact path applies only when the layout is not expanded and MeasureComboBox
            ' does not show that table entry; otherwise ShowMoreButton is hidden and the full
            ' layout is scaled.
            If Not DataTools.ExpandedLayout And MeasureComboBox.Text <> StringTable.GetString(-1927962076) Then
                ' Leaves 40 pixels below Button3: with Top 400 and Height 30 the form becomes 470
                ' high, over 450, so ShowMoreButton is hidden.
                Me.Height = Button3.Top + Button3.Height + 40
                If Me.Height > 450 Then ShowMoreButton.Visible = False
                Me.Refresh()
            Else
                ShowMoreButton.Visible = False
                Dim iw As Integer = Screen.PrimaryScreen.Bounds.Width
                Dim aec As Integer = Screen.PrimaryScreen.Bounds.Height
                Dim ah As New FormScaler
                ah.ScaleControls(Me, aec, iw)
                Me.CenterToScreen()
            End If
        End If
    End Sub

    Private Sub RefreshStatusText(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles StopWordOptionComboBox.SelectedIndexChanged
        ' Choosing this entry leaves LanguageCodes(20) unchanged, so the loaders below probe for
        ' the previously chosen name.
        If StopWordOptionComboBox.Text = StringTable.GetString(-1927962076) Then
            Group5.Text = UCase(DataTools.Messages(662))
            Label28.Text = StringTable.GetString(-1928097250)
        Else
            DataTools.LanguageCodes(20) = StopWordOptionComboBox.Text
        End If
        ' Both flags are cleared first because each loader exits on an empty name without touching
        ' its flag.
        DataTools.PrimaryListLoaded = False : DataTools.SecondaryListLoaded = False
        Call LoadPrimaryList()
        ' After both loaders at most one flag stays set, and a file found by LoadSecondaryList
        ' wins over a table found by LoadPrimaryList.
        If DataTools.PrimaryListLoaded = True Then DataTools.SecondaryListLoaded = False
        Call LoadSecondaryList()
        If DataTools.SecondaryListLoaded = True Then DataTools.PrimaryListLoaded = False
        If MeasureComboBox.Text = StringTable.GetString(-1927962076) Then
            If DataTools.SecondaryListLoaded = True Then
                ' Only in this measure mode do the captions follow the lookup: a table alone gets
                ' the same label as a file, and nothing found gets the label set at the top.
                Group5.Text = StringTable.GetString(-1928096828) : Label28.Text = StringTable.GetString(-1928096821)
            ElseIf DataTools.PrimaryListLoaded = True Then
                Group5.Text = UCase(DataTools.Messages(662)) : Label28.Text = StringTable.GetString(-1928096821)
            Else
                Group5.Text = UCase(DataTools.Messages(662)) : Label28.Text = StringTable.GetString(-1928097250)
            End If
        Else
            Group5.Text = UCase(DataTools.Messages(662))
        End If
    End Sub

    ''' <summary>
    ''' The stop-word list chosen in StopWordOptionComboBox (its entry is in LanguageCodes(20)) as a
    ''' database table of that name: when the table is there the primary list counts as loaded.
    ''' </summary>
    Private Sub LoadPrimaryList()
        ' An empty name leaves PrimaryListLoaded as RefreshStatusText cleared it.
        If DataTools.LanguageCodes(20) = String.Empty Then Exit Sub
        DataTools.PrimaryListLoaded = DataTools.TableExists(DataTools.LanguageCodes(20))
    End Sub

    ''' <summary>
    ''' The same list as a file of that name in the user's folder (InitialDirectory): when the file
    ''' is there the secondary list counts as loaded.
    ''' </summary>
    Private Sub LoadSecondaryList()
        ' An empty name or folder leaves SecondaryListLoaded false, as RefreshStatusText cleared
        ' it.
        If DataTools.LanguageCodes(20) = String.Empty Or DataTools.InitialDirectory = String.Empty Then Exit Sub
        DataTools.SecondaryListLoaded = System.IO.File.Exists(System.IO.Path.Combine(DataTools.InitialDirectory, DataTools.LanguageCodes(20)))
    End Sub

    Private Sub PaintSteelBorder(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles TwitterGroupBox.Paint
        Dim dj As System.Drawing.Graphics = eventArgs.Graphics
        Dim iy As New System.Drawing.Pen(System.Drawing.Color.LightSteelBlue, 3)
        Dim rc As System.Drawing.Rectangle = CType(eventSender, System.Windows.Forms.Control).ClientRectangle
        ' Sizes come from the control's client area, so a partial repaint draws the
        ' full frame in place.
        dj.DrawLine(iy, 0, 5, 0, rc.Height - 2)
        ' The top edge runs at y=5 in two pieces, 0 to 10 and 62 (10*6+2) to the right edge,
        ' leaving that span open.
        dj.DrawLine(iy, 0, 5, 10, 5)
        dj.DrawLine(iy, 10 * 6 + 2, 5, rc.Width - 2, 5)
        dj.DrawLine(iy, rc.Width - 2, 5, rc.Width - 2, rc.Height - 2)
        dj.DrawLine(iy, rc.Width - 2, rc.Height - 2, 0, rc.Height - 2)
        ' A new pen is made on every paint, so it is disposed here.
        iy.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the identical frame on AutomaticGroupBox, so a change to one border must be repeated
    ''' in the other.
    ''' </summary>
    Private Sub PaintSteelBorderAlt(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles AutomaticGroupBox.Paint
        Dim dj As System.Drawing.Graphics = eventArgs.Graphics
        Dim iy As New System.Drawing.Pen(System.Drawing.Color.LightSteelBlue, 3)
        Dim rc As System.Drawing.Rectangle = CType(eventSender, System.Windows.Forms.Control).ClientRectangle
        dj.DrawLine(iy, 0, 5, 0, rc.Height - 2)
        dj.DrawLine(iy, 0, 5, 10, 5)
        dj.DrawLine(iy, 10 * 6 + 2, 5, rc.Width - 2, 5)
        dj.DrawLine(iy, rc.Width - 2, 5, rc.Width - 2, rc.Height - 2)
        dj.DrawLine(iy, rc.Width - 2, rc.Height - 2, 0, rc.Height - 2)
        iy.Dispose()
    End Sub

    Private Sub HandleReloadRequested(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ShowMoreButton.Click
        ' Setting _centerRequested before the call makes FitAndCenterForm scale and center
        ' whatever ExpandedLayout or the measure choice is.
        ShowMoreButton.Visible = False : _centerRequested = True
        Call FitAndCenterForm(Me, New System.EventArgs)
    End Sub
End Class
