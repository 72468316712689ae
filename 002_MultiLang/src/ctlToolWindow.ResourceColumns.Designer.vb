Partial Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents bwTestGoogleTranslator As System.ComponentModel.BackgroundWorker
    Friend WithEvents colHideResource As clsDgvSunMoonStarsColumn
    Friend WithEvents colNameResource As clsDgvMultiLangTreeColumn
    Friend WithEvents colStringIDResource As clsDgvStringIdColumn
    Friend WithEvents colFlagsResource As clsDvgFlagIconsColumn
End Class
