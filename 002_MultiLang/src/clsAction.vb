''' <summary>
''' Record for one step: its type plus the project item, language or selection it targets.
''' </summary>
Friend Class clsAction
  Public ActionType As enumActionType
  Public Pit As EnvDTE.ProjectItem
  Public Language As MyCultureInfo
  Public Selected As clsProjectItemArray
End Class
