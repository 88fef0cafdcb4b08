<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectionDialog
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public HintTips As System.Windows.Forms.ToolTip
    Public WithEvents ComboInput As System.Windows.Forms.ComboBox
    Public WithEvents FirstOption As System.Windows.Forms.RadioButton
    Public WithEvents SecondOption As System.Windows.Forms.RadioButton
    Public WithEvents AbilityButton As System.Windows.Forms.Button
    Public Shadows WithEvents CancelButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectionDialog))
        Me.HintTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.AbilityButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ComboInput = New System.Windows.Forms.ComboBox
        Me.FirstOption = New System.Windows.Forms.RadioButton
        Me.SecondOption = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'AbilityButton
        '
        Me.AbilityButton.BackColor = System.Drawing.Color.LightSteelBlue
        Me.AbilityButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.AbilityButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AbilityButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AbilityButton.Image = CType(resources.GetObject("TastoAbilita.Image"), System.Drawing.Image)
        Me.AbilityButton.Location = New System.Drawing.Point(475, 60)
        Me.AbilityButton.Name = "TastoAbilita"
        Me.AbilityButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AbilityButton.Size = New System.Drawing.Size(38, 37)
        Me.AbilityButton.TabIndex = 61
        Me.AbilityButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.AbilityButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.Color.AliceBlue
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.CancelButton.Location = New System.Drawing.Point(475, 13)
        Me.CancelButton.Name = "Annulla"
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(37, 37)
        Me.CancelButton.TabIndex = 60
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'ComboInput
        '
        Me.ComboInput.BackColor = System.Drawing.SystemColors.Window
        Me.ComboInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboInput.Location = New System.Drawing.Point(414, 69)
        Me.ComboInput.Name = "ComboInput"
        Me.ComboInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboInput.Size = New System.Drawing.Size(55, 21)
        Me.ComboInput.TabIndex = 3
        Me.ComboInput.Visible = False
        '
        'FirstOption
        '
        Me.FirstOption.AutoSize = True
        Me.FirstOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.FirstOption.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstOption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstOption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.FirstOption.Location = New System.Drawing.Point(22, 30)
        Me.FirstOption.Name = "Option1"
        Me.FirstOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstOption.Size = New System.Drawing.Size(82, 18)
        Me.FirstOption.TabIndex = 10
        Me.FirstOption.Text = "Radio"
        Me.FirstOption.UseVisualStyleBackColor = False
        '
        'SecondOption
        '
        Me.SecondOption.AutoSize = True
        Me.SecondOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.SecondOption.Checked = True
        Me.SecondOption.Cursor = System.Windows.Forms.Cursors.Default
        Me.SecondOption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SecondOption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SecondOption.Location = New System.Drawing.Point(22, 73)
        Me.SecondOption.Name = "Option2"
        Me.SecondOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SecondOption.Size = New System.Drawing.Size(82, 18)
        Me.SecondOption.TabIndex = 11
        Me.SecondOption.TabStop = True
        Me.SecondOption.Text = "Radio"
        Me.SecondOption.UseVisualStyleBackColor = False
        '
        'SelectionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(536, 126)
        Me.ControlBox = False
        Me.Controls.Add(Me.AbilityButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SecondOption)
        Me.Controls.Add(Me.FirstOption)
        Me.Controls.Add(Me.ComboInput)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "bn"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Radio"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
