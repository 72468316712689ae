Imports MSDASC
Imports System.ComponentModel
Imports System.Drawing.Design
''' <summary>
''' Property-grid editor that picks a connection string through the OLE DB Data Link dialog.
''' </summary>
Public Class clsEditConnectionString
    Inherits System.Drawing.Design.UITypeEditor

    Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        ' PromptNew starts from a blank connection, not from the current value.
        Dim oDataLinks As DataLinks = New DataLinks()
        ' This will display UI that prompts the user to choose a DB.
        Dim Db As ADODB.Connection = CType(CType(oDataLinks, IDataSourceLocator).PromptNew(), ADODB.Connection)

        ' Return if user cancel was selected.
        If Db Is Nothing Then
            ' On cancel the old value is returned unchanged, so the property is not marked
            ' modified.
            Return value
        End If

        ' Place the new connection string into value. 
        ' This will cause property to get marked as modified.
        Return Db.ConnectionString
    End Function
End Class
