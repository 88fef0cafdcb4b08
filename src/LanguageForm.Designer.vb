Partial Class LanguageForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla mediante l'editor del codice.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LanguageForm))
        Me.rbENG = New System.Windows.Forms.RadioButton()
        Me.gbLang = New System.Windows.Forms.GroupBox()
        Me.lblSelectLang = New System.Windows.Forms.Label()
        Me.rbOTHER = New System.Windows.Forms.RadioButton()
        Me.rbDEU = New System.Windows.Forms.RadioButton()
        Me.rbPOR = New System.Windows.Forms.RadioButton()
        Me.rbESP = New System.Windows.Forms.RadioButton()
        Me.rbFRA = New System.Windows.Forms.RadioButton()
        Me.rbITA = New System.Windows.Forms.RadioButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtCorpusName = New System.Windows.Forms.TextBox()
        Me.lblCorpusName = New System.Windows.Forms.Label()
        Me.lblInvalid = New System.Windows.Forms.Label()
        Me.gbLang.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbENG
        '
        Me.rbENG.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbENG.Image = CType(resources.GetObject("rbENG.Image"), System.Drawing.Image)
        Me.rbENG.Location = New System.Drawing.Point(4, 17)
        Me.rbENG.Name = "rbENG"
        Me.rbENG.Size = New System.Drawing.Size(59, 77)
        Me.rbENG.TabIndex = 2
        Me.rbENG.TabStop = True
        Me.rbENG.Text = "ENG"
        Me.rbENG.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbENG.UseVisualStyleBackColor = True
        '
        'gbLang
        '
        Me.gbLang.Controls.Add(Me.lblSelectLang)
        Me.gbLang.Controls.Add(Me.rbOTHER)
        Me.gbLang.Controls.Add(Me.rbDEU)
        Me.gbLang.Controls.Add(Me.rbPOR)
        Me.gbLang.Controls.Add(Me.rbESP)
        Me.gbLang.Controls.Add(Me.rbFRA)
        Me.gbLang.Controls.Add(Me.rbITA)
        Me.gbLang.Controls.Add(Me.rbENG)
        Me.gbLang.Location = New System.Drawing.Point(12, 62)
        Me.gbLang.Name = "gbLang"
        Me.gbLang.Size = New System.Drawing.Size(462, 104)
        Me.gbLang.TabIndex = 21
        Me.gbLang.TabStop = False
        Me.gbLang.Text = "Language"
        '
        'lblSelectLang
        '
        Me.lblSelectLang.AutoSize = True
        Me.lblSelectLang.ForeColor = System.Drawing.Color.Red
        Me.lblSelectLang.Location = New System.Drawing.Point(134, 16)
        Me.lblSelectLang.Name = "lblSelectLang"
        Me.lblSelectLang.Size = New System.Drawing.Size(175, 13)
        Me.lblSelectLang.TabIndex = 27
        Me.lblSelectLang.Text = "Sorry, this version supports English"
        Me.lblSelectLang.Visible = False
        '
        'rbOTHER
        '
        Me.rbOTHER.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbOTHER.Image = CType(resources.GetObject("rbOTHER.Image"), System.Drawing.Image)
        Me.rbOTHER.Location = New System.Drawing.Point(394, 17)
        Me.rbOTHER.Name = "rbOTHER"
        Me.rbOTHER.Size = New System.Drawing.Size(59, 77)
        Me.rbOTHER.TabIndex = 26
        Me.rbOTHER.TabStop = True
        Me.rbOTHER.Text = "OTHER"
        Me.rbOTHER.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbOTHER.UseVisualStyleBackColor = True
        '
        'rbDEU
        '
        Me.rbDEU.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbDEU.Image = CType(resources.GetObject("rbDEU.Image"), System.Drawing.Image)
        Me.rbDEU.Location = New System.Drawing.Point(329, 17)
        Me.rbDEU.Name = "rbDEU"
        Me.rbDEU.Size = New System.Drawing.Size(59, 77)
        Me.rbDEU.TabIndex = 25
        Me.rbDEU.TabStop = True
        Me.rbDEU.Text = "DEU"
        Me.rbDEU.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbDEU.UseVisualStyleBackColor = True
        '
        'rbPOR
        '
        Me.rbPOR.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbPOR.Image = CType(resources.GetObject("rbPOR.Image"), System.Drawing.Image)
        Me.rbPOR.Location = New System.Drawing.Point(264, 17)
        Me.rbPOR.Name = "rbPOR"
        Me.rbPOR.Size = New System.Drawing.Size(59, 77)
        Me.rbPOR.TabIndex = 24
        Me.rbPOR.TabStop = True
        Me.rbPOR.Text = "PRT"
        Me.rbPOR.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbPOR.UseVisualStyleBackColor = True
        '
        'rbESP
        '
        Me.rbESP.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbESP.Image = CType(resources.GetObject("rbESP.Image"), System.Drawing.Image)
        Me.rbESP.Location = New System.Drawing.Point(199, 17)
        Me.rbESP.Name = "rbESP"
        Me.rbESP.Size = New System.Drawing.Size(59, 77)
        Me.rbESP.TabIndex = 23
        Me.rbESP.TabStop = True
        Me.rbESP.Text = "ESP"
        Me.rbESP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbESP.UseVisualStyleBackColor = True
        '
        'rbFRA
        '
        Me.rbFRA.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbFRA.Image = CType(resources.GetObject("rbFRA.Image"), System.Drawing.Image)
        Me.rbFRA.Location = New System.Drawing.Point(134, 17)
        Me.rbFRA.Name = "rbFRA"
        Me.rbFRA.Size = New System.Drawing.Size(59, 77)
        Me.rbFRA.TabIndex = 22
        Me.rbFRA.TabStop = True
        Me.rbFRA.Text = "FRA"
        Me.rbFRA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbFRA.UseVisualStyleBackColor = True
        '
        'rbITA
        '
        Me.rbITA.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbITA.Image = CType(resources.GetObject("rbITA.Image"), System.Drawing.Image)
        Me.rbITA.Location = New System.Drawing.Point(69, 17)
        Me.rbITA.Name = "rbITA"
        Me.rbITA.Size = New System.Drawing.Size(59, 77)
        Me.rbITA.TabIndex = 21
        Me.rbITA.TabStop = True
        Me.rbITA.Text = "ITA"
        Me.rbITA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.rbITA.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(81, 172)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 33)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(290, 172)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 33)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtCorpusName
        '
        Me.txtCorpusName.BackColor = System.Drawing.Color.White
        Me.txtCorpusName.Location = New System.Drawing.Point(12, 32)
        Me.txtCorpusName.MaxLength = 25
        Me.txtCorpusName.Name = "txtCorpusName"
        Me.txtCorpusName.Size = New System.Drawing.Size(240, 20)
        Me.txtCorpusName.TabIndex = 1
        Me.txtCorpusName.Text = "Sample_Name"
        '
        'lblCorpusName
        '
        Me.lblCorpusName.AutoSize = True
        Me.lblCorpusName.Location = New System.Drawing.Point(9, 16)
        Me.lblCorpusName.Name = "lblCorpusName"
        Me.lblCorpusName.Size = New System.Drawing.Size(177, 13)
        Me.lblCorpusName.TabIndex = 25
        Me.lblCorpusName.Text = "Write a name for your analysis"
        '
        'lblInvalid
        '
        Me.lblInvalid.AutoSize = True
        Me.lblInvalid.ForeColor = System.Drawing.Color.Red
        Me.lblInvalid.Location = New System.Drawing.Point(259, 38)
        Me.lblInvalid.Name = "lblInvalid"
        Me.lblInvalid.Size = New System.Drawing.Size(98, 13)
        Me.lblInvalid.TabIndex = 26
        Me.lblInvalid.Text = "Select a language"
        Me.lblInvalid.Visible = False
        '
        'LanguageForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(486, 212)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInvalid)
        Me.Controls.Add(Me.lblCorpusName)
        Me.Controls.Add(Me.txtCorpusName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gbLang)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LanguageForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Create corpus from a single file"
        Me.TopMost = True
        Me.gbLang.ResumeLayout(False)
        Me.gbLang.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents rbENG As System.Windows.Forms.RadioButton
    Private WithEvents gbLang As System.Windows.Forms.GroupBox
    Private WithEvents rbOTHER As System.Windows.Forms.RadioButton
    Private WithEvents rbDEU As System.Windows.Forms.RadioButton
    Private WithEvents rbPOR As System.Windows.Forms.RadioButton
    Private WithEvents rbESP As System.Windows.Forms.RadioButton
    Private WithEvents rbFRA As System.Windows.Forms.RadioButton
    Private WithEvents rbITA As System.Windows.Forms.RadioButton
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents txtCorpusName As System.Windows.Forms.TextBox
    Private WithEvents lblCorpusName As System.Windows.Forms.Label
    Private WithEvents lblInvalid As System.Windows.Forms.Label
    Private WithEvents lblSelectLang As System.Windows.Forms.Label
End Class
