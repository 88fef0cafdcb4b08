Namespace GalleFen

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class FormTabDendro
        Inherits System.Windows.Forms.Form

        'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Richiesto da Progettazione Windows Form
        Private components As System.ComponentModel.IContainer

        Public WithEvents TitleLabel As System.Windows.Forms.Label
        Public WithEvents ViewPanel As System.Windows.Forms.Panel
        Public WithEvents LevelLabel As System.Windows.Forms.Label
        Public WithEvents LevelBox As System.Windows.Forms.NumericUpDown
        Public WithEvents OutliersCheck As System.Windows.Forms.CheckBox
        Public WithEvents OkButton As System.Windows.Forms.Button
        Public WithEvents CloseButton As System.Windows.Forms.Button

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.TitleLabel = New System.Windows.Forms.Label()
            Me.ViewPanel = New System.Windows.Forms.Panel()
            Me.LevelLabel = New System.Windows.Forms.Label()
            Me.LevelBox = New System.Windows.Forms.NumericUpDown()
            Me.OutliersCheck = New System.Windows.Forms.CheckBox()
            Me.OkButton = New System.Windows.Forms.Button()
            Me.CloseButton = New System.Windows.Forms.Button()
            Me.ViewPanel.SuspendLayout()
            Me.SuspendLayout()
            '
            'TitleLabel
            '
            Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
            Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
            Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            Me.TitleLabel.Location = New System.Drawing.Point(12, 6)
            Me.TitleLabel.Name = "TitleLabel"
            Me.TitleLabel.Size = New System.Drawing.Size(496, 20)
            Me.TitleLabel.TabIndex = 0
            Me.TitleLabel.Text = ""
            '
            'ViewPanel
            '
            Me.ViewPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.ViewPanel.BackColor = System.Drawing.Color.White
            Me.ViewPanel.Location = New System.Drawing.Point(12, 30)
            Me.ViewPanel.Name = "ViewPanel"
            Me.ViewPanel.Size = New System.Drawing.Size(496, 330)
            Me.ViewPanel.TabIndex = 1
            '
            'LevelLabel
            '
            Me.LevelLabel.BackColor = System.Drawing.Color.Transparent
            Me.LevelLabel.Location = New System.Drawing.Point(12, 372)
            Me.LevelLabel.Name = "LevelLabel"
            Me.LevelLabel.Size = New System.Drawing.Size(60, 20)
            Me.LevelLabel.TabIndex = 2
            Me.LevelLabel.Text = "Level"
            '
            'LevelBox
            '
            Me.LevelBox.Location = New System.Drawing.Point(76, 370)
            Me.LevelBox.Name = "LevelBox"
            Me.LevelBox.Size = New System.Drawing.Size(70, 20)
            Me.LevelBox.TabIndex = 3
            '
            'OutliersCheck
            '
            Me.OutliersCheck.Location = New System.Drawing.Point(160, 370)
            Me.OutliersCheck.Name = "OutliersCheck"
            Me.OutliersCheck.Size = New System.Drawing.Size(150, 22)
            Me.OutliersCheck.TabIndex = 4
            Me.OutliersCheck.Text = "Outliers"
            '
            'OkButton
            '
            Me.OkButton.Location = New System.Drawing.Point(328, 368)
            Me.OkButton.Name = "OkButton"
            Me.OkButton.Size = New System.Drawing.Size(80, 28)
            Me.OkButton.TabIndex = 5
            Me.OkButton.Text = "OK"
            '
            'CloseButton
            '
            Me.CloseButton.Location = New System.Drawing.Point(428, 368)
            Me.CloseButton.Name = "CloseButton"
            Me.CloseButton.Size = New System.Drawing.Size(80, 28)
            Me.CloseButton.TabIndex = 6
            Me.CloseButton.Text = "X"
            '
            'FormTabDendro
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.ClientSize = New System.Drawing.Size(520, 420)
            Me.Controls.Add(Me.CloseButton)
            Me.Controls.Add(Me.OkButton)
            Me.Controls.Add(Me.OutliersCheck)
            Me.Controls.Add(Me.LevelBox)
            Me.Controls.Add(Me.LevelLabel)
            Me.Controls.Add(Me.ViewPanel)
            Me.Controls.Add(Me.TitleLabel)
            Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
            Me.TopMost = True
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "FormTabDendro"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = ""
            Me.ViewPanel.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
    End Class

End Namespace
