<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsDialog2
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

    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents Annulla As System.Windows.Forms.Button
    Public WithEvents TastoAbilita As System.Windows.Forms.Button
    Public WithEvents Mess1 As System.Windows.Forms.Label
    Public WithEvents Mess2 As System.Windows.Forms.Label
    Public WithEvents Mess3 As System.Windows.Forms.Label
    Public WithEvents Mess4 As System.Windows.Forms.Label
    Friend WithEvents numBeta As System.Windows.Forms.NumericUpDown
    Friend WithEvents numAlpha As System.Windows.Forms.NumericUpDown
    Friend WithEvents numItera As System.Windows.Forms.NumericUpDown
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents NotaBeta As System.Windows.Forms.Label
    Public WithEvents NotaAlpha As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents numTopic As System.Windows.Forms.NumericUpDown

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsDialog2))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Annulla = New System.Windows.Forms.Button()
        Me.TastoAbilita = New System.Windows.Forms.Button()
        Me.Mess1 = New System.Windows.Forms.Label()
        Me.Mess2 = New System.Windows.Forms.Label()
        Me.Mess3 = New System.Windows.Forms.Label()
        Me.Mess4 = New System.Windows.Forms.Label()
        Me.numBeta = New System.Windows.Forms.NumericUpDown()
        Me.numAlpha = New System.Windows.Forms.NumericUpDown()
        Me.numItera = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NotaBeta = New System.Windows.Forms.Label()
        Me.NotaAlpha = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.numTopic = New System.Windows.Forms.NumericUpDown()
        CType(Me.numBeta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numItera, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTopic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.AliceBlue
        Me.Annulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.Annulla.Font = New System.Drawing.Font("", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.Location = New System.Drawing.Point(524, 11)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Annulla.Size = New System.Drawing.Size(37, 37)
        Me.Annulla.TabIndex = 62
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'TastoAbilita
        '
        Me.TastoAbilita.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TastoAbilita.Cursor = System.Windows.Forms.Cursors.Default
        Me.TastoAbilita.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TastoAbilita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TastoAbilita.Image = CType(resources.GetObject("TastoAbilita.Image"), System.Drawing.Image)
        Me.TastoAbilita.Location = New System.Drawing.Point(523, 56)
        Me.TastoAbilita.Name = "TastoAbilita"
        Me.TastoAbilita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TastoAbilita.Size = New System.Drawing.Size(38, 37)
        Me.TastoAbilita.TabIndex = 63
        Me.TastoAbilita.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TastoAbilita.UseVisualStyleBackColor = False
        '
        'Mess1
        '
        Me.Mess1.BackColor = System.Drawing.Color.Transparent
        Me.Mess1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Mess1.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Mess1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Mess1.Location = New System.Drawing.Point(12, 11)
        Me.Mess1.Name = "Mess1"
        Me.Mess1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Mess1.Size = New System.Drawing.Size(200, 17)
        Me.Mess1.TabIndex = 64
        Me.Mess1.Text = ""
        '
        'Mess2
        '
        Me.Mess2.BackColor = System.Drawing.Color.Transparent
        Me.Mess2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Mess2.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Mess2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Mess2.Location = New System.Drawing.Point(231, 11)
        Me.Mess2.Name = "Mess2"
        Me.Mess2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Mess2.Size = New System.Drawing.Size(200, 17)
        Me.Mess2.TabIndex = 65
        Me.Mess2.Text = ""
        '
        'Mess3
        '
        Me.Mess3.BackColor = System.Drawing.Color.Transparent
        Me.Mess3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Mess3.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Mess3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Mess3.Location = New System.Drawing.Point(12, 41)
        Me.Mess3.Name = "Mess3"
        Me.Mess3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Mess3.Size = New System.Drawing.Size(200, 17)
        Me.Mess3.TabIndex = 66
        Me.Mess3.Text = ""
        '
        'Mess4
        '
        Me.Mess4.BackColor = System.Drawing.Color.Transparent
        Me.Mess4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Mess4.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Mess4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Mess4.Location = New System.Drawing.Point(231, 41)
        Me.Mess4.Name = "Mess4"
        Me.Mess4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Mess4.Size = New System.Drawing.Size(200, 17)
        Me.Mess4.TabIndex = 67
        Me.Mess4.Text = ""
        '
        'numBeta
        '
        Me.numBeta.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numBeta.Location = New System.Drawing.Point(176, 73)
        Me.numBeta.Name = "numBeta"
        Me.numBeta.Size = New System.Drawing.Size(50, 20)
        Me.numBeta.TabIndex = 68
        Me.numBeta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numAlpha
        '
        Me.numAlpha.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numAlpha.Location = New System.Drawing.Point(286, 73)
        Me.numAlpha.Name = "numAlpha"
        Me.numAlpha.Size = New System.Drawing.Size(50, 20)
        Me.numAlpha.TabIndex = 69
        Me.numAlpha.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numItera
        '
        Me.numItera.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numItera.Location = New System.Drawing.Point(436, 73)
        Me.numItera.Name = "numItera"
        Me.numItera.Size = New System.Drawing.Size(50, 20)
        Me.numItera.TabIndex = 70
        Me.numItera.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(129, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = ""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(236, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(48, 20)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = ""
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(353, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(78, 20)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = ""
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NotaBeta
        '
        Me.NotaBeta.BackColor = System.Drawing.Color.Transparent
        Me.NotaBeta.Cursor = System.Windows.Forms.Cursors.Default
        Me.NotaBeta.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.NotaBeta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NotaBeta.Location = New System.Drawing.Point(12, 111)
        Me.NotaBeta.Name = "NotaBeta"
        Me.NotaBeta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NotaBeta.Size = New System.Drawing.Size(557, 19)
        Me.NotaBeta.TabIndex = 74
        Me.NotaBeta.Text = ""
        '
        'NotaAlpha
        '
        Me.NotaAlpha.BackColor = System.Drawing.Color.Transparent
        Me.NotaAlpha.Cursor = System.Windows.Forms.Cursors.Default
        Me.NotaAlpha.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.NotaAlpha.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NotaAlpha.Location = New System.Drawing.Point(12, 127)
        Me.NotaAlpha.Name = "NotaAlpha"
        Me.NotaAlpha.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NotaAlpha.Size = New System.Drawing.Size(549, 19)
        Me.NotaAlpha.TabIndex = 75
        Me.NotaAlpha.Text = ""
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(50, 20)
        Me.Label4.TabIndex = 77
        Me.Label4.Text = ""
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numTopic
        '
        Me.numTopic.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numTopic.Location = New System.Drawing.Point(66, 73)
        Me.numTopic.Name = "numTopic"
        Me.numTopic.Size = New System.Drawing.Size(50, 20)
        Me.numTopic.TabIndex = 76
        Me.numTopic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SettingsDialog2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(573, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.numTopic)
        Me.Controls.Add(Me.NotaAlpha)
        Me.Controls.Add(Me.NotaBeta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.numItera)
        Me.Controls.Add(Me.numAlpha)
        Me.Controls.Add(Me.numBeta)
        Me.Controls.Add(Me.Mess4)
        Me.Controls.Add(Me.Mess3)
        Me.Controls.Add(Me.Mess2)
        Me.Controls.Add(Me.Mess1)
        Me.Controls.Add(Me.TastoAbilita)
        Me.Controls.Add(Me.Annulla)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingsDialog2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.TopMost = True
        CType(Me.numBeta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numItera, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTopic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
