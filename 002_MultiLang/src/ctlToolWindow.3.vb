Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

End Class
