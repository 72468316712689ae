Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection

' Property-grid attributes whose texts come from ml_string, so clsAddInSettings shows its
' categories, names and descriptions in the add-in's UI language. Each takes the string ID and
' the original text.

<AttributeUsage(AttributeTargets.All)> _
Friend NotInheritable Class ml_Category
    Inherits CategoryAttribute

    Private ReadOnly mStringID As Integer

    Public Sub New(ByVal StringID As Integer, ByVal Text As String)
        MyBase.New(Text)
        mStringID = StringID
    End Sub

    ''' <summary>
    ''' CategoryAttribute asks for the text once, on the first read of Category.
    ''' </summary>
    Protected Overrides Function GetLocalizedString(ByVal value As String) As String
        Return ml_string(mStringID, value)
    End Function
End Class

<AttributeUsage(AttributeTargets.All)> _
Friend NotInheritable Class ml_DisplayName
    Inherits DisplayNameAttribute

    Private ReadOnly mStringID As Integer

    Public Sub New(ByVal StringID As Integer, ByVal Text As String)
        MyBase.New(Text)
        mStringID = StringID
    End Sub

    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Return ml_string(mStringID, DisplayNameValue)
        End Get
    End Property
End Class

<AttributeUsage(AttributeTargets.All)> _
Friend NotInheritable Class ml_Description
    Inherits DescriptionAttribute

    Private ReadOnly mStringID As Integer

    Public Sub New(ByVal StringID As Integer, ByVal Text As String)
        MyBase.New(Text)
        mStringID = StringID
    End Sub

    Public Overrides ReadOnly Property Description() As String
        Get
            Return ml_string(mStringID, DescriptionValue)
        End Get
    End Property
End Class

''' <summary>
''' Shows each enum member by its Description (or ml_Description) text and reads it back from that
''' text. Members marked Browsable(False) are not offered; where such a member is an alias of
''' another (same value), the browsable one names the value.
''' </summary>
Friend Class EnumDescConverter
    Inherits EnumConverter

    Public Sub New(ByVal EnumType As Type)
        MyBase.New(EnumType)
    End Sub

    Private Function BrowsableFields() As List(Of FieldInfo)
        Dim Fields As New List(Of FieldInfo)
        For Each fi As FieldInfo In EnumType.GetFields(BindingFlags.Public Or BindingFlags.Static)
            Dim ba As BrowsableAttribute = CType(Attribute.GetCustomAttribute(fi, GetType(BrowsableAttribute)), BrowsableAttribute)
            If ba Is Nothing OrElse ba.Browsable Then Fields.Add(fi)
        Next
        Return Fields
    End Function

    Private Shared Function FieldText(ByVal fi As FieldInfo) As String
        Dim da As DescriptionAttribute = CType(Attribute.GetCustomAttribute(fi, GetType(DescriptionAttribute)), DescriptionAttribute)
        If da Is Nothing Then Return fi.Name
        Return da.Description
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is GetType(String) AndAlso value IsNot Nothing AndAlso value.GetType() Is EnumType Then
            For Each fi As FieldInfo In BrowsableFields()
                If fi.GetValue(Nothing).Equals(value) Then Return FieldText(fi)
            Next
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
        Dim Text As String = TryCast(value, String)
        If Text IsNot Nothing Then
            For Each fi As FieldInfo In BrowsableFields()
                If FieldText(fi) = Text Then Return fi.GetValue(Nothing)
            Next
        End If
        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        Dim Values As New ArrayList
        For Each fi As FieldInfo In BrowsableFields()
            Values.Add(fi.GetValue(Nothing))
        Next
        Return New StandardValuesCollection(Values)
    End Function
End Class
