Imports System.ComponentModel
Imports System.Globalization

''' <summary>
''' Language picker of the add and change language dialogs and of the new project wizard: every
''' culture of the system except the invariant one, sorted by display name. CultureChanged fires
''' when another culture gets selected; a double click on a culture raises the control's DoubleClick.
''' </summary>
Friend Class ctlLanguageList2
    Inherits UserControl

    Private WithEvents lbCultures As New ListBox
    Private mSelectedMyCulture As MyCultureInfo

    Public Event CultureChanged(ByVal sender As ctlLanguageList2, ByVal e As EventArgs)

    Public Sub New()
        Dim Cultures As New List(Of CultureInfo)
        For Each ci As CultureInfo In CultureInfo.GetCultures(CultureTypes.AllCultures)
            If ci.Name <> "" Then Cultures.Add(ci)
        Next
        Cultures.Sort(New CultureDisplayNameComparer)
        lbCultures.Dock = DockStyle.Fill
        lbCultures.IntegralHeight = False
        lbCultures.FormattingEnabled = True
        lbCultures.Items.AddRange(Cultures.ToArray)
        Controls.Add(lbCultures)
    End Sub

    ''' <summary>
    ''' IETF tag of the selected culture, "" with none. Setting an unknown tag clears the selection.
    ''' </summary>
    Public Property SelectedIetfTag() As String
        Get
            Dim ci As CultureInfo = TryCast(lbCultures.SelectedItem, CultureInfo)
            Return If(ci Is Nothing, "", ci.Name)
        End Get
        Set(ByVal value As String)
            Dim Index As Integer = -1
            For i As Integer = 0 To lbCultures.Items.Count - 1
                If String.Equals(CType(lbCultures.Items(i), CultureInfo).Name, value, StringComparison.OrdinalIgnoreCase) Then
                    Index = i
                    Exit For
                End If
            Next
            lbCultures.SelectedIndex = Index
        End Set
    End Property

    ''' <summary>
    ''' The selected culture, or Nothing. The same object is returned until the selection changes,
    ''' so what a CultureChanged handler sets on it is still there when the dialog reads it on OK.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SelectedMyCulture() As MyCultureInfo
        Get
            Dim ci As CultureInfo = TryCast(lbCultures.SelectedItem, CultureInfo)
            If ci Is Nothing Then Return Nothing
            If mSelectedMyCulture Is Nothing OrElse mSelectedMyCulture.CultureInfo IsNot ci Then
                mSelectedMyCulture = New MyCultureInfo(ci)
            End If
            Return mSelectedMyCulture
        End Get
    End Property

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Scrolls the preset culture into view.
        If lbCultures.SelectedIndex > 0 Then lbCultures.TopIndex = lbCultures.SelectedIndex - 1
        MyBase.OnLoad(e)
    End Sub

    Private Sub lbCultures_Format(ByVal sender As Object, ByVal e As ListControlConvertEventArgs) Handles lbCultures.Format
        Dim ci As CultureInfo = CType(e.ListItem, CultureInfo)
        e.Value = ci.DisplayName & " [" & ci.Name & "]"
    End Sub

    Private Sub lbCultures_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbCultures.SelectedIndexChanged
        ' No event for a cleared selection: the handlers read SelectedMyCulture without a check.
        If lbCultures.SelectedItem IsNot Nothing Then RaiseEvent CultureChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub lbCultures_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lbCultures.MouseDoubleClick
        If lbCultures.IndexFromPoint(e.Location) >= 0 Then OnDoubleClick(EventArgs.Empty)
    End Sub

End Class
