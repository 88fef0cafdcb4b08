<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class TopicPickerForm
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TopicPickerForm))
        Me.TipProvider = New System.Windows.Forms.ToolTip(Me.components)
        Me.Mess2 = New System.Windows.Forms.Label()
        Me.NotaBeta = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TastoAbilita = New System.Windows.Forms.Button()
        Me.Annulla = New System.Windows.Forms.Button()
        Me.numTopic = New System.Windows.Forms.NumericUpDown()
        CType(Me.numTopic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Mess2
        '
        Me.Mess2.BackColor = System.Drawing.Color.Transparent
        Me.Mess2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Mess2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Mess2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Mess2.Location = New System.Drawing.Point(12, 11)
        Me.Mess2.Name = "Mess2"
        Me.Mess2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Mess2.Size = New System.Drawing.Size(391, 16)
        Me.Mess2.TabIndex = 65
        Me.Mess2.Text = "BETA - NUMBER OF RESPONSE WORDS"
        '
        'NotaBeta
        '
        Me.NotaBeta.BackColor = System.Drawing.Color.Transparent
        Me.NotaBeta.Cursor = System.Windows.Forms.Cursors.Default
        Me.NotaBeta.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold)
        Me.NotaBeta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NotaBeta.Location = New System.Drawing.Point(12, 75)
        Me.NotaBeta.Name = "NotaBeta"
        Me.NotaBeta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NotaBeta.Size = New System.Drawing.Size(474, 19)
        Me.NotaBeta.TabIndex = 74
        Me.NotaBeta.Text = "The resulting graph is inspired by the prize-winning program ""ALCESTE"" by Professo" & _
    "r Max Reinert."
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(293, 20)
        Me.Label4.TabIndex = 77
        Me.Label4.Text = "Select number of response words / topic:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TastoAbilita
        '
        Me.TastoAbilita.BackColor = System.Drawing.Color.LightSteelBlue
        Me.TastoAbilita.Cursor = System.Windows.Forms.Cursors.Default
        Me.TastoAbilita.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TastoAbilita.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TastoAbilita.Image = CType(resources.GetObject("TastoAbilita.Image"), System.Drawing.Image)
        Me.TastoAbilita.Location = New System.Drawing.Point(408, 57)
        Me.TastoAbilita.Name = "TastoAbilita"
        Me.TastoAbilita.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TastoAbilita.Size = New System.Drawing.Size(38, 37)
        Me.TastoAbilita.TabIndex = 79
        Me.TastoAbilita.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TastoAbilita.UseVisualStyleBackColor = False
        '
        'Annulla
        '
        Me.Annulla.BackColor = System.Drawing.Color.AliceBlue
        Me.Annulla.Cursor = System.Windows.Forms.Cursors.Default
        Me.Annulla.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Annulla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Annulla.Image = CType(resources.GetObject("Annulla.Image"), System.Drawing.Image)
        Me.Annulla.Location = New System.Drawing.Point(409, 12)
        Me.Annulla.Name = "Annulla"
        Me.Annulla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Annulla.Size = New System.Drawing.Size(37, 37)
        Me.Annulla.TabIndex = 78
        Me.Annulla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Annulla.UseVisualStyleBackColor = False
        '
        'numTopic
        '
        Me.numTopic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numTopic.Location = New System.Drawing.Point(301, 29)
        Me.numTopic.Name = "numTopic"
        Me.numTopic.Size = New System.Drawing.Size(50, 20)
        Me.numTopic.TabIndex = 80
        Me.numTopic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TopicPickerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(455, 102)
        Me.ControlBox = False
        Me.Controls.Add(Me.numTopic)
        Me.Controls.Add(Me.TastoAbilita)
        Me.Controls.Add(Me.Annulla)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NotaBeta)
        Me.Controls.Add(Me.Mess2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TopicPickerForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ricorrenze / Collocazione relativa"
        Me.TopMost = True
        CType(Me.numTopic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public TipProvider As System.Windows.Forms.ToolTip
    Public WithEvents Mess2 As System.Windows.Forms.Label
    Public WithEvents NotaBeta As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents TastoAbilita As System.Windows.Forms.Button
    Public WithEvents Annulla As System.Windows.Forms.Button
    Friend WithEvents numTopic As System.Windows.Forms.NumericUpDown
End Class
