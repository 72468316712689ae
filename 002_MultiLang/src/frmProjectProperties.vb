Imports System.ComponentModel

''' <summary>
''' Dialog hosting ctlProjectProperties for one project. The control's bindings write into the
''' project while the user edits; Cancel puts the values back that the project had before.
''' </summary>
Friend Class frmProjectProperties

    Public Sub New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' The snapshot is taken before Init and ShowDialog, so it holds the project's values from
    ''' before any edit.
    ''' </summary>
    Public Function ShowProjectProperties(ByVal MLProject As clsProject) As DialogResult
        ' The values of the writable project properties the control is bound to.
        Dim Saved As New Dictionary(Of PropertyDescriptor, Object)
        Dim Props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(MLProject)
        CollectBoundProperties(ctlProperties, Props, MLProject, Saved)

        ctlProperties.Init(MLProject)
        lblProject.Text = MLProject.ProjectName
        Dim Result As DialogResult = ShowDialog()
        ' Any result but OK, closing the window included, writes each saved value back through its
        ' descriptor. On OK the values the bindings already wrote are kept.
        If Result <> DialogResult.OK Then
            For Each kv As KeyValuePair(Of PropertyDescriptor, Object) In Saved
                kv.Key.SetValue(MLProject, kv.Value)
            Next
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Walks the whole control tree depth first. A property bound by several controls is stored
    ''' once, with the value read at its first binding.
    ''' </summary>
    Private Shared Sub CollectBoundProperties(ByVal Ctl As Control, ByVal Props As PropertyDescriptorCollection, ByVal MLProject As clsProject, ByVal Saved As Dictionary(Of PropertyDescriptor, Object))
        For Each b As Binding In Ctl.DataBindings
            ' Matched by exact field name. A binding whose field is not a property of the project,
            ' or is read-only, is not saved.
            Dim pd As PropertyDescriptor = Props.Find(b.BindingMemberInfo.BindingField, False)
            If pd IsNot Nothing AndAlso Not pd.IsReadOnly AndAlso Not Saved.ContainsKey(pd) Then Saved.Add(pd, pd.GetValue(MLProject))
        Next
        For Each Child As Control In Ctl.Controls
            CollectBoundProperties(Child, Props, MLProject, Saved)
        Next
    End Sub

    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(2308, "Project Properties")
        btOK.Text = ml_string(40, "OK")
        btCancel.Text = ml_string(43, "Cancel")
    End Sub

    Private Sub frmProjectProperties_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
