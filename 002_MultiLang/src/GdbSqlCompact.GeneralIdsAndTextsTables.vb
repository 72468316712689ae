' Defines two typed in-memory tables: one holding string IDs with their original language, and one
' holding the text for each string ID in each language. Each table adds its columns and primary
' key in InitClass, or rebinds its cached column fields by name in InitVars after cloning or
' deserialization. Every row the tables create goes through NewRowFromBuilder, which is what lets
' the typed casts in the indexers, Select and Find succeed. Each row-event override calls the base
' DataTable handler first, then raises the matching typed event. The interface members of
' GeneralIdsDataTable only forward to the table's own members.
Imports System.Data.SqlServerCe
Imports System.Data.Common


Partial Public Class GdbSqlCompact
    Inherits DataSet
    Implements IGlobalDatabase

#Region " IGlobalDatabase implementation "

    Partial Public Class GeneralIdsDataTable
        Inherits TypedTableBase(Of GeneralIdsRow)
        Implements IGdbGeneralIds

        ''' <summary>
        ''' Builds the StringID and OriginalLanguage integer columns and makes StringID the key.
        ''' OriginalLanguage sets no null rule, so it may hold DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Private Sub InitClass()
            Me.columnStringID = New Global.System.Data.DataColumn("StringID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStringID)
            Me.columnOriginalLanguage = New Global.System.Data.DataColumn("OriginalLanguage", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOriginalLanguage)
            ' The final True marks this unique constraint as the primary key, which is what lets
            ' Rows.Find and the find-by-key methods look rows up by StringID.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnStringID}, True))
            ' With seed -1 and step -1, rows added here get StringID -1, then -2, then -3, so
            ' local keys stay negative and apart from any non-negative key loaded into the table.
            Me.columnStringID.AutoIncrement = True
            Me.columnStringID.AutoIncrementSeed = -1
            Me.columnStringID.AutoIncrementStep = -1
            Me.columnStringID.AllowDBNull = False
            ' ReadOnly lets the value be set while a row is built, but any later change to
            ' StringID on a row in the table throws.
            Me.columnStringID.ReadOnly = True
            Me.columnStringID.Unique = True
        End Sub

        ''' <summary>
        ''' Returns a detached row that is not yet in the table; it still has to be added to Rows.
        ''' The cast holds because NewRowFromBuilder builds every row of this table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Function NewGeneralIdsRow() As GeneralIdsRow
            Return CType(Me.NewRow, GeneralIdsRow)
        End Function

        ''' <summary>
        ''' DataTable calls this for every row it creates, whether through NewRow, loading or
        ''' merging. Returning another type would break every typed cast in this class.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New GeneralIdsRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type it holds.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(GeneralIdsRow)
        End Function

        ''' <summary>
        ''' The base call runs first so that handlers of the plain DataTable events see the change
        ''' before typed handlers do. Testing the hidden event field skips building the typed event
        ''' arguments when nobody listens.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.GeneralIdsRowChangedEvent) Is Nothing) Then
                RaiseEvent GeneralIdsRowChanged(Me, New GeneralIdsRowChangeEvent(CType(e.Row, GeneralIdsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the change is committed, so a handler that throws here stops the change.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.GeneralIdsRowChangingEvent) Is Nothing) Then
                RaiseEvent GeneralIdsRowChanging(Me, New GeneralIdsRowChangeEvent(CType(e.Row, GeneralIdsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row has been marked deleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.GeneralIdsRowDeletedEvent) Is Nothing) Then
                RaiseEvent GeneralIdsRowDeleted(Me, New GeneralIdsRowChangeEvent(CType(e.Row, GeneralIdsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the row is marked deleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.GeneralIdsRowDeletingEvent) Is Nothing) Then
                RaiseEvent GeneralIdsRowDeleting(Me, New GeneralIdsRowChangeEvent(CType(e.Row, GeneralIdsRow), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts the change at once, so no pending delete is left
        ''' for a later save. Use Delete on the row to keep one.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Sub RemoveGeneralIdsRow(ByVal row As GeneralIdsRow)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Describes the table for XML serialization as a complex type. The type has any number of
        ''' XSD-namespace elements, then at least one diffgram element, plus fixed attributes naming
        ''' the dataset namespace and this table type. It also makes sure the whole dataset schema
        ''' is present in xs, without adding an identical copy twice.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A new dataset is created only to read its namespace and serializable schema.
            Dim ds As GdbSqlCompact = New GdbSqlCompact()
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
            attribute2.FixedValue = "GeneralIdsDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' Only when xs already holds schemas for this namespace can one of them be identical;
            ' otherwise the schema is added directly.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    ' The dataset schema is written to s1 once, then compared against each
                    ' existing schema as serialized bytes.
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                        ' s2 is reset on each pass so that each candidate schema is written into
                        ' an empty stream.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Schemas of different byte length cannot match, so the byte loop runs
                        ' only on equal lengths.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            ' The loop advances both streams in step and stops at the first
                            ' differing byte or at the end of s1.
                            Do While ((s1.Position <> s1.Length) AndAlso (s1.ReadByte = s2.ReadByte))
                            Loop
                            ' Reaching the end of s1 means every byte matched, so the identical
                            ' schema already in xs is reused and nothing is added.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
                    End If
                End Try
            End If
            ' No identical schema was found, so the dataset schema is added here.
            xs.Add(dsSchema)
            Return type
        End Function

        Private ReadOnly Property IGdbGeneralIds_Count As Integer Implements IGdbGeneralIds.Count
            Get
                Return Count
            End Get
        End Property

        ''' <summary>
        ''' An index outside the row range throws from the row collection rather than returning
        ''' Nothing.
        ''' </summary>
        Private ReadOnly Property IGdbGeneralIds_Item(index As Integer) As IGdbGeneralIdsRow Implements IGdbGeneralIds.Item
            Get
                Return Me(index)
            End Get
        End Property

        ''' <summary>
        ''' Hands out the raw row collection, so callers can add or remove rows without the typed
        ''' methods or casts.
        ''' </summary>
        Private ReadOnly Property IGdbGeneralIds_Rows As System.Data.DataRowCollection Implements IGdbGeneralIds.Rows
            Get
                Return Me.Rows
            End Get
        End Property

        Private Sub IGdbGeneralIds_Clear() Implements IGdbGeneralIds.Clear
            Me.Clear()
        End Sub

        Private Function IGdbGeneralIds_Select(filterExpression As String) As IGdbGeneralIdsRow() Implements IGdbGeneralIds.[Select]
            ' The cast converts the whole array at once, so it throws InvalidCastException unless
            ' the array's runtime element type implements IGdbGeneralIdsRow. An empty filter
            ' returns all rows, and a malformed expression throws.
            Return CType(Me.Select(filterExpression), IGdbGeneralIdsRow())
        End Function

        Private Function IGdbGeneralIds_FindByStringID(StringID As Integer) As IGdbGeneralIdsRow Implements IGdbGeneralIds.FindByStringID
            Return FindByStringID(StringID)
        End Function
    End Class

    <Global.System.Serializable(),
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>
    Partial Public Class GeneralTextsDataTable
        Inherits TypedTableBase(Of GeneralTextsRow)
        Implements IGdbGeneralTexts

        ''' <summary>
        ''' The column fields are cached by InitClass for a new table or by InitVars after cloning
        ''' or deserialization. Until one of them runs, the column accessors return Nothing.
        ''' </summary>
        Private columnTextID As Global.System.Data.DataColumn

        Private columnStringID As Global.System.Data.DataColumn

        Private columnLanguageID As Global.System.Data.DataColumn

        Private columnLanguageText As Global.System.Data.DataColumn

        Private columnAcceleratorPosition As Global.System.Data.DataColumn

        Private columnPreferredTranslation As Global.System.Data.DataColumn

        ''' <summary>
        ''' InitClass runs between BeginInit and EndInit, so the columns and the key constraint are
        ''' set up as one initialization.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Sub New()
            MyBase.New()
            Me.TableName = "GeneralTexts"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings, and only those that differ from the source table's
        ''' dataset, so the others keep following the owning dataset. No columns or rows are copied.
        ''' The source table must belong to a dataset, or the comparisons throw.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names.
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
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' binds the cached fields to them by name.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public ReadOnly Property TextIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTextID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public ReadOnly Property StringIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStringID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public ReadOnly Property LanguageIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLanguageID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public ReadOnly Property LanguageTextColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLanguageText
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public ReadOnly Property AcceleratorPositionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAcceleratorPosition
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public ReadOnly Property PreferredTranslationColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreferredTranslation
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked deleted that have not yet been accepted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),
         Global.System.ComponentModel.Browsable(False)>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes the raw row collection, so deleted rows are returned as well, and an index
        ''' outside the range throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Default Public ReadOnly Property Item(ByVal index As Integer) As GeneralTextsRow
            Get
                Return CType(Me.Rows(index), GeneralTextsRow)
            End Get
        End Property

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Event GeneralTextsRowChanging As GeneralTextsRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Event GeneralTextsRowChanged As GeneralTextsRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Event GeneralTextsRowDeleting As GeneralTextsRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Event GeneralTextsRowDeleted As GeneralTextsRowChangeEventHandler

        ''' <summary>
        ''' The row must come from NewGeneralTextsRow on this table; a row that already belongs to a
        ''' table throws.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Overloads Sub AddGeneralTextsRow(ByVal row As GeneralTextsRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Fills the values in column order: TextID, StringID, LanguageID, LanguageText,
        ''' AcceleratorPosition, PreferredTranslation. A Nothing slot lets a column take its
        ''' default, so TextID gets the next auto-increment value: -1 for the first row, then -2.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Overloads Function AddGeneralTextsRow(ByVal parentGeneralIdsRowByFK_GeneralTexts_GeneralIds As GeneralIdsRow, ByVal parentLanguagesRowByFK_GeneralTexts_Languages As LanguagesRow, ByVal LanguageText As String, ByVal AcceleratorPosition As Integer, ByVal PreferredTranslation As Boolean) As GeneralTextsRow
            Dim rowGeneralTextsRow As GeneralTextsRow = CType(Me.NewRow, GeneralTextsRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Nothing, Nothing, LanguageText, AcceleratorPosition, PreferredTranslation}
            If (Not (parentGeneralIdsRowByFK_GeneralTexts_GeneralIds) Is Nothing) Then
                ' Takes column 0 of the parent row, which for a GeneralIdsRow is StringID as laid
                ' out in its InitClass. A missing parent leaves the slot empty, and StringID does
                ' not allow null.
                columnValuesArray(1) = parentGeneralIdsRowByFK_GeneralTexts_GeneralIds(0)
            End If
            If (Not (parentLanguagesRowByFK_GeneralTexts_Languages) Is Nothing) Then
                columnValuesArray(2) = parentLanguagesRowByFK_GeneralTexts_Languages(0)
            End If
            ' Setting ItemArray assigns all six values at once, and Rows.Add then checks the null
            ' rules and the key.
            rowGeneralTextsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowGeneralTextsRow)
            Return rowGeneralTextsRow
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Function FindByTextID(ByVal TextID As Integer) As GeneralTextsRow
            ' Looks the row up through the TextID primary key and returns Nothing when no row has
            ' that key.
            Return CType(Me.Rows.Find(New Object() {TextID}), GeneralTextsRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The base Clone builds the new table through CreateInstance and copies its columns,
            ' but not this class's fields, so InitVars must rebind them before the clone is used.
            Dim cln As GeneralTextsDataTable = CType(MyBase.Clone, GeneralTextsDataTable)
            cln.InitVars()
            Return cln
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' Used by the base Clone and copy routines to get an instance of this typed class
            ' rather than a plain DataTable.
            Return New GeneralTextsDataTable()
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Friend Sub InitVars()
            ' Lookups are by column name; a missing column leaves its field Nothing rather than
            ' throwing here.
            Me.columnTextID = MyBase.Columns("TextID")
            Me.columnStringID = MyBase.Columns("StringID")
            Me.columnLanguageID = MyBase.Columns("LanguageID")
            Me.columnLanguageText = MyBase.Columns("LanguageText")
            Me.columnAcceleratorPosition = MyBase.Columns("AcceleratorPosition")
            Me.columnPreferredTranslation = MyBase.Columns("PreferredTranslation")
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Private Sub InitClass()
            ' The column order set here must match the order of the values array in
            ' AddGeneralTextsRow.
            Me.columnTextID = New Global.System.Data.DataColumn("TextID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTextID)
            Me.columnStringID = New Global.System.Data.DataColumn("StringID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStringID)
            Me.columnLanguageID = New Global.System.Data.DataColumn("LanguageID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLanguageID)
            Me.columnLanguageText = New Global.System.Data.DataColumn("LanguageText", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLanguageText)
            Me.columnAcceleratorPosition = New Global.System.Data.DataColumn("AcceleratorPosition", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAcceleratorPosition)
            Me.columnPreferredTranslation = New Global.System.Data.DataColumn("PreferredTranslation", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreferredTranslation)
            ' TextID is the primary key and counts down from -1 for new rows, like StringID in the
            ' ID table.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnTextID}, True))
            Me.columnTextID.AutoIncrement = True
            Me.columnTextID.AutoIncrementSeed = -1
            Me.columnTextID.AutoIncrementStep = -1
            Me.columnTextID.AllowDBNull = False
            Me.columnTextID.ReadOnly = True
            Me.columnTextID.Unique = True
            ' Every column except AcceleratorPosition rejects DBNull, so a row missing any of
            ' those values fails when it is added.
            Me.columnStringID.AllowDBNull = False
            Me.columnLanguageID.AllowDBNull = False
            Me.columnLanguageText.AllowDBNull = False
            ' Assigning text longer than 4000 characters to LanguageText throws.
            Me.columnLanguageText.MaxLength = 4000
            Me.columnPreferredTranslation.AllowDBNull = False
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Function NewGeneralTextsRow() As GeneralTextsRow
            ' Returns a detached row with the column defaults; it still has to be added to the
            ' table.
            Return CType(Me.NewRow, GeneralTextsRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' Every row this table creates comes from here, so each cast to GeneralTextsRow in
            ' this class holds.
            Return New GeneralTextsRow(builder)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Function GetRowType() As Global.System.Type
            ' Tells the base table which row type it holds.
            Return GetType(GeneralTextsRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base handlers run before the typed GeneralTextsRowChanged event is raised.
            MyBase.OnRowChanged(e)
            If (Not (Me.GeneralTextsRowChangedEvent) Is Nothing) Then
                RaiseEvent GeneralTextsRowChanged(Me, New GeneralTextsRowChangeEvent(CType(e.Row, GeneralTextsRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Raised before the change is committed, so a throwing handler stops the change.
            MyBase.OnRowChanging(e)
            If (Not (Me.GeneralTextsRowChangingEvent) Is Nothing) Then
                RaiseEvent GeneralTextsRowChanging(Me, New GeneralTextsRowChangeEvent(CType(e.Row, GeneralTextsRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Raised after the row has been marked deleted.
            MyBase.OnRowDeleted(e)
            If (Not (Me.GeneralTextsRowDeletedEvent) Is Nothing) Then
                RaiseEvent GeneralTextsRowDeleted(Me, New GeneralTextsRowChangeEvent(CType(e.Row, GeneralTextsRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Raised before the row is marked deleted.
            MyBase.OnRowDeleting(e)
            If (Not (Me.GeneralTextsRowDeletingEvent) Is Nothing) Then
                RaiseEvent GeneralTextsRowDeleting(Me, New GeneralTextsRowChangeEvent(CType(e.Row, GeneralTextsRow), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>
        Public Sub RemoveGeneralTextsRow(ByVal row As GeneralTextsRow)
            ' Detaches the row and accepts the change immediately, so no pending delete is
            ' recorded.
            Me.Rows.Remove(row)
        End Sub
    End Class

#End Region

End Class
