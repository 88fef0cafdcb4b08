Namespace GalleFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorking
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
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorking))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pbWorking = New System.Windows.Forms.ProgressBar()
        Me.lblPercentageWorking = New System.Windows.Forms.Label()
        Me.tmrWorking = New System.Windows.Forms.Timer(Me.components)
        Me.lblPercentage = New System.Windows.Forms.Label()
        Me.txtErrors = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(222, 371)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 33)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Interrompi"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pbWorking
        '
        Me.pbWorking.Location = New System.Drawing.Point(21, 342)
        Me.pbWorking.Name = "pbWorking"
        Me.pbWorking.Size = New System.Drawing.Size(268, 23)
        Me.pbWorking.TabIndex = 1
        '
        'lblPercentageWorking
        '
        Me.lblPercentageWorking.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentageWorking.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPercentageWorking.Location = New System.Drawing.Point(17, 373)
        Me.lblPercentageWorking.Name = "lblPercentageWorking"
        Me.lblPercentageWorking.Size = New System.Drawing.Size(107, 29)
        Me.lblPercentageWorking.TabIndex = 2
        '
        'tmrWorking
        '
        Me.tmrWorking.Enabled = True
        Me.tmrWorking.Interval = 200
        '
        'lblPercentage
        '
        Me.lblPercentage.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercentage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPercentage.Location = New System.Drawing.Point(114, 373)
        Me.lblPercentage.Name = "lblPercentage"
        Me.lblPercentage.Size = New System.Drawing.Size(60, 28)
        Me.lblPercentage.TabIndex = 3
        '
        'txtErrors
        '
        Me.txtErrors.ForeColor = System.Drawing.Color.Red
        Me.txtErrors.Location = New System.Drawing.Point(21, 274)
        Me.txtErrors.Multiline = True
        Me.txtErrors.Name = "txtErrors"
        Me.txtErrors.ReadOnly = True
        Me.txtErrors.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtErrors.Size = New System.Drawing.Size(268, 62)
        Me.txtErrors.TabIndex = 4
        Me.txtErrors.Visible = False
        '
        'frmWorking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(314, 416)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtErrors)
        Me.Controls.Add(Me.lblPercentage)
        Me.Controls.Add(Me.lblPercentageWorking)
        Me.Controls.Add(Me.pbWorking)
        Me.Controls.Add(Me.btnCancel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmWorking"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GalleFen "
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents pbWorking As System.Windows.Forms.ProgressBar
    Private WithEvents lblPercentageWorking As System.Windows.Forms.Label
    Private WithEvents tmrWorking As System.Windows.Forms.Timer
    Private WithEvents lblPercentage As System.Windows.Forms.Label
    Private WithEvents txtErrors As System.Windows.Forms.TextBox
End Class
End Namespace
