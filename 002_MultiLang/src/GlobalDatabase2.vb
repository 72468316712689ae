' Typed DataTable classes nested in the GlobalDatabase dataset. One table holds language texts
' tied to string, language and neutral IDs. The other is a small name-keyed table of attributes,
' each holding a text and a numeric value. Each table builds its columns in InitClass and caches
' them in fields, and InitVars re-reads those fields by column name whenever the columns were
' created elsewhere, as after cloning or deserialization; the typed accessors, adders and lookups
' all rely on those cached fields. The text table also forwards the base row events as typed
' events, supplies the XML schema type used for serialization, and exposes itself through
' IGdbGeneralTextsNeutral.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization

Partial Public Class GlobalDatabase
    Inherits DataSet
    Implements MultiLang.IGlobalDatabase
    
    Partial Public Class GeneralTextsNeutralDataTable
        Inherits TypedTableBase(Of GeneralTextsNeutralRow)
        Implements IGdbGeneralTextsNeutral
        
        ''' <summary>
        ''' Column accessors return the fields cached by InitClass or InitVars, and they stay
        ''' Nothing until one of those has run on this instance.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LanguageIDColumn() As DataColumn
            Get
                Return Me.columnLanguageID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LanguageTextColumn() As DataColumn
            Get
                Return Me.columnLanguageText
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property AcceleratorPositionColumn() As DataColumn
            Get
                Return Me.columnAcceleratorPosition
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PreferredTranslationColumn() As DataColumn
            Get
                Return Me.columnPreferredTranslation
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NeutralIDColumn() As DataColumn
            Get
                Return Me.columnNeutralID
            End Get
        End Property
        
        ''' <summary>
        ''' Counts every row in the collection, including rows marked deleted that AcceptChanges has
        ''' not yet removed.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer Implements IGdbGeneralTextsNeutral.Count
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Positional access; an index outside 0 to Count - 1 throws from the underlying row
        ''' collection, and the cast holds because NewRowFromBuilder builds each row of this table
        ''' as a GeneralTextsNeutralRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As GeneralTextsNeutralRow
            Get
                Return CType(Me.Rows(index),GeneralTextsNeutralRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Adds a row made by NewGeneralTextsNeutralRow; the row must belong to this table and not
        ''' already be attached, or the row collection throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddGeneralTextsNeutralRow(ByVal row As GeneralTextsNeutralRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddGeneralTextsNeutralRow(ByVal StringID As Integer, ByVal LanguageID As Integer, ByVal LanguageText As String, ByVal AcceleratorPosition As Integer, ByVal PreferredTranslation As Boolean, ByVal NeutralID As Integer) As GeneralTextsNeutralRow
            Dim rowGeneralTextsNeutralRow As GeneralTextsNeutralRow = CType(Me.NewRow,GeneralTextsNeutralRow)
            ' The values follow the column order set in InitClass; Nothing in the first slot
            ' leaves TextID to the auto-increment, so the first rows added this way get -1, -2, -3
            ' and so on.
            Dim columnValuesArray() As Object = New Object() {Nothing, StringID, LanguageID, LanguageText, AcceleratorPosition, PreferredTranslation, NeutralID}
            rowGeneralTextsNeutralRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowGeneralTextsNeutralRow)
            Return rowGeneralTextsNeutralRow
        End Function
        
        ''' <summary>
        ''' MyBase.Clone copies the schema into an instance obtained from CreateInstance; InitVars
        ''' then points the cached column fields at the clone's own columns, so the typed accessors
        ''' work on the copy.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As DataTable
            Dim cln As GeneralTextsNeutralDataTable = CType(MyBase.Clone,GeneralTextsNeutralDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets base methods such as Clone build an instance of this typed class rather than a
        ''' plain DataTable.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As DataTable
            Return New GeneralTextsNeutralDataTable()
        End Function
        
        ''' <summary>
        ''' Looks columns up by name, so renaming a column in InitClass means renaming it here too,
        ''' or the matching field becomes Nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnTextID = MyBase.Columns("TextID")
            Me.columnStringID = MyBase.Columns("StringID")
            Me.columnLanguageID = MyBase.Columns("LanguageID")
            Me.columnLanguageText = MyBase.Columns("LanguageText")
            Me.columnAcceleratorPosition = MyBase.Columns("AcceleratorPosition")
            Me.columnPreferredTranslation = MyBase.Columns("PreferredTranslation")
            Me.columnNeutralID = MyBase.Columns("NeutralID")
        End Sub
        
        ''' <summary>
        ''' Defines the schema in this order: TextID, StringID, LanguageID, LanguageText,
        ''' AcceleratorPosition, PreferredTranslation, NeutralID. The positional array in
        ''' AddGeneralTextsNeutralRow depends on this order.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnTextID = New DataColumn("TextID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTextID)
            Me.columnStringID = New DataColumn("StringID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStringID)
            Me.columnLanguageID = New DataColumn("LanguageID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLanguageID)
            Me.columnLanguageText = New DataColumn("LanguageText", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLanguageText)
            Me.columnAcceleratorPosition = New DataColumn("AcceleratorPosition", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAcceleratorPosition)
            Me.columnPreferredTranslation = New DataColumn("PreferredTranslation", GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreferredTranslation)
            Me.columnNeutralID = New DataColumn("NeutralID", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNeutralID)
            ' With a seed and step of -1, generated TextID values run -1, -2, -3 and so stay apart
            ' from zero and positive values.
            Me.columnTextID.AutoIncrement = true
            Me.columnTextID.AutoIncrementSeed = -1
            Me.columnTextID.AutoIncrementStep = -1
            Me.columnLanguageText.MaxLength = 536870910
        End Sub
        
        ''' <summary>
        ''' Creates a detached row with this table's schema; it joins the table only when passed to
        ''' AddGeneralTextsNeutralRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewGeneralTextsNeutralRow() As GeneralTextsNeutralRow
            Return CType(Me.NewRow,GeneralTextsNeutralRow)
        End Function
        
        ''' <summary>
        ''' The base class calls this whenever it builds a row, which is what makes each row of this
        ''' table a GeneralTextsNeutralRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New GeneralTextsNeutralRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(GeneralTextsNeutralRow)
        End Function
        
        ''' <summary>
        ''' Base handling runs first, then the typed event carries the same row and action; the
        ''' changing, deleted and deleting handlers below follow the same pattern.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent GeneralTextsNeutralRowChanged(Me, New GeneralTextsNeutralRowChangeEvent(CType(e.Row,GeneralTextsNeutralRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent GeneralTextsNeutralRowChanging(Me, New GeneralTextsNeutralRowChangeEvent(CType(e.Row,GeneralTextsNeutralRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent GeneralTextsNeutralRowDeleted(Me, New GeneralTextsNeutralRowChangeEvent(CType(e.Row,GeneralTextsNeutralRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent GeneralTextsNeutralRowDeleting(Me, New GeneralTextsNeutralRowChangeEvent(CType(e.Row,GeneralTextsNeutralRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Removes the row from the collection outright, unlike DataRow.Delete, which only marks it
        ''' deleted until changes are accepted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveGeneralTextsNeutralRow(ByVal row As GeneralTextsNeutralRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Builds the XML schema type for this table and makes sure the dataset schema is in xs. It
        ''' adds that schema only when no byte-identical schema with the same target namespace is
        ''' already present, so repeated calls do not register it twice.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As GlobalDatabase = New GlobalDatabase()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            ' Allows zero or more elements from the XML Schema namespace, such as an inline
            ' schema, processed laxly.
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            ' Requires at least one diffgram element after that; MaxOccurs keeps its default of
            ' one.
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            ' Fixed attributes record the dataset namespace and the table type name so a reader
            ' can match the content to this class.
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "GeneralTextsNeutralDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            ' This schema is written once to s1, and each candidate in xs is written to s2, so the
            ' two can be compared as bytes.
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
                        ' The buffer is emptied before each candidate so bytes from an earlier,
                        ' longer schema do not linger.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' A difference in length rules a candidate out without reading; equal
                        ' lengths lead to a byte-by-byte scan from the start of both buffers.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' Reaching the end of s1 ends the scan as a match, and the type is
                            ' returned without adding dsSchema again; the Finally block still
                            ' closes both streams.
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
            ' Reached when xs had no schema for that namespace or when no candidate matched.
            xs.Add(dsSchema)
            Return type
        End Function
        
        ''' <summary>
        ''' The explicit interface members below delegate to the typed table, so callers that hold
        ''' only IGdbGeneralTextsNeutral see the same rows and behaviour.
        ''' </summary>
        Private ReadOnly Property IGdbGeneralTextsNeutral_Item(ByVal index As Integer) As IGdbGeneralTextsNeutralRow Implements IGdbGeneralTextsNeutral.Item
            Get
                Return Me(index)
            End Get
        End Property
        
        Private ReadOnly Property IGdbGeneralTextsNeutral_Rows() As DataRowCollection Implements IGdbGeneralTextsNeutral.Rows
            Get
                Return Me.Rows
            End Get
        End Property
        
        Private Sub IGdbGeneralTextsNeutral_Clear() Implements IGdbGeneralTextsNeutral.Clear
            Me.Clear()
        End Sub
        
        ''' <summary>
        ''' Filters with DataTable.Select expression syntax; a filter that matches nothing gives an
        ''' empty array, and a malformed expression throws from Select.
        ''' </summary>
        Private Function IGdbGeneralTextsNeutral_Select(ByVal filterExpression As String) As IGdbGeneralTextsNeutralRow() Implements IGdbGeneralTextsNeutral.Select
            Return CType(Me.Select(filterExpression), IGdbGeneralTextsNeutralRow())
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class GeneralAttributesDataTable
        Inherits TypedTableBase(Of GeneralAttributesRow)
        
        ''' <summary>
        ''' Cached column fields, set by InitClass for a new table and by InitVars after cloning or
        ''' deserialization.
        ''' </summary>
        Private columnName As DataColumn
        
        Private columnTextValue As DataColumn
        
        Private columnNumValue As DataColumn
        
        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass so the columns and the primary-key constraint
        ''' are set up as one initialization.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "GeneralAttributes"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Copies table-level settings from an existing table. The table must belong to a DataSet,
        ''' because each check reads table.DataSet.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' Each setting is copied only where the source table differs from its dataset, so
            ' settings the source inherited are left to be inherited here too.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, so InitVars must
        ''' bind the cached fields to them.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NameColumn() As DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property TextValueColumn() As DataColumn
            Get
                Return Me.columnTextValue
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NumValueColumn() As DataColumn
            Get
                Return Me.columnNumValue
            End Get
        End Property
        
        ''' <summary>
        ''' Counts rows marked deleted too, as the text table's Count does.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As GeneralAttributesRow
            Get
                Return CType(Me.Rows(index),GeneralAttributesRow)
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddGeneralAttributesRow(ByVal row As GeneralAttributesRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Values follow the InitClass order Name, TextValue, NumValue. A Name that is Nothing or
        ''' already present, or a string longer than 50 characters, makes the add throw, and no row
        ''' is added.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddGeneralAttributesRow(ByVal Name As String, ByVal TextValue As String, ByVal NumValue As Integer) As GeneralAttributesRow
            Dim rowGeneralAttributesRow As GeneralAttributesRow = CType(Me.NewRow,GeneralAttributesRow)
            Dim columnValuesArray() As Object = New Object() {Name, TextValue, NumValue}
            rowGeneralAttributesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowGeneralAttributesRow)
            Return rowGeneralAttributesRow
        End Function
        
        ''' <summary>
        ''' Looks the row up by the primary key set in InitClass; returns Nothing when no row has
        ''' that Name.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByName(ByVal Name As String) As GeneralAttributesRow
            Return CType(Me.Rows.Find(New Object() {Name}),GeneralAttributesRow)
        End Function
        
        ''' <summary>
        ''' Same rebinding step as the text table's Clone: the clone's columns are fetched by name
        ''' into its own fields.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As DataTable
            Dim cln As GeneralAttributesDataTable = CType(MyBase.Clone,GeneralAttributesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As DataTable
            Return New GeneralAttributesDataTable()
        End Function
        
        ''' <summary>
        ''' The names used here must match the column names in InitClass.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnName = MyBase.Columns("Name")
            Me.columnTextValue = MyBase.Columns("TextValue")
            Me.columnNumValue = MyBase.Columns("NumValue")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnName = New DataColumn("Name", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnTextValue = New DataColumn("TextValue", GetType(System.String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTextValue)
            Me.columnNumValue = New DataColumn("NumValue", GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumValue)
            ' The constraint is flagged as the primary key on Name, which FindByName and Rows.Find
            ' rely on; Name is also non-null and unique, so each attribute name appears at most
            ' once.
            Me.Constraints.Add(New UniqueConstraint("Constraint1", New DataColumn() {Me.columnName}, true))
            Me.columnName.AllowDBNull = false
            Me.columnName.Unique = true
            ' Names and text values are capped at 50 characters, and a longer string is rejected
            ' when it is set.
            Me.columnName.MaxLength = 50
            Me.columnTextValue.MaxLength = 50
        End Sub
        
    End Class
    
End Class
