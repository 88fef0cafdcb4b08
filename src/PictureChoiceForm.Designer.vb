<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PictureChoiceForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Puls2 = New System.Windows.Forms.Button()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FirstPicture = New System.Windows.Forms.PictureBox()
        Me.SecondPicture = New System.Windows.Forms.PictureBox()
        Me.GalleryLabel = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        CType(Me.FirstPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Puls2
        '
        Me.Puls2.BackColor = System.Drawing.SystemColors.Control
        Me.Puls2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Puls2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Puls2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Puls2.Location = New System.Drawing.Point(237, 170)
        Me.Puls2.Name = "Puls2"
        Me.Puls2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Puls2.Size = New System.Drawing.Size(113, 24)
        Me.Puls2.TabIndex = 20
        Me.Puls2.Text = "Cancel"
        Me.Puls2.UseVisualStyleBackColor = False
        '
        'FirstPicture
        '
        Me.FirstPicture.BackColor = System.Drawing.Color.White
        Me.FirstPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FirstPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FirstPicture.Location = New System.Drawing.Point(47, 33)
        Me.FirstPicture.Name = "FirstPicture"
        Me.FirstPicture.Size = New System.Drawing.Size(130, 130)
        Me.FirstPicture.TabIndex = 80
        Me.FirstPicture.TabStop = False
        '
        'SecondPicture
        '
        Me.SecondPicture.BackColor = System.Drawing.Color.White
        Me.SecondPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecondPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SecondPicture.Location = New System.Drawing.Point(230, 33)
        Me.SecondPicture.Name = "SecondPicture"
        Me.SecondPicture.Size = New System.Drawing.Size(130, 130)
        Me.SecondPicture.TabIndex = 81
        Me.SecondPicture.TabStop = False
        '
        'GalleryLabel
        '
        Me.GalleryLabel.BackColor = System.Drawing.Color.Transparent
        Me.GalleryLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.GalleryLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GalleryLabel.ForeColor = System.Drawing.Color.Black
        Me.GalleryLabel.Location = New System.Drawing.Point(154, 7)
        Me.GalleryLabel.Name = "GalleryLabel"
        Me.GalleryLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GalleryLabel.Size = New System.Drawing.Size(292, 21)
        Me.GalleryLabel.TabIndex = 85
        Me.GalleryLabel.Text = "?"
        Me.GalleryLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.White
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox5.Location = New System.Drawing.Point(409, 33)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(130, 130)
        Me.PictureBox5.TabIndex = 86
        Me.PictureBox5.TabStop = False
        '
        'PictureChoiceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(573, 206)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.GalleryLabel)
        Me.Controls.Add(Me.SecondPicture)
        Me.Controls.Add(Me.FirstPicture)
        Me.Controls.Add(Me.Puls2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PictureChoiceForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " "
        Me.TopMost = True
        CType(Me.FirstPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Puls2 As System.Windows.Forms.Button
    Public WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents FirstPicture As System.Windows.Forms.PictureBox
    Friend WithEvents SecondPicture As System.Windows.Forms.PictureBox
    Public WithEvents GalleryLabel As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
End Class
