Namespace GalleFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTabDemo
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTabDemo))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Istruisci = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabFilePDF = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.LabEditable = New System.Windows.Forms.Label()
        Me.Preview = New System.Windows.Forms.Label()
        Me.Dest = New System.Windows.Forms.Label()
        Me.Browse2 = New System.Windows.Forms.Button()
        Me.DestFolder = New System.Windows.Forms.TextBox()
        Me.LabFileTypes = New System.Windows.Forms.Label()
        Me.LabFile = New System.Windows.Forms.Label()
        Me.lblCorpusName = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.txtCorpusName = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblInvalid = New System.Windows.Forms.Label()
        Me.gbLang = New System.Windows.Forms.GroupBox()
        Me.lblSelectLang = New System.Windows.Forms.Label()
        Me.rbOTHER = New System.Windows.Forms.RadioButton()
        Me.rbDEU = New System.Windows.Forms.RadioButton()
        Me.rbPOR = New System.Windows.Forms.RadioButton()
        Me.rbESP = New System.Windows.Forms.RadioButton()
        Me.rbFRA = New System.Windows.Forms.RadioButton()
        Me.rbITA = New System.Windows.Forms.RadioButton()
        Me.rbENG = New System.Windows.Forms.RadioButton()
        Me.txtCorpusDetail = New System.Windows.Forms.TextBox()
        Me.Browse = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.openTxtFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.gbLang.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Istruisci
        '
        Me.Istruisci.BackColor = System.Drawing.Color.Transparent
        Me.Istruisci.Cursor = System.Windows.Forms.Cursors.Default
        Me.Istruisci.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Istruisci.ForeColor = System.Drawing.Color.Black
        Me.Istruisci.Location = New System.Drawing.Point(4, 9)
        Me.Istruisci.Name = "Istruisci"
        Me.Istruisci.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Istruisci.Size = New System.Drawing.Size(552, 21)
        Me.Istruisci.TabIndex = 11
        Me.Istruisci.Text = "IMPORTARE  STRUTTURALMENTE"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Location = New System.Drawing.Point(12, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(750, 430)
        Me.Panel1.TabIndex = 12
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(750, 430)
        Me.DataGridView1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LabFilePDF)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.LabEditable)
        Me.Panel2.Controls.Add(Me.Preview)
        Me.Panel2.Controls.Add(Me.Dest)
        Me.Panel2.Controls.Add(Me.Browse2)
        Me.Panel2.Controls.Add(Me.DestFolder)
        Me.Panel2.Controls.Add(Me.LabFileTypes)
        Me.Panel2.Controls.Add(Me.LabFile)
        Me.Panel2.Controls.Add(Me.lblCorpusName)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Controls.Add(Me.txtCorpusName)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.lblInvalid)
        Me.Panel2.Controls.Add(Me.gbLang)
        Me.Panel2.Controls.Add(Me.txtCorpusDetail)
        Me.Panel2.Controls.Add(Me.Browse)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(783, 565)
        Me.Panel2.TabIndex = 13
        '
        'LabFilePDF
        '
        Me.LabFilePDF.AutoSize = True
        Me.LabFilePDF.Location = New System.Drawing.Point(74, 55)
        Me.LabFilePDF.Name = "LabFilePDF"
        Me.LabFilePDF.Size = New System.Drawing.Size(55, 13)
        Me.LabFilePDF.TabIndex = 41
        Me.LabFilePDF.Text = ".pdf  -  "
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(574, 486)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(110, 33)
        Me.btnSave.TabIndex = 40
        Me.btnSave.Text = "Salva"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'LabEditable
        '
        Me.LabEditable.AutoSize = True
        Me.LabEditable.Location = New System.Drawing.Point(22, 90)
        Me.LabEditable.Name = "LabEditable"
        Me.LabEditable.Size = New System.Drawing.Size(52, 17)
        Me.LabEditable.TabIndex = 39
        Me.LabEditable.Text = "Editable"
        Me.LabEditable.UseCompatibleTextRendering = True
        '
        'Preview
        '
        Me.Preview.AutoSize = True
        Me.Preview.Location = New System.Drawing.Point(28, 73)
        Me.Preview.Name = "Preview"
        Me.Preview.Size = New System.Drawing.Size(48, 17)
        Me.Preview.TabIndex = 38
        Me.Preview.Text = "Preview"
        Me.Preview.UseCompatibleTextRendering = True
        '
        'Dest
        '
        Me.Dest.Location = New System.Drawing.Point(6, 427)
        Me.Dest.Name = "Dest"
        Me.Dest.Size = New System.Drawing.Size(70, 13)
        Me.Dest.TabIndex = 37
        Me.Dest.Text = "Dest. Folder"
        Me.Dest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Browse2
        '
        Me.Browse2.Location = New System.Drawing.Point(574, 423)
        Me.Browse2.Name = "Browse2"
        Me.Browse2.Size = New System.Drawing.Size(110, 22)
        Me.Browse2.TabIndex = 36
        Me.Browse2.Text = "Browse"
        Me.Browse2.UseVisualStyleBackColor = True
        '
        'DestFolder
        '
        Me.DestFolder.Enabled = False
        Me.DestFolder.Location = New System.Drawing.Point(77, 423)
        Me.DestFolder.Name = "DestFolder"
        Me.DestFolder.Size = New System.Drawing.Size(462, 20)
        Me.DestFolder.TabIndex = 35
        '
        'LabFileTypes
        '
        Me.LabFileTypes.AutoSize = True
        Me.LabFileTypes.Location = New System.Drawing.Point(74, 35)
        Me.LabFileTypes.Name = "LabFileTypes"
        Me.LabFileTypes.Size = New System.Drawing.Size(55, 13)
        Me.LabFileTypes.TabIndex = 34
        Me.LabFileTypes.Text = ".pdf  -  "
        '
        'LabFile
        '
        Me.LabFile.Location = New System.Drawing.Point(31, 14)
        Me.LabFile.Name = "LabFile"
        Me.LabFile.Size = New System.Drawing.Size(45, 13)
        Me.LabFile.TabIndex = 33
        Me.LabFile.Text = "File Path"
        Me.LabFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCorpusName
        '
        Me.lblCorpusName.AutoSize = True
        Me.lblCorpusName.Location = New System.Drawing.Point(74, 378)
        Me.lblCorpusName.Name = "lblCorpusName"
        Me.lblCorpusName.Size = New System.Drawing.Size(177, 13)
        Me.lblCorpusName.TabIndex = 31
        Me.lblCorpusName.Text = "Supported file formats (txt, rtf, doc, docx)"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(574, 520)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 33)
        Me.btnOK.TabIndex = 29
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'txtCorpusName
        '
        Me.txtCorpusName.BackColor = System.Drawing.Color.White
        Me.txtCorpusName.Location = New System.Drawing.Point(77, 394)
        Me.txtCorpusName.MaxLength = 25
        Me.txtCorpusName.Name = "txtCorpusName"
        Me.txtCorpusName.Size = New System.Drawing.Size(240, 20)
        Me.txtCorpusName.TabIndex = 27
        Me.txtCorpusName.Text = "EnterCorpusName"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(574, 453)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 33)
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblInvalid
        '
        Me.lblInvalid.AutoSize = True
        Me.lblInvalid.ForeColor = System.Drawing.Color.Red
        Me.lblInvalid.Location = New System.Drawing.Point(324, 400)
        Me.lblInvalid.Name = "lblInvalid"
        Me.lblInvalid.Size = New System.Drawing.Size(98, 13)
        Me.lblInvalid.TabIndex = 32
        Me.lblInvalid.Text = "invalid characters"
        Me.lblInvalid.Visible = False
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
        Me.gbLang.Location = New System.Drawing.Point(77, 449)
        Me.gbLang.Name = "gbLang"
        Me.gbLang.Size = New System.Drawing.Size(462, 104)
        Me.gbLang.TabIndex = 30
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
        Me.lblSelectLang.Text = "Please select a language example"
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
        Me.rbPOR.Text = "POR"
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
        'txtCorpusDetail
        '
        Me.txtCorpusDetail.BackColor = System.Drawing.SystemColors.Window
        Me.txtCorpusDetail.Location = New System.Drawing.Point(77, 73)
        Me.txtCorpusDetail.Multiline = True
        Me.txtCorpusDetail.Name = "txtCorpusDetail"
        Me.txtCorpusDetail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCorpusDetail.Size = New System.Drawing.Size(607, 302)
        Me.txtCorpusDetail.TabIndex = 7
        '
        'Browse
        '
        Me.Browse.Location = New System.Drawing.Point(568, 9)
        Me.Browse.Name = "Browse"
        Me.Browse.Size = New System.Drawing.Size(116, 22)
        Me.Browse.TabIndex = 1
        Me.Browse.Text = "Browse"
        Me.Browse.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(77, 10)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(479, 20)
        Me.TextBox1.TabIndex = 0
        '
        'openTxtFileDialog
        '
        Me.openTxtFileDialog.AddExtension = False
        Me.openTxtFileDialog.FileName = "TXT_DocRich"
        Me.openTxtFileDialog.Filter = "File TXT|*.txt|RTF Format.|*.rtf|Docx Format.|*.docx|Doc Format.|*.doc"
        Me.openTxtFileDialog.Multiselect = True
        '
        'FormTabDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(783, 565)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Istruisci)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormTabDemo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form Tab Demo"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.gbLang.ResumeLayout(False)
        Me.gbLang.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Istruisci As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Browse As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Private WithEvents openTxtFileDialog As System.Windows.Forms.OpenFileDialog
    Public WithEvents txtCorpusDetail As System.Windows.Forms.TextBox
    Private WithEvents lblCorpusName As System.Windows.Forms.Label
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents txtCorpusName As System.Windows.Forms.TextBox
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents lblInvalid As System.Windows.Forms.Label
    Private WithEvents gbLang As System.Windows.Forms.GroupBox
    Private WithEvents lblSelectLang As System.Windows.Forms.Label
    Private WithEvents rbOTHER As System.Windows.Forms.RadioButton
    Private WithEvents rbDEU As System.Windows.Forms.RadioButton
    Private WithEvents rbPOR As System.Windows.Forms.RadioButton
    Private WithEvents rbESP As System.Windows.Forms.RadioButton
    Private WithEvents rbFRA As System.Windows.Forms.RadioButton
    Private WithEvents rbITA As System.Windows.Forms.RadioButton
    Private WithEvents rbENG As System.Windows.Forms.RadioButton
    Private WithEvents LabFile As System.Windows.Forms.Label
    Private WithEvents LabFileTypes As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Private WithEvents Dest As System.Windows.Forms.Label
    Friend WithEvents Browse2 As System.Windows.Forms.Button
    Friend WithEvents DestFolder As System.Windows.Forms.TextBox
    Private WithEvents Preview As System.Windows.Forms.Label
    Private WithEvents btnSave As System.Windows.Forms.Button
    Private WithEvents LabEditable As System.Windows.Forms.Label
    Private WithEvents LabFilePDF As System.Windows.Forms.Label
End Class
End Namespace
