<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgressForm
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

    Public WithEvents TextLine1 As System.Windows.Forms.Label
    Public WithEvents TextLine2 As System.Windows.Forms.Label
    Public WithEvents TextLine3 As System.Windows.Forms.Label
    Public WithEvents Choice1 As System.Windows.Forms.Button
    Public WithEvents Choice2 As System.Windows.Forms.Button
    Public WithEvents Choice3 As System.Windows.Forms.Button
    Public WithEvents Choice4 As System.Windows.Forms.Button
    Public WithEvents OkChoice As System.Windows.Forms.Button
    Public WithEvents BusyBar As System.Windows.Forms.ProgressBar
    Public WithEvents TokensLabel As System.Windows.Forms.Label
    Public WithEvents FormsLabel As System.Windows.Forms.Label
    Public WithEvents TotalLabel As System.Windows.Forms.Label
    Public WithEvents ThresholdLabel As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextLine1 = New System.Windows.Forms.Label()
        Me.TextLine2 = New System.Windows.Forms.Label()
        Me.TextLine3 = New System.Windows.Forms.Label()
        Me.Choice1 = New System.Windows.Forms.Button()
        Me.Choice2 = New System.Windows.Forms.Button()
        Me.Choice3 = New System.Windows.Forms.Button()
        Me.Choice4 = New System.Windows.Forms.Button()
        Me.OkChoice = New System.Windows.Forms.Button()
        Me.BusyBar = New System.Windows.Forms.ProgressBar()
        Me.TokensLabel = New System.Windows.Forms.Label()
        Me.FormsLabel = New System.Windows.Forms.Label()
        Me.TotalLabel = New System.Windows.Forms.Label()
        Me.ThresholdLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextLine1
        '
        Me.TextLine1.BackColor = System.Drawing.Color.Transparent
        Me.TextLine1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TextLine1.Location = New System.Drawing.Point(12, 10)
        Me.TextLine1.Name = "TextLine1"
        Me.TextLine1.Size = New System.Drawing.Size(456, 22)
        Me.TextLine1.TabIndex = 0
        Me.TextLine1.Text = ""
        Me.TextLine1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextLine2
        '
        Me.TextLine2.BackColor = System.Drawing.Color.Transparent
        Me.TextLine2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextLine2.Location = New System.Drawing.Point(12, 34)
        Me.TextLine2.Name = "TextLine2"
        Me.TextLine2.Size = New System.Drawing.Size(456, 36)
        Me.TextLine2.TabIndex = 1
        Me.TextLine2.Text = ""
        Me.TextLine2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextLine3
        '
        Me.TextLine3.BackColor = System.Drawing.Color.Transparent
        Me.TextLine3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TextLine3.Location = New System.Drawing.Point(12, 72)
        Me.TextLine3.Name = "TextLine3"
        Me.TextLine3.Size = New System.Drawing.Size(456, 36)
        Me.TextLine3.TabIndex = 2
        Me.TextLine3.Text = ""
        Me.TextLine3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Choice1
        '
        Me.Choice1.BackColor = System.Drawing.Color.AliceBlue
        Me.Choice1.Location = New System.Drawing.Point(12, 114)
        Me.Choice1.Name = "Choice1"
        Me.Choice1.Size = New System.Drawing.Size(108, 40)
        Me.Choice1.TabIndex = 3
        Me.Choice1.Text = ""
        Me.Choice1.UseVisualStyleBackColor = False
        Me.Choice1.Visible = False
        '
        'Choice2
        '
        Me.Choice2.BackColor = System.Drawing.Color.AliceBlue
        Me.Choice2.Location = New System.Drawing.Point(128, 114)
        Me.Choice2.Name = "Choice2"
        Me.Choice2.Size = New System.Drawing.Size(108, 40)
        Me.Choice2.TabIndex = 4
        Me.Choice2.Text = ""
        Me.Choice2.UseVisualStyleBackColor = False
        Me.Choice2.Visible = False
        '
        'Choice3
        '
        Me.Choice3.BackColor = System.Drawing.Color.AliceBlue
        Me.Choice3.Location = New System.Drawing.Point(244, 114)
        Me.Choice3.Name = "Choice3"
        Me.Choice3.Size = New System.Drawing.Size(108, 40)
        Me.Choice3.TabIndex = 5
        Me.Choice3.Text = ""
        Me.Choice3.UseVisualStyleBackColor = False
        Me.Choice3.Visible = False
        '
        'Choice4
        '
        Me.Choice4.BackColor = System.Drawing.Color.AliceBlue
        Me.Choice4.Location = New System.Drawing.Point(360, 114)
        Me.Choice4.Name = "Choice4"
        Me.Choice4.Size = New System.Drawing.Size(108, 40)
        Me.Choice4.TabIndex = 6
        Me.Choice4.Text = ""
        Me.Choice4.UseVisualStyleBackColor = False
        Me.Choice4.Visible = False
        '
        'OkChoice
        '
        Me.OkChoice.BackColor = System.Drawing.Color.LightSteelBlue
        Me.OkChoice.Location = New System.Drawing.Point(200, 162)
        Me.OkChoice.Name = "OkChoice"
        Me.OkChoice.Size = New System.Drawing.Size(80, 26)
        Me.OkChoice.TabIndex = 7
        Me.OkChoice.Text = "OK"
        Me.OkChoice.UseVisualStyleBackColor = False
        Me.OkChoice.Visible = False
        '
        'BusyBar
        '
        Me.BusyBar.Location = New System.Drawing.Point(12, 196)
        Me.BusyBar.MarqueeAnimationSpeed = 30
        Me.BusyBar.Name = "BusyBar"
        Me.BusyBar.Size = New System.Drawing.Size(456, 14)
        Me.BusyBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.BusyBar.TabIndex = 8
        Me.BusyBar.Visible = False
        '
        'TokensLabel
        '
        Me.TokensLabel.BackColor = System.Drawing.Color.Transparent
        Me.TokensLabel.Location = New System.Drawing.Point(12, 216)
        Me.TokensLabel.Name = "TokensLabel"
        Me.TokensLabel.Size = New System.Drawing.Size(108, 18)
        Me.TokensLabel.TabIndex = 9
        Me.TokensLabel.Text = ""
        Me.TokensLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FormsLabel
        '
        Me.FormsLabel.BackColor = System.Drawing.Color.Transparent
        Me.FormsLabel.Location = New System.Drawing.Point(128, 216)
        Me.FormsLabel.Name = "FormsLabel"
        Me.FormsLabel.Size = New System.Drawing.Size(108, 18)
        Me.FormsLabel.TabIndex = 10
        Me.FormsLabel.Text = ""
        Me.FormsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TotalLabel
        '
        Me.TotalLabel.BackColor = System.Drawing.Color.Transparent
        Me.TotalLabel.Location = New System.Drawing.Point(244, 216)
        Me.TotalLabel.Name = "TotalLabel"
        Me.TotalLabel.Size = New System.Drawing.Size(108, 18)
        Me.TotalLabel.TabIndex = 11
        Me.TotalLabel.Text = ""
        Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ThresholdLabel
        '
        Me.ThresholdLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThresholdLabel.Location = New System.Drawing.Point(360, 216)
        Me.ThresholdLabel.Name = "ThresholdLabel"
        Me.ThresholdLabel.Size = New System.Drawing.Size(108, 18)
        Me.ThresholdLabel.TabIndex = 12
        Me.ThresholdLabel.Text = ""
        Me.ThresholdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProgressForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(480, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.ThresholdLabel)
        Me.Controls.Add(Me.TotalLabel)
        Me.Controls.Add(Me.FormsLabel)
        Me.Controls.Add(Me.TokensLabel)
        Me.Controls.Add(Me.BusyBar)
        Me.Controls.Add(Me.OkChoice)
        Me.Controls.Add(Me.Choice4)
        Me.Controls.Add(Me.Choice3)
        Me.Controls.Add(Me.Choice2)
        Me.Controls.Add(Me.Choice1)
        Me.Controls.Add(Me.TextLine3)
        Me.Controls.Add(Me.TextLine2)
        Me.Controls.Add(Me.TextLine1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProgressForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
