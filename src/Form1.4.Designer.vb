Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtRabattierterNettoPreisZuschlag As TextBox
    Friend WithEvents Label50 As Label
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents Label58 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents txtArbeitskostenTotal As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents txtTotalStd As TextBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents WordImportierenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btNeueLaden As Button
    Friend WithEvents LizenzSetupToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProgrammBeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents Label64 As Label
    Friend WithEvents Label63 As Label
    Friend WithEvents Label62 As Label
End Class
