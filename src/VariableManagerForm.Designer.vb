Partial Public NotInheritable Class VariableManagerForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VariableManagerForm))
        Me.pnlExcelVars = New System.Windows.Forms.Panel()
        Me.pnlVars = New System.Windows.Forms.Panel()
        Me.lbVarsManager = New System.Windows.Forms.ListBox()
        Me.lblVarHead = New System.Windows.Forms.Label()
        Me.pnlModes = New System.Windows.Forms.Panel()
        Me.lbModesManager = New System.Windows.Forms.ListBox()
        Me.lblModesHead = New System.Windows.Forms.Label()
        Me.pnlAddVar = New System.Windows.Forms.Panel()
        Me.btnDelVar = New System.Windows.Forms.Button()
        Me.lblAddVar = New System.Windows.Forms.Label()
        Me.btnAddVar = New System.Windows.Forms.Button()
        Me.txtAddVar = New System.Windows.Forms.TextBox()
        Me.pnlAddMode = New System.Windows.Forms.Panel()
        Me.btnDelMode = New System.Windows.Forms.Button()
        Me.lblAddMode = New System.Windows.Forms.Label()
        Me.btnAddMode = New System.Windows.Forms.Button()
        Me.txtAddMode = New System.Windows.Forms.TextBox()
        Me.pnlSelCol = New System.Windows.Forms.Panel()
        Me.lblLegendItemsNew = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label6 = New System.Windows.Forms.Label()
        Me.lblLegendItemsExist = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.lblEdit = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.btnSaveScheme = New System.Windows.Forms.Button()
        Me.btnLoadVarFromCorpus = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.picTop = New System.Windows.Forms.PictureBox()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.HelpPicture = New System.Windows.Forms.PictureBox()
        Me.btnCancelChanges = New System.Windows.Forms.Button()
        Me.btnApplyChanges = New System.Windows.Forms.Button()
        Me.toolTipVar = New System.Windows.Forms.ToolTip(Me.components)
        Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pnlExcelVars.SuspendLayout()
        Me.pnlVars.SuspendLayout()
        Me.pnlModes.SuspendLayout()
        Me.pnlAddVar.SuspendLayout()
        Me.pnlAddMode.SuspendLayout()
        Me.pnlSelCol.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlExcelVars
        '
        Me.pnlExcelVars.BackColor = System.Drawing.SystemColors.Window
        Me.pnlExcelVars.Controls.Add(Me.pnlVars)
        Me.pnlExcelVars.Controls.Add(Me.pnlModes)
        Me.pnlExcelVars.Controls.Add(Me.pnlAddVar)
        Me.pnlExcelVars.Controls.Add(Me.pnlSelCol)
        Me.pnlExcelVars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExcelVars.Location = New System.Drawing.Point(0, 129)
        Me.pnlExcelVars.Name = "pnlExcelVars"
        Me.pnlExcelVars.Size = New System.Drawing.Size(374, 269)
        Me.pnlExcelVars.TabIndex = 4
        '
        'pnlVars
        '
        Me.pnlVars.Controls.Add(Me.lbVarsManager)
        Me.pnlVars.Controls.Add(Me.lblVarHead)
        Me.pnlVars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVars.Location = New System.Drawing.Point(0, 31)
        Me.pnlVars.Name = "pnlVars"
        Me.pnlVars.Size = New System.Drawing.Size(185, 190)
        Me.pnlVars.TabIndex = 4
        '
        'lbVarsManager
        '
        Me.lbVarsManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbVarsManager.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbVarsManager.FormattingEnabled = True
        Me.lbVarsManager.Location = New System.Drawing.Point(0, 16)
        Me.lbVarsManager.Name = "lbVarsManager"
        Me.lbVarsManager.Size = New System.Drawing.Size(185, 174)
        Me.lbVarsManager.TabIndex = 1
        '
        'lblVarHead
        '
        Me.lblVarHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblVarHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVarHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVarHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVarHead.ForeColor = System.Drawing.Color.Moccasin
        Me.lblVarHead.Location = New System.Drawing.Point(0, 0)
        Me.lblVarHead.Name = "lblVarHead"
        Me.lblVarHead.Size = New System.Drawing.Size(185, 16)
        Me.lblVarHead.TabIndex = 4
        Me.lblVarHead.Text = "Variable"
        Me.lblVarHead.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlModes
        '
        Me.pnlModes.Controls.Add(Me.lbModesManager)
        Me.pnlModes.Controls.Add(Me.lblModesHead)
        Me.pnlModes.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlModes.Location = New System.Drawing.Point(185, 31)
        Me.pnlModes.Name = "pnlModes"
        Me.pnlModes.Size = New System.Drawing.Size(189, 190)
        Me.pnlModes.TabIndex = 5
        '
        'lbModesManager
        '
        Me.lbModesManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbModesManager.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lbModesManager.FormattingEnabled = True
        Me.lbModesManager.Location = New System.Drawing.Point(0, 16)
        Me.lbModesManager.Name = "lbModesManager"
        Me.lbModesManager.Size = New System.Drawing.Size(189, 174)
        Me.lbModesManager.TabIndex = 2
        '
        'lblModesHead
        '
        Me.lblModesHead.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblModesHead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModesHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblModesHead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModesHead.ForeColor = System.Drawing.Color.Moccasin
        Me.lblModesHead.Location = New System.Drawing.Point(0, 0)
        Me.lblModesHead.Name = "lblModesHead"
        Me.lblModesHead.Size = New System.Drawing.Size(189, 16)
        Me.lblModesHead.TabIndex = 5
        Me.lblModesHead.Text = "Categories"
        Me.lblModesHead.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlAddVar
        '
        Me.pnlAddVar.BackColor = System.Drawing.Color.Moccasin
        Me.pnlAddVar.Controls.Add(Me.btnDelVar)
        Me.pnlAddVar.Controls.Add(Me.lblAddVar)
        Me.pnlAddVar.Controls.Add(Me.btnAddVar)
        Me.pnlAddVar.Controls.Add(Me.txtAddVar)
        Me.pnlAddVar.Controls.Add(Me.pnlAddMode)
        Me.pnlAddVar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAddVar.Location = New System.Drawing.Point(0, 221)
        Me.pnlAddVar.Name = "pnlAddVar"
        Me.pnlAddVar.Size = New System.Drawing.Size(374, 48)
        Me.pnlAddVar.TabIndex = 3
        '
        'btnDelVar
        '
        Me.btnDelVar.Image = CType(resources.GetObject("btnDelVar.Image"), System.Drawing.Image)
        Me.btnDelVar.Location = New System.Drawing.Point(137, 16)
        Me.btnDelVar.Name = "btnDelVar"
        Me.btnDelVar.Size = New System.Drawing.Size(26, 26)
        Me.btnDelVar.TabIndex = 7
        Me.toolTipVar.SetToolTip(Me.btnDelVar, "Delete selected variable/action/property")
        Me.btnDelVar.UseVisualStyleBackColor = True
        Me.btnDelVar.Visible = False
        '
        'lblAddVar
        '
        Me.lblAddVar.AutoSize = True
        Me.lblAddVar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddVar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAddVar.Location = New System.Drawing.Point(0, 2)
        Me.lblAddVar.Name = "lblAddVar"
        Me.lblAddVar.Size = New System.Drawing.Size(155, 15)
        Me.lblAddVar.TabIndex = 3
        Me.lblAddVar.Text = "add variable"
        '
        'btnAddVar
        '
        Me.btnAddVar.Image = CType(resources.GetObject("btnAddVar.Image"), System.Drawing.Image)
        Me.btnAddVar.Location = New System.Drawing.Point(105, 16)
        Me.btnAddVar.Name = "btnAddVar"
        Me.btnAddVar.Size = New System.Drawing.Size(26, 26)
        Me.btnAddVar.TabIndex = 2
        Me.toolTipVar.SetToolTip(Me.btnAddVar, "Add new variable")
        Me.btnAddVar.UseVisualStyleBackColor = True
        '
        'txtAddVar
        '
        Me.txtAddVar.Location = New System.Drawing.Point(3, 19)
        Me.txtAddVar.MaxLength = 15
        Me.txtAddVar.Name = "txtAddVar"
        Me.txtAddVar.Size = New System.Drawing.Size(103, 20)
        Me.txtAddVar.TabIndex = 1
        '
        'pnlAddMode
        '
        Me.pnlAddMode.Controls.Add(Me.btnDelMode)
        Me.pnlAddMode.Controls.Add(Me.lblAddMode)
        Me.pnlAddMode.Controls.Add(Me.btnAddMode)
        Me.pnlAddMode.Controls.Add(Me.txtAddMode)
        Me.pnlAddMode.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAddMode.Location = New System.Drawing.Point(185, 0)
        Me.pnlAddMode.Name = "pnlAddMode"
        Me.pnlAddMode.Size = New System.Drawing.Size(189, 48)
        Me.pnlAddMode.TabIndex = 0
        Me.pnlAddMode.Visible = False
        '
        'btnDelMode
        '
        Me.btnDelMode.Image = CType(resources.GetObject("btnDelMode.Image"), System.Drawing.Image)
        Me.btnDelMode.Location = New System.Drawing.Point(137, 16)
        Me.btnDelMode.Name = "btnDelMode"
        Me.btnDelMode.Size = New System.Drawing.Size(26, 26)
        Me.btnDelMode.TabIndex = 6
        Me.toolTipVar.SetToolTip(Me.btnDelMode, "Delete selected category/mode")
        Me.btnDelMode.UseVisualStyleBackColor = True
        '
        'lblAddMode
        '
        Me.lblAddMode.AutoSize = True
        Me.lblAddMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblAddMode.Location = New System.Drawing.Point(3, 2)
        Me.lblAddMode.Name = "lblAddMode"
        Me.lblAddMode.Size = New System.Drawing.Size(140, 15)
        Me.lblAddMode.TabIndex = 5
        Me.lblAddMode.Text = "add category/mode"
        '
        'btnAddMode
        '
        Me.btnAddMode.Image = CType(resources.GetObject("btnAddMode.Image"), System.Drawing.Image)
        Me.btnAddMode.Location = New System.Drawing.Point(105, 16)
        Me.btnAddMode.Name = "btnAddMode"
        Me.btnAddMode.Size = New System.Drawing.Size(26, 26)
        Me.btnAddMode.TabIndex = 4
        Me.toolTipVar.SetToolTip(Me.btnAddMode, "Add new mode")
        Me.btnAddMode.UseVisualStyleBackColor = True
        '
        'txtAddMode
        '
        Me.txtAddMode.Location = New System.Drawing.Point(3, 19)
        Me.txtAddMode.MaxLength = 15
        Me.txtAddMode.Name = "txtAddMode"
        Me.txtAddMode.Size = New System.Drawing.Size(103, 20)
        Me.txtAddMode.TabIndex = 3
        '
        'pnlSelCol
        '
        Me.pnlSelCol.Controls.Add(Me.lblLegendItemsNew)
        Me.pnlSelCol.Controls.Add(Me.label5)
        Me.pnlSelCol.Controls.Add(Me.label6)
        Me.pnlSelCol.Controls.Add(Me.lblLegendItemsExist)
        Me.pnlSelCol.Controls.Add(Me.label2)
        Me.pnlSelCol.Controls.Add(Me.label1)
        Me.pnlSelCol.Controls.Add(Me.lblEdit)
        Me.pnlSelCol.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSelCol.Location = New System.Drawing.Point(0, 0)
        Me.pnlSelCol.Name = "pnlSelCol"
        Me.pnlSelCol.Size = New System.Drawing.Size(374, 31)
        Me.pnlSelCol.TabIndex = 0
        '
        'lblLegendItemsNew
        '
        Me.lblLegendItemsNew.AutoSize = True
        Me.lblLegendItemsNew.BackColor = System.Drawing.Color.Moccasin
        Me.lblLegendItemsNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLegendItemsNew.Location = New System.Drawing.Point(284, 10)
        Me.lblLegendItemsNew.Name = "lblLegendItemsNew"
        Me.lblLegendItemsNew.Size = New System.Drawing.Size(57, 13)
        Me.lblLegendItemsNew.TabIndex = 7
        Me.lblLegendItemsNew.Text = "<- new items"
        '
        'label5
        '
        Me.label5.BackColor = System.Drawing.Color.Orange
        Me.label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.label5.Location = New System.Drawing.Point(273, 4)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(10, 23)
        Me.label5.TabIndex = 6
        '
        'label6
        '
        Me.label6.BackColor = System.Drawing.Color.Yellow
        Me.label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.label6.Location = New System.Drawing.Point(264, 4)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(10, 23)
        Me.label6.TabIndex = 5
        '
        'lblLegendItemsExist
        '
        Me.lblLegendItemsExist.AutoSize = True
        Me.lblLegendItemsExist.BackColor = System.Drawing.Color.Moccasin
        Me.lblLegendItemsExist.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLegendItemsExist.Location = New System.Drawing.Point(167, 10)
        Me.lblLegendItemsExist.Name = "lblLegendItemsExist"
        Me.lblLegendItemsExist.Size = New System.Drawing.Size(71, 13)
        Me.lblLegendItemsExist.TabIndex = 4
        Me.lblLegendItemsExist.Text = "<- existent"
        '
        'label2
        '
        Me.label2.BackColor = System.Drawing.Color.Gray
        Me.label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.label2.Location = New System.Drawing.Point(156, 4)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(10, 23)
        Me.label2.TabIndex = 3
        '
        'label1
        '
        Me.label1.BackColor = System.Drawing.Color.White
        Me.label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.label1.Location = New System.Drawing.Point(147, 4)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(10, 23)
        Me.label1.TabIndex = 2
        '
        'lblEdit
        '
        Me.lblEdit.BackColor = System.Drawing.Color.Moccasin
        Me.lblEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEdit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblEdit.Location = New System.Drawing.Point(0, 0)
        Me.lblEdit.Name = "lblEdit"
        Me.lblEdit.Size = New System.Drawing.Size(374, 31)
        Me.lblEdit.TabIndex = 1
        Me.lblEdit.Text = "manage lists:"
        Me.lblEdit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.btnSaveScheme)
        Me.pnlMain.Controls.Add(Me.btnLoadVarFromCorpus)
        Me.pnlMain.Controls.Add(Me.pnlTop)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(374, 129)
        Me.pnlMain.TabIndex = 5
        '
        'btnSaveScheme
        '
        Me.btnSaveScheme.Image = CType(resources.GetObject("btnSaveScheme.Image"), System.Drawing.Image)
        Me.btnSaveScheme.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSaveScheme.Location = New System.Drawing.Point(202, 73)
        Me.btnSaveScheme.Name = "btnSaveScheme"
        Me.btnSaveScheme.Size = New System.Drawing.Size(169, 53)
        Me.btnSaveScheme.TabIndex = 2
        Me.btnSaveScheme.Text = "Save scheme file"
        Me.btnSaveScheme.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSaveScheme.UseVisualStyleBackColor = True
        '
        'btnLoadVarFromCorpus
        '
        Me.btnLoadVarFromCorpus.Image = CType(resources.GetObject("btnLoadVarFromCorpus.Image"), System.Drawing.Image)
        Me.btnLoadVarFromCorpus.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLoadVarFromCorpus.Location = New System.Drawing.Point(3, 73)
        Me.btnLoadVarFromCorpus.Name = "btnLoadVarFromCorpus"
        Me.btnLoadVarFromCorpus.Size = New System.Drawing.Size(169, 53)
        Me.btnLoadVarFromCorpus.TabIndex = 1
        Me.btnLoadVarFromCorpus.Text = "Load from scheme"
        Me.btnLoadVarFromCorpus.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLoadVarFromCorpus.UseVisualStyleBackColor = True
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Moccasin
        Me.pnlTop.Controls.Add(Me.picTop)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(374, 71)
        Me.pnlTop.TabIndex = 0
        '
        'picTop
        '
        Me.picTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picTop.Image = CType(resources.GetObject("picTop.Image"), System.Drawing.Image)
        Me.picTop.Location = New System.Drawing.Point(0, 0)
        Me.picTop.Name = "picTop"
        Me.picTop.Size = New System.Drawing.Size(374, 71)
        Me.picTop.TabIndex = 0
        Me.picTop.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.HelpPicture)
        Me.pnlBottom.Controls.Add(Me.btnCancelChanges)
        Me.pnlBottom.Controls.Add(Me.btnApplyChanges)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 398)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(374, 73)
        Me.pnlBottom.TabIndex = 6
        '
        'HelpPicture
        '
        Me.HelpPicture.Image = My.Resources.tick
        Me.HelpPicture.Location = New System.Drawing.Point(161, 16)
        Me.HelpPicture.Name = "HelpPicture"
        Me.HelpPicture.Size = New System.Drawing.Size(50, 50)
        Me.HelpPicture.TabIndex = 25
        Me.HelpPicture.TabStop = False
        Me.HelpPicture.Visible = False
        '
        'btnCancelChanges
        '
        Me.btnCancelChanges.Image = CType(resources.GetObject("btnCancelChanges.Image"), System.Drawing.Image)
        Me.btnCancelChanges.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancelChanges.Location = New System.Drawing.Point(234, 17)
        Me.btnCancelChanges.Name = "btnCancelChanges"
        Me.btnCancelChanges.Size = New System.Drawing.Size(92, 44)
        Me.btnCancelChanges.TabIndex = 1
        Me.btnCancelChanges.Text = "Close"
        Me.btnCancelChanges.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelChanges.UseVisualStyleBackColor = True
        '
        'btnApplyChanges
        '
        Me.btnApplyChanges.Image = CType(resources.GetObject("btnApplyChanges.Image"), System.Drawing.Image)
        Me.btnApplyChanges.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApplyChanges.Location = New System.Drawing.Point(39, 17)
        Me.btnApplyChanges.Name = "btnApplyChanges"
        Me.btnApplyChanges.Size = New System.Drawing.Size(92, 44)
        Me.btnApplyChanges.TabIndex = 0
        Me.btnApplyChanges.Text = "Apply"
        Me.btnApplyChanges.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnApplyChanges.UseVisualStyleBackColor = True
        '
        'openFileDialog1
        '
        Me.openFileDialog1.FileName = "firstVarLoad"
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.DefaultExt = "dicxml"
        Me.saveFileDialog1.Filter = "xml files|*.dicxml"
        '
        'VariableManagerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 471)
        Me.Controls.Add(Me.pnlExcelVars)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VariableManagerForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Variables record"
        Me.TopMost = True
        Me.pnlExcelVars.ResumeLayout(False)
        Me.pnlVars.ResumeLayout(False)
        Me.pnlModes.ResumeLayout(False)
        Me.pnlAddVar.ResumeLayout(False)
        Me.pnlAddVar.PerformLayout()
        Me.pnlAddMode.ResumeLayout(False)
        Me.pnlAddMode.PerformLayout()
        Me.pnlSelCol.ResumeLayout(False)
        Me.pnlSelCol.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pnlExcelVars As System.Windows.Forms.Panel
    Private WithEvents pnlVars As System.Windows.Forms.Panel
    Private WithEvents lbVarsManager As System.Windows.Forms.ListBox
    Private WithEvents lblVarHead As System.Windows.Forms.Label
    Private WithEvents pnlModes As System.Windows.Forms.Panel
    Private WithEvents lbModesManager As System.Windows.Forms.ListBox
    Private WithEvents lblModesHead As System.Windows.Forms.Label
    Private WithEvents pnlAddVar As System.Windows.Forms.Panel
    Private WithEvents lblAddVar As System.Windows.Forms.Label
    Private WithEvents btnAddVar As System.Windows.Forms.Button
    Private WithEvents txtAddVar As System.Windows.Forms.TextBox
    Private WithEvents pnlAddMode As System.Windows.Forms.Panel
    Private WithEvents lblAddMode As System.Windows.Forms.Label
    Private WithEvents btnAddMode As System.Windows.Forms.Button
    Private WithEvents txtAddMode As System.Windows.Forms.TextBox
    Private WithEvents pnlSelCol As System.Windows.Forms.Panel
    Private WithEvents lblEdit As System.Windows.Forms.Label
    Private WithEvents pnlMain As System.Windows.Forms.Panel
    Private WithEvents pnlTop As System.Windows.Forms.Panel
    Private WithEvents picTop As System.Windows.Forms.PictureBox
    Private WithEvents pnlBottom As System.Windows.Forms.Panel
    Private WithEvents btnApplyChanges As System.Windows.Forms.Button
    Private WithEvents btnCancelChanges As System.Windows.Forms.Button
    Private WithEvents btnDelVar As System.Windows.Forms.Button
    Private WithEvents btnDelMode As System.Windows.Forms.Button
    Private WithEvents lblLegendItemsNew As System.Windows.Forms.Label
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents label6 As System.Windows.Forms.Label
    Private WithEvents lblLegendItemsExist As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents toolTipVar As System.Windows.Forms.ToolTip
    Private WithEvents btnLoadVarFromCorpus As System.Windows.Forms.Button
    Private WithEvents openFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private WithEvents btnSaveScheme As System.Windows.Forms.Button
    Private WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents HelpPicture As System.Windows.Forms.PictureBox
End Class
