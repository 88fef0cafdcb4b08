Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LanguageForm2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents ConfirmButton As System.Windows.Forms.Button
    Public WithEvents RadioOption4 As System.Windows.Forms.RadioButton
    Public WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents ExitButton As System.Windows.Forms.Button
    Public WithEvents RadioOption3 As System.Windows.Forms.RadioButton
    Public WithEvents RadioOption2 As System.Windows.Forms.RadioButton
    Public WithEvents RadioOption1 As System.Windows.Forms.RadioButton
    Public WithEvents Lang04Label As System.Windows.Forms.Label
    Public WithEvents Lang03Label As System.Windows.Forms.Label
    Public WithEvents Lang02Label As System.Windows.Forms.Label
    Public WithEvents Lang01Label As System.Windows.Forms.Label
    Public WithEvents MessageLabel As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.RadioOption4 = New System.Windows.Forms.RadioButton()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.RadioOption3 = New System.Windows.Forms.RadioButton()
        Me.RadioOption2 = New System.Windows.Forms.RadioButton()
        Me.RadioOption1 = New System.Windows.Forms.RadioButton()
        Me.Lang04Label = New System.Windows.Forms.Label()
        Me.Lang03Label = New System.Windows.Forms.Label()
        Me.Lang02Label = New System.Windows.Forms.Label()
        Me.Lang01Label = New System.Windows.Forms.Label()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ConfirmButton
        '
        Me.ConfirmButton.BackColor = System.Drawing.SystemColors.Control
        Me.ConfirmButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ConfirmButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConfirmButton.Location = New System.Drawing.Point(275, 71)
        Me.ConfirmButton.Name = "Puls2"
        Me.ConfirmButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ConfirmButton.Size = New System.Drawing.Size(113, 24)
        Me.ConfirmButton.TabIndex = 20
        Me.ConfirmButton.Text = "Exit"
        Me.ConfirmButton.UseVisualStyleBackColor = False
        '
        'RadioOption4
        '
        Me.RadioOption4.BackColor = System.Drawing.SystemColors.Control
        Me.RadioOption4.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioOption4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioOption4.Location = New System.Drawing.Point(222, 35)
        Me.RadioOption4.Name = "_CmdGr_3"
        Me.RadioOption4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioOption4.Size = New System.Drawing.Size(13, 13)
        Me.RadioOption4.TabIndex = 19
        Me.RadioOption4.TabStop = True
        Me.RadioOption4.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExitButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExitButton.Location = New System.Drawing.Point(17, 71)
        Me.ExitButton.Name = "Puls3"
        Me.ExitButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ExitButton.Size = New System.Drawing.Size(113, 24)
        Me.ExitButton.TabIndex = 21
        Me.ExitButton.Text = "Others"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'RadioOption3
        '
        Me.RadioOption3.BackColor = System.Drawing.SystemColors.Control
        Me.RadioOption3.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioOption3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioOption3.Location = New System.Drawing.Point(155, 35)
        Me.RadioOption3.Name = "_CmdGr_2"
        Me.RadioOption3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioOption3.Size = New System.Drawing.Size(13, 13)
        Me.RadioOption3.TabIndex = 18
        Me.RadioOption3.TabStop = True
        Me.RadioOption3.UseVisualStyleBackColor = False
        '
        'RadioOption2
        '
        Me.RadioOption2.BackColor = System.Drawing.SystemColors.Control
        Me.RadioOption2.Checked = True
        Me.RadioOption2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioOption2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioOption2.Location = New System.Drawing.Point(88, 35)
        Me.RadioOption2.Name = "_CmdGr_1"
        Me.RadioOption2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioOption2.Size = New System.Drawing.Size(13, 13)
        Me.RadioOption2.TabIndex = 17
        Me.RadioOption2.TabStop = True
        Me.RadioOption2.UseVisualStyleBackColor = False
        '
        'RadioOption1
        '
        Me.RadioOption1.BackColor = System.Drawing.SystemColors.Control
        Me.RadioOption1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioOption1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioOption1.Location = New System.Drawing.Point(22, 35)
        Me.RadioOption1.Name = "_CmdGr_0"
        Me.RadioOption1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioOption1.Size = New System.Drawing.Size(13, 13)
        Me.RadioOption1.TabIndex = 16
        Me.RadioOption1.TabStop = True
        Me.RadioOption1.UseVisualStyleBackColor = False
        '
        'Lang04Label
        '
        Me.Lang04Label.BackColor = System.Drawing.Color.Transparent
        Me.Lang04Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lang04Label.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lang04Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lang04Label.Location = New System.Drawing.Point(239, 34)
        Me.Lang04Label.Name = "LANG04"
        Me.Lang04Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lang04Label.Size = New System.Drawing.Size(33, 17)
        Me.Lang04Label.TabIndex = 15
        Me.Lang04Label.Text = "ITA"
        Me.Lang04Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Lang03Label
        '
        Me.Lang03Label.BackColor = System.Drawing.Color.Transparent
        Me.Lang03Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lang03Label.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lang03Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lang03Label.Location = New System.Drawing.Point(170, 34)
        Me.Lang03Label.Name = "LANG03"
        Me.Lang03Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lang03Label.Size = New System.Drawing.Size(33, 17)
        Me.Lang03Label.TabIndex = 14
        Me.Lang03Label.Text = "FRA"
        Me.Lang03Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Lang02Label
        '
        Me.Lang02Label.BackColor = System.Drawing.Color.Transparent
        Me.Lang02Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lang02Label.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lang02Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lang02Label.Location = New System.Drawing.Point(106, 34)
        Me.Lang02Label.Name = "LANG02"
        Me.Lang02Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lang02Label.Size = New System.Drawing.Size(36, 17)
        Me.Lang02Label.TabIndex = 13
        Me.Lang02Label.Text = "ESP"
        Me.Lang02Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Lang01Label
        '
        Me.Lang01Label.BackColor = System.Drawing.Color.Transparent
        Me.Lang01Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lang01Label.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lang01Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lang01Label.Location = New System.Drawing.Point(34, 34)
        Me.Lang01Label.Name = "LANG01"
        Me.Lang01Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lang01Label.Size = New System.Drawing.Size(33, 17)
        Me.Lang01Label.TabIndex = 12
        Me.Lang01Label.Text = "ENG"
        Me.Lang01Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.MessageLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MessageLabel.Location = New System.Drawing.Point(20, 6)
        Me.MessageLabel.Name = "Mess2"
        Me.MessageLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MessageLabel.Size = New System.Drawing.Size(369, 17)
        Me.MessageLabel.TabIndex = 11
        Me.MessageLabel.Text = "Write the name of others national language for you listed words"
        Me.MessageLabel.Visible = False
        '
        'LanguageForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(407, 100)
        Me.ControlBox = False
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.RadioOption4)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.RadioOption3)
        Me.Controls.Add(Me.RadioOption2)
        Me.Controls.Add(Me.RadioOption1)
        Me.Controls.Add(Me.Lang04Label)
        Me.Controls.Add(Me.Lang03Label)
        Me.Controls.Add(Me.Lang02Label)
        Me.Controls.Add(Me.Lang01Label)
        Me.Controls.Add(Me.MessageLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Lingua"
        Me.Text = "Language selection"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
