Option Strict Off
Option Explicit On

Partial Public Class GlobalDatabase
    Inherits Global.System.Data.DataSet
    Implements IGlobalDatabase
    
    Partial Public Class TranslationMemoryDataTable
        Inherits Global.System.Data.TypedTableBase(Of TranslationMemoryRow)
        Implements IGdbTranslationMemory
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As GlobalDatabase = New GlobalDatabase()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "TranslationMemoryDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
        
        Private ReadOnly Property IGdbTranslationMemory_Count() As Integer Implements IGdbTranslationMemory.Count
            Get
                Return Me.Count
            End Get
        End Property
        
        Private ReadOnly Property IGdbTranslationMemory_Item(ByVal index As Integer) As IGdbTranslationMemoryRow Implements IGdbTranslationMemory.Item
            Get
                Return Me(index)
            End Get
        End Property
        
        Private ReadOnly Property IGdbTranslationMemory_Rows() As Global.System.Data.DataRowCollection Implements IGdbTranslationMemory.Rows
            Get
                Return Me.Rows
            End Get
        End Property
        
        Private Sub IGdbTranslationMemory_Clear() Implements IGdbTranslationMemory.Clear
            Me.Clear
        End Sub
        
        Private Function IGdbTranslationMemory_Select(ByVal filterExpression As String) As IGdbTranslationMemoryRow() Implements IGdbTranslationMemory.Select
            Return CType(Me.Select(filterExpression),IGdbTranslationMemoryRow())
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class LanguagesRow
        Inherits Global.System.Data.DataRow
        Implements IGdbLanguagesRow
        
        Private tableLanguages As LanguagesDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableLanguages = CType(Me.Table,LanguagesDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageID() As Integer
            Get
                Return CType(Me(Me.tableLanguages.LanguageIDColumn),Integer)
            End Get
            Set
                Me(Me.tableLanguages.LanguageIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageName() As String
            Get
                Return CType(Me(Me.tableLanguages.LanguageNameColumn),String)
            End Get
            Set
                Me(Me.tableLanguages.LanguageNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NeutralID() As Integer
            Get
                Return CType(Me(Me.tableLanguages.NeutralIDColumn),Integer)
            End Get
            Set
                Me(Me.tableLanguages.NeutralIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ColumnNumber() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableLanguages.ColumnNumberColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ColumnNumber' in table 'Languages' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLanguages.ColumnNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreferredFont() As String
            Get
                Try 
                    Return CType(Me(Me.tableLanguages.PreferredFontColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreferredFont' in table 'Languages' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLanguages.PreferredFontColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreferredSize() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableLanguages.PreferredSizeColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreferredSize' in table 'Languages' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableLanguages.PreferredSizeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IetfLanguageTag() As String
            Get
                Return CType(Me(Me.tableLanguages.IetfLanguageTagColumn),String)
            End Get
            Set
                Me(Me.tableLanguages.IetfLanguageTagColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsColumnNumberNull() As Boolean
            Return Me.IsNull(Me.tableLanguages.ColumnNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetColumnNumberNull()
            Me(Me.tableLanguages.ColumnNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreferredFontNull() As Boolean
            Return Me.IsNull(Me.tableLanguages.PreferredFontColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreferredFontNull()
            Me(Me.tableLanguages.PreferredFontColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreferredSizeNull() As Boolean
            Return Me.IsNull(Me.tableLanguages.PreferredSizeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreferredSizeNull()
            Me(Me.tableLanguages.PreferredSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralIdsRows() As GeneralIdsRow()
            If (Me.Table.ChildRelations("LanguagesGeneralIds") Is Nothing) Then
                Return New GeneralIdsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("LanguagesGeneralIds")),GeneralIdsRow())
            End If
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralTextsRows() As GeneralTextsRow()
            If (Me.Table.ChildRelations("LanguagesGeneralTexts") Is Nothing) Then
                Return New GeneralTextsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("LanguagesGeneralTexts")),GeneralTextsRow())
            End If
        End Function
        
        Private Property IGdbLanguagesRow_ColumnNumber() As Integer Implements IGdbLanguagesRow.ColumnNumber
            Get
                Return Me.ColumnNumber
            End Get
            Set
                Me.ColumnNumber = value
            End Set
        End Property
        
        Private Property IGdbLanguagesRow_IetfLanguageTag() As String Implements IGdbLanguagesRow.IetfLanguageTag
            Get
                Return Me.IetfLanguageTag
            End Get
            Set
                Me.IetfLanguageTag = value
            End Set
        End Property
        
        Private Property IGdbLanguagesRow_LanguageID() As Integer Implements IGdbLanguagesRow.LanguageID
            Get
                Return Me.LanguageID
            End Get
            Set
                Me.LanguageID = value
            End Set
        End Property
        
        Private Property IGdbLanguagesRow_LanguageName() As String Implements IGdbLanguagesRow.LanguageName
            Get
                Return Me.LanguageName
            End Get
            Set
                Me.LanguageName = value
            End Set
        End Property
        
        Private Property IGdbLanguagesRow_NeutralID() As Integer Implements IGdbLanguagesRow.NeutralID
            Get
                Return Me.NeutralID
            End Get
            Set
                Me.NeutralID = value
            End Set
        End Property
        
        Private Property IGdbLanguagesRow_PreferredFont() As String Implements IGdbLanguagesRow.PreferredFont
            Get
                Return Me.PreferredFont
            End Get
            Set
                Me.PreferredFont = value
            End Set
        End Property
        
        Private Property IGdbLanguagesRow_PreferredSize() As Integer Implements IGdbLanguagesRow.PreferredSize
            Get
                Return Me.PreferredSize
            End Get
            Set
                Me.PreferredSize = value
            End Set
        End Property
        
        Private Function IGdbLanguagesRow_IsColumnNumberNull() As Boolean Implements IGdbLanguagesRow.IsColumnNumberNull
            Return Me.IsColumnNumberNull
        End Function
        
        Private Function IGdbLanguagesRow_IsPreferredFontNull() As Boolean Implements IGdbLanguagesRow.IsPreferredFontNull
            Return Me.IsPreferredFontNull
        End Function
        
        Private Function IGdbLanguagesRow_IsPreferredSizeNull() As Boolean Implements IGdbLanguagesRow.IsPreferredSizeNull
            Return Me.IsPreferredSizeNull
        End Function
        
        Private Sub IGdbLanguagesRow_SetColumnNumberNull() Implements IGdbLanguagesRow.SetColumnNumberNull
            Me.SetColumnNumberNull
        End Sub
        
        Private Sub IGdbLanguagesRow_SetPreferredFontNull() Implements IGdbLanguagesRow.SetPreferredFontNull
            Me.SetPreferredFontNull
        End Sub
        
        Private Sub IGdbLanguagesRow_SetPreferredSizeNull() Implements IGdbLanguagesRow.SetPreferredSizeNull
            Me.SetPreferredSizeNull
        End Sub
        
        Private mSelected As Boolean = False
        
        Private Property IGdbLanguagesRow_Selected() As Boolean Implements IGdbLanguagesRow.Selected
            Get
                Return Me.Selected
            End Get
            Set
                Me.Selected = value
            End Set
        End Property
        
        Public Property Selected() As Boolean
            Get
                Return Me.mSelected
            End Get
            Set
                Me.mSelected = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class GeneralIdsRow
        Inherits Global.System.Data.DataRow
        Implements IGdbGeneralIdsRow
        
        Private tableGeneralIds As GeneralIdsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableGeneralIds = CType(Me.Table,GeneralIdsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StringID() As Integer
            Get
                Return CType(Me(Me.tableGeneralIds.StringIDColumn),Integer)
            End Get
            Set
                Me(Me.tableGeneralIds.StringIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OriginalLanguage() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGeneralIds.OriginalLanguageColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OriginalLanguage' in table 'GeneralIds' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralIds.OriginalLanguageColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguagesRow() As LanguagesRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("LanguagesGeneralIds")),LanguagesRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("LanguagesGeneralIds"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GeneralTextsNeutralRow() As GeneralTextsNeutralRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("LanguagesGeneralIds1")),GeneralTextsNeutralRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("LanguagesGeneralIds1"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOriginalLanguageNull() As Boolean
            Return Me.IsNull(Me.tableGeneralIds.OriginalLanguageColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOriginalLanguageNull()
            Me(Me.tableGeneralIds.OriginalLanguageColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralTextsRows() As GeneralTextsRow()
            If (Me.Table.ChildRelations("GeneralIdsGeneralTexts") Is Nothing) Then
                Return New GeneralTextsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("GeneralIdsGeneralTexts")),GeneralTextsRow())
            End If
        End Function
        
        Private Property IGdbGeneralIdsRow_StringID() As Integer Implements IGdbGeneralIdsRow.StringID
            Get
                Return Me.StringID
            End Get
            Set
                Me.StringID = value
            End Set
        End Property
        
        Private Property IGdbGeneralIdsRow_OriginalLanguage() As Integer Implements IGdbGeneralIdsRow.OriginalLanguage
            Get
                Return Me.OriginalLanguage
            End Get
            Set
                Me.OriginalLanguage = value
            End Set
        End Property
        
        Private Property IGdbGeneralIdsRow_GeneralTextsNeutralRow() As IGdbGeneralTextsNeutralRow Implements IGdbGeneralIdsRow.GeneralTextsNeutralRow
            Get
                Return Me.GeneralTextsNeutralRow
            End Get
            Set
                Me.GeneralTextsNeutralRow = CType(value,GeneralTextsNeutralRow)
            End Set
        End Property
        
        Private Property IGdbGeneralIdsRow_LanguagesRow() As IGdbLanguagesRow Implements IGdbGeneralIdsRow.LanguagesRow
            Get
                Return Me.LanguagesRow
            End Get
            Set
                Me.LanguagesRow = CType(value,LanguagesRow)
            End Set
        End Property
        
        Private Function IGdbGeneralIdsRow_IsOriginalLanguageNull() As Boolean Implements IGdbGeneralIdsRow.IsOriginalLanguageNull
            Return Me.IsOriginalLanguageNull
        End Function
        
        Private Sub IGdbGeneralIdsRow_SetOriginalLanguageNull() Implements IGdbGeneralIdsRow.SetOriginalLanguageNull
            Me.SetOriginalLanguageNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class GeneralTextsRow
        Inherits Global.System.Data.DataRow
        Implements IGdbGeneralTextsRow
        
        Private tableGeneralTexts As GeneralTextsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableGeneralTexts = CType(Me.Table,GeneralTextsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TextID() As Integer
            Get
                Return CType(Me(Me.tableGeneralTexts.TextIDColumn),Integer)
            End Get
            Set
                Me(Me.tableGeneralTexts.TextIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StringID() As Integer
            Get
                Return CType(Me(Me.tableGeneralTexts.StringIDColumn),Integer)
            End Get
            Set
                Me(Me.tableGeneralTexts.StringIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageID() As Integer
            Get
                Return CType(Me(Me.tableGeneralTexts.LanguageIDColumn),Integer)
            End Get
            Set
                Me(Me.tableGeneralTexts.LanguageIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageText() As String
            Get
                Return CType(Me(Me.tableGeneralTexts.LanguageTextColumn),String)
            End Get
            Set
                Me(Me.tableGeneralTexts.LanguageTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AcceleratorPosition() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGeneralTexts.AcceleratorPositionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AcceleratorPosition' in table 'GeneralTexts' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralTexts.AcceleratorPositionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreferredTranslation() As Boolean
            Get
                Return CType(Me(Me.tableGeneralTexts.PreferredTranslationColumn),Boolean)
            End Get
            Set
                Me(Me.tableGeneralTexts.PreferredTranslationColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GeneralIdsRow() As GeneralIdsRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("GeneralIdsGeneralTexts")),GeneralIdsRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("GeneralIdsGeneralTexts"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguagesRow() As LanguagesRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("LanguagesGeneralTexts")),LanguagesRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("LanguagesGeneralTexts"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GeneralTextsNeutralRow() As GeneralTextsNeutralRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("LanguagesGeneralTexts1")),GeneralTextsNeutralRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("LanguagesGeneralTexts1"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAcceleratorPositionNull() As Boolean
            Return Me.IsNull(Me.tableGeneralTexts.AcceleratorPositionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAcceleratorPositionNull()
            Me(Me.tableGeneralTexts.AcceleratorPositionColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetWordMapRows() As WordMapRow()
            If (Me.Table.ChildRelations("FK_WordMap_GeneralTexts") Is Nothing) Then
                Return New WordMapRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_WordMap_GeneralTexts")),WordMapRow())
            End If
        End Function
        
        Public Sub DeleteMe()
            Dim Con As System.Data.OleDb.OleDbConnection = CType(gdb, GlobalDatabase).mConnection
            
            Using cmd As New System.Data.OleDb.OleDbCommand("DELETE FROM WordMap WHERE TextID = ?", Con)
                cmd.Parameters.AddWithValue("@TextID", Me.TextID)
                cmd.ExecuteNonQuery()
            End Using
            
            Me.Delete()
        End Sub
        
        Private Property IGdbGeneralTextsRow_TextID() As Integer Implements IGdbGeneralTextsRow.TextID
            Get
                Return Me.TextID
            End Get
            Set
                Me.TextID = value
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_StringID() As Integer Implements IGdbGeneralTextsRow.StringID
            Get
                Return Me.StringID
            End Get
            Set
                Me.StringID = value
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_LanguageID() As Integer Implements IGdbGeneralTextsRow.LanguageID
            Get
                Return Me.LanguageID
            End Get
            Set
                Me.LanguageID = value
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_LanguageText() As String Implements IGdbGeneralTextsRow.LanguageText
            Get
                Return Me.LanguageText
            End Get
            Set
                Me.LanguageText = value
            End Set
        End Property
        
        Private ReadOnly Property IGdbGeneralTextsRow_TextWithAccelerator() As String Implements IGdbGeneralTextsRow.TextWithAccelerator
            Get
                If Me.IsAcceleratorPositionNull Then
                    Return Me.LanguageText
                Else
                    Return modGlobalDbUtil.InsertAccelerator(Me.LanguageText, Me.AcceleratorPosition)
                End If
                
            End Get
        End Property
        
        Private Property IGdbGeneralTextsRow_AcceleratorPosition() As Integer Implements IGdbGeneralTextsRow.AcceleratorPosition
            Get
                Return Me.AcceleratorPosition
            End Get
            Set
                Me.AcceleratorPosition = value
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_PreferredTranslation() As Boolean Implements IGdbGeneralTextsRow.PreferredTranslation
            Get
                Return Me.PreferredTranslation
            End Get
            Set
                Me.PreferredTranslation = value
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_GeneralIdsRow() As IGdbGeneralIdsRow Implements IGdbGeneralTextsRow.GeneralIdsRow
            Get
                Return Me.GeneralIdsRow
            End Get
            Set
                Me.GeneralIdsRow = CType(value,GeneralIdsRow)
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_LanguagesRow() As IGdbLanguagesRow Implements IGdbGeneralTextsRow.LanguagesRow
            Get
                Return Me.LanguagesRow
            End Get
            Set
                Me.LanguagesRow = CType(value,LanguagesRow)
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_GeneralTextsNeutralRow() As IGdbGeneralTextsNeutralRow Implements IGdbGeneralTextsRow.GeneralTextsNeutralRow
            Get
                Return Me.GeneralTextsNeutralRow
            End Get
            Set
                Me.GeneralTextsNeutralRow = CType(value,GeneralTextsNeutralRow)
            End Set
        End Property
        
        Private Function IGdbGeneralTextsRow_IsAcceleratorPositionNull() As Boolean Implements IGdbGeneralTextsRow.IsAcceleratorPositionNull
            Return Me.IsAcceleratorPositionNull
        End Function
        
        Private Sub IGdbGeneralTextsRow_SetAcceleratorPositionNull() Implements IGdbGeneralTextsRow.SetAcceleratorPositionNull
            Me.SetAcceleratorPositionNull
        End Sub
        
        Private Sub IGdbGeneralTextsRow_DeleteMe() Implements IGdbGeneralTextsRow.DeleteMe
            Me.DeleteMe
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class WordsRow
        Inherits Global.System.Data.DataRow
        Implements IGdbWordsRow
        
        Private tableWords As WordsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableWords = CType(Me.Table,WordsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WordID() As Integer
            Get
                Return CType(Me(Me.tableWords.WordIDColumn),Integer)
            End Get
            Set
                Me(Me.tableWords.WordIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NeutralLanguageID() As Integer
            Get
                Return CType(Me(Me.tableWords.NeutralLanguageIDColumn),Integer)
            End Get
            Set
                Me(Me.tableWords.NeutralLanguageIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WordText() As String
            Get
                Return CType(Me(Me.tableWords.WordTextColumn),String)
            End Get
            Set
                Me(Me.tableWords.WordTextColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
