Partial Friend NotInheritable Class MainForm5
    Inherits System.Windows.Forms.Form

    Friend WithEvents helpMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
