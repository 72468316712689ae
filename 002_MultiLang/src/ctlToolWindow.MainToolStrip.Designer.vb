Partial Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents tsMain As ToolStrip
    Friend WithEvents tsbAddLanguage As ToolStripButton
End Class
