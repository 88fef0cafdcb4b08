<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class LanguageForm3
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents PictEn As System.Windows.Forms.PictureBox
    Public WithEvents PictIt As System.Windows.Forms.PictureBox
    Public WithEvents PictEs As System.Windows.Forms.PictureBox
    Public WithEvents PictFr As System.Windows.Forms.PictureBox
    Public WithEvents LabLic As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents LabEn As System.Windows.Forms.Label
    Public WithEvents LabExit As System.Windows.Forms.Label
    Public WithEvents Labver As System.Windows.Forms.Label
    Public WithEvents LabEs As System.Windows.Forms.Label
    Public WithEvents LabFr As System.Windows.Forms.Label
    Public WithEvents LabIt As System.Windows.Forms.Label
    Public WithEvents Picture1 As System.Windows.Forms.Panel


    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LanguageForm3))
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictEn = New System.Windows.Forms.PictureBox()
        Me.PictIt = New System.Windows.Forms.PictureBox()
        Me.PictEs = New System.Windows.Forms.PictureBox()
        Me.PictFr = New System.Windows.Forms.PictureBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Labver = New System.Windows.Forms.Label()
        Me.LabLic = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabEn = New System.Windows.Forms.Label()
        Me.LabExit = New System.Windows.Forms.Label()
        Me.LabEs = New System.Windows.Forms.Label()
        Me.LabFr = New System.Windows.Forms.Label()
        Me.LabIt = New System.Windows.Forms.Label()
        CType(Me.PictEn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictEs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictEn
        '
        Me.PictEn.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PictEn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictEn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PictEn.Image = CType(resources.GetObject("PictEn.Image"), System.Drawing.Image)
        Me.PictEn.Location = New System.Drawing.Point(27, 246)
        Me.PictEn.Name = "PictEn"
        Me.PictEn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictEn.Size = New System.Drawing.Size(37, 25)
        Me.PictEn.TabIndex = 10
        Me.PictEn.TabStop = False
        '
        'PictIt
        '
        Me.PictIt.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PictIt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictIt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictIt.Image = CType(resources.GetObject("PictIt.Image"), System.Drawing.Image)
        Me.PictIt.Location = New System.Drawing.Point(27, 396)
        Me.PictIt.Name = "PictIt"
        Me.PictIt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictIt.Size = New System.Drawing.Size(37, 25)
        Me.PictIt.TabIndex = 3
        Me.PictIt.TabStop = False
        '
        'PictEs
        '
        Me.PictEs.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PictEs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictEs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PictEs.Image = CType(resources.GetObject("PictEs.Image"), System.Drawing.Image)
        Me.PictEs.Location = New System.Drawing.Point(27, 296)
        Me.PictEs.Name = "PictEs"
        Me.PictEs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictEs.Size = New System.Drawing.Size(37, 25)
        Me.PictEs.TabIndex = 2
        Me.PictEs.TabStop = False
        '
        'PictFr
        '
        Me.PictFr.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PictFr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictFr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictFr.Image = CType(resources.GetObject("PictFr.Image"), System.Drawing.Image)
        Me.PictFr.Location = New System.Drawing.Point(27, 346)
        Me.PictFr.Name = "PictFr"
        Me.PictFr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictFr.Size = New System.Drawing.Size(37, 25)
        Me.PictFr.TabIndex = 1
        Me.PictFr.TabStop = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BackgroundImage = CType(resources.GetObject("Picture1.BackgroundImage"), System.Drawing.Image)
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Controls.Add(Me.Labver)
        Me.Picture1.Controls.Add(Me.PictIt)
        Me.Picture1.Controls.Add(Me.PictEn)
        Me.Picture1.Controls.Add(Me.PictFr)
        Me.Picture1.Controls.Add(Me.PictEs)
        Me.Picture1.Controls.Add(Me.LabLic)
        Me.Picture1.Controls.Add(Me.Label5)
        Me.Picture1.Controls.Add(Me.Label22)
        Me.Picture1.Controls.Add(Me.Label1)
        Me.Picture1.Controls.Add(Me.LabEn)
        Me.Picture1.Controls.Add(Me.LabExit)
        Me.Picture1.Controls.Add(Me.LabEs)
        Me.Picture1.Controls.Add(Me.LabFr)
        Me.Picture1.Controls.Add(Me.LabIt)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(-1, 1)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(597, 440)
        Me.Picture1.TabIndex = 0
        Me.Picture1.TabStop = True
        '
        'Labver
        '
        Me.Labver.BackColor = System.Drawing.Color.Transparent
        Me.Labver.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labver.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labver.ForeColor = System.Drawing.Color.White
        Me.Labver.Location = New System.Drawing.Point(379, 248)
        Me.Labver.Name = "Labver"
        Me.Labver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labver.Size = New System.Drawing.Size(200, 20)
        Me.Labver.TabIndex = 8
        Me.Labver.Text = "1.3.5"
        Me.Labver.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabLic
        '
        Me.LabLic.BackColor = System.Drawing.Color.Transparent
        Me.LabLic.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabLic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabLic.Location = New System.Drawing.Point(266, 141)
        Me.LabLic.Name = "LabLic"
        Me.LabLic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabLic.Size = New System.Drawing.Size(153, 25)
        Me.LabLic.TabIndex = 14
        Me.LabLic.Text = "Curate da Laura Neri"
        Me.LabLic.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabLic.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(288, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(113, 33)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Label5"
        Me.Label5.Visible = False
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(12, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(342, 24)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "Label22"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label22.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Yellow
        Me.Label1.Location = New System.Drawing.Point(481, 296)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(140, 82)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabEn
        '
        Me.LabEn.BackColor = System.Drawing.Color.Transparent
        Me.LabEn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabEn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabEn.ForeColor = System.Drawing.Color.White
        Me.LabEn.Location = New System.Drawing.Point(71, 251)
        Me.LabEn.Name = "LabEn"
        Me.LabEn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabEn.Size = New System.Drawing.Size(89, 20)
        Me.LabEn.TabIndex = 4
        Me.LabEn.Text = "English"
        '
        'LabExit
        '
        Me.LabExit.BackColor = System.Drawing.Color.Transparent
        Me.LabExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LabExit.ForeColor = System.Drawing.Color.White
        Me.LabExit.Location = New System.Drawing.Point(510, 401)
        Me.LabExit.Name = "LabExit"
        Me.LabExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabExit.Size = New System.Drawing.Size(50, 20)
        Me.LabExit.TabIndex = 9
        Me.LabExit.Text = "Exit program"
        Me.LabExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabExit.Visible = False
        '
        'LabEs
        '
        Me.LabEs.BackColor = System.Drawing.Color.Transparent
        Me.LabEs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabEs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabEs.ForeColor = System.Drawing.Color.White
        Me.LabEs.Location = New System.Drawing.Point(71, 301)
        Me.LabEs.Name = "LabEs"
        Me.LabEs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabEs.Size = New System.Drawing.Size(89, 20)
        Me.LabEs.TabIndex = 7
        Me.LabEs.Text = "Spanish"
        '
        'LabFr
        '
        Me.LabFr.BackColor = System.Drawing.Color.Transparent
        Me.LabFr.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabFr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabFr.ForeColor = System.Drawing.Color.White
        Me.LabFr.Location = New System.Drawing.Point(71, 351)
        Me.LabFr.Name = "LabFr"
        Me.LabFr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabFr.Size = New System.Drawing.Size(89, 20)
        Me.LabFr.TabIndex = 6
        Me.LabFr.Text = "French"
        '
        'LabIt
        '
        Me.LabIt.BackColor = System.Drawing.Color.Transparent
        Me.LabIt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabIt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabIt.ForeColor = System.Drawing.Color.White
        Me.LabIt.Location = New System.Drawing.Point(71, 401)
        Me.LabIt.Name = "LabIt"
        Me.LabIt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabIt.Size = New System.Drawing.Size(113, 20)
        Me.LabIt.TabIndex = 5
        Me.LabIt.Text = "Italian"
        '
        'LanguageForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(591, 440)
        Me.Controls.Add(Me.Picture1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(136, 96)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LanguageForm3"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Choose Language"
        CType(Me.PictEn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictEs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
