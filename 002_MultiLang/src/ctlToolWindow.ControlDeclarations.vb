Imports EnvDTE
Imports TreeGridViewVirtual
Imports MultiLang.Config
Imports MultiLang.Common
Imports Google.Apis.Translate.v2.Data
Imports System.Windows.Forms

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

#Region "Control Declarations"
#End Region

End Class
