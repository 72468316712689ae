' Extends the typed DataSet with two table classes, one for localized texts and one for languages.
' GeneralTextsDataTable adds an XML schema provider and implements IGdbGeneralTexts by forwarding
' each interface member to the table's own typed members, so callers can work through the
' interface without the concrete DataSet. LanguagesDataTable defines the Languages table in full:
' InitClass builds its seven columns and constraints, InitVars rebinds the column fields after
' cloning or deserialization, and overridden row hooks re-raise typed events. Its IGdbLanguages
' members forward the same way, and RestoreSelected copies per-language flags from the current
' user's registry into the rows.
Option Strict On
Option Explicit On

Imports Microsoft.Win32

Partial Public Class GdbSqlCompact
    Inherits Global.System.Data.DataSet

#Region "GeneralTextsDataTable"

    Partial Public Class GeneralTextsDataTable
        Inherits Global.System.Data.TypedTableBase(Of GeneralTextsRow)
        Implements IGdbGeneralTexts

        ''' <summary>
        ''' Returns the complex type that XML serialization uses for this table, and makes sure the
        ''' set xs holds the DataSet schema once. The type accepts any number of XSD schema elements
        ''' followed by a diffgram element, and it carries fixed namespace and tableTypeName
        ''' attributes. Before adding the DataSet schema, the method serializes it and every schema
        ''' already in xs under the same target namespace, then compares them byte by byte. When one
        ''' matches, it returns without adding anything, so repeated calls don't register the same
        ''' schema twice.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A fresh DataSet instance is created only to read its Namespace and its serializable
            ' schema; it holds no rows.
            Dim ds As GdbSqlCompact = New GdbSqlCompact()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            ' MinOccurs 0 with MaxOccurs Decimal.MaxValue makes the XSD schema part optional and
            ' unbounded.
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' MinOccurs 1 with the default MaxOccurs means exactly one diffgram element is
            ' expected.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "GeneralTextsDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' A duplicate check is needed only when xs already has a schema for this target
            ' namespace; otherwise the schema is added directly below.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                        ' s2 is reused for each candidate schema, so it is truncated before the
                        ' next one is written into it.
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Outputs of different length can't match, so the byte loop runs only for
                        ' equal lengths. For example, two 1200-byte outputs are compared byte by
                        ' byte, while a 1200-byte and a 1180-byte output are skipped.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            ' Advances both streams together while their bytes agree; leaving the
                            ' loop with s1 at its end counts as a match.
                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If

                    Loop
                Finally
                    ' The Finally block closes both memory streams whether the method returns from
                    ' inside the loop or falls through.
                    If (Not (s1) Is Nothing) Then
                        s1.Close()
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close()
                    End If
                End Try
            End If
            ' Reached when no identical schema was found, so the DataSet schema is registered in
            ' xs before the type is returned.
            xs.Add(dsSchema)
            Return type
        End Function

#Region " IGdbGeneralTexts implementation "

        ''' <summary>
        ''' The interface members below are private explicit implementations. Each one forwards to
        ''' the matching typed member, which keeps the typed API unchanged while callers use the
        ''' interface.
        ''' </summary>
        Private ReadOnly Property CountMissing As Integer Implements IGdbGeneralTexts.Count
            Get
                Return Count
            End Get
        End Property

        ''' <summary>
        ''' Reports the MaxLength set on the LanguageText column, so interface callers can check a
        ''' text's length before adding a row instead of meeting the column's rejection.
        ''' </summary>
        Private ReadOnly Property MaxTextLengthMissing As Integer Implements IGdbGeneralTexts.MaxTextLength
            Get
                Return LanguageTextColumn.MaxLength
            End Get
        End Property

        ''' <summary>
        ''' Me(index) uses the typed default indexer; an index outside 0 to Count-1 fails in the
        ''' underlying Rows collection.
        ''' </summary>
        Private ReadOnly Property MissingDefaultIndexer(index As Integer) As IGdbGeneralTextsRow Implements IGdbGeneralTexts.Item
            Get
                Return Me(index)
            End Get
        End Property

        ''' <summary>
        ''' Returns the inherited DataTable.Rows collection, the same one that the typed members
        ''' read and write.
        ''' </summary>
        Private ReadOnly Property RowsMissing As DataRowCollection Implements IGdbGeneralTexts.Rows
            Get
                Return Me.Rows
            End Get
        End Property

        ''' <summary>
        ''' Me.Clear binds here to DataTable.Clear, which removes all rows; it does not re-enter
        ''' this method because the names differ.
        ''' </summary>
        Private Sub ClearMissing() Implements IGdbGeneralTexts.Clear
            Me.Clear()
        End Sub

        ''' <summary>
        ''' The interface rows are cast to the concrete GeneralIdsRow and LanguagesRow types. This
        ''' interface therefore works only with rows from this DataSet, and any other implementation
        ''' throws InvalidCastException before a row is added.
        ''' </summary>
        Private Function AddGeneralTextsRowMissingGeneralIdsRowGeneralTextsRow(parentGeneralIdsRow As IGdbGeneralIdsRow, parentLanguagesRow As IGdbLanguagesRow, LanguageText As String, AcceleratorPosition As Integer, PreferredTranslation As Boolean) As IGdbGeneralTextsRow Implements IGdbGeneralTexts.AddGeneralTextsRow
            Return AddGeneralTextsRow(CType(parentGeneralIdsRow, GdbSqlCompact.GeneralIdsRow), CType(parentLanguagesRow, GdbSqlCompact.LanguagesRow), LanguageText, AcceleratorPosition, PreferredTranslation)
        End Function

        ''' <summary>
        ''' Forwards the key lookup and returns the typed FindByTextID result through the row
        ''' interface.
        ''' </summary>
        Private Function FindByTextIDMissing(TextID As Integer) As IGdbGeneralTextsRow Implements IGdbGeneralTexts.FindByTextID
            Return FindByTextID(TextID)
        End Function

        ''' <summary>
        ''' The cast converts the whole array. It succeeds only if Select returns an array whose
        ''' element type implements IGdbGeneralTextsRow; a plain DataRow array would throw
        ''' InvalidCastException.
        ''' </summary>
        Private Function SelectMissing(filterExpression As String) As IGdbGeneralTextsRow() Implements IGdbGeneralTexts.Select
            Return CType(Me.Select(filterExpression), IGdbGeneralTextsRow())
        End Function

#End Region

    End Class

#End Region

#Region "LanguagesDataTable"

    <Global.System.Serializable(), _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")> _
    Partial Public Class LanguagesDataTable
        Inherits Global.System.Data.TypedTableBase(Of LanguagesRow)
        Implements IGdbLanguages

        ''' <summary>
        ''' InitClass sets the column fields for a new table, and InitVars sets them after cloning
        ''' or deserialization; the column accessors return these fields.
        ''' </summary>
        Private columnLanguageID As Global.System.Data.DataColumn

        Private columnLanguageName As Global.System.Data.DataColumn

        Private columnNeutralID As Global.System.Data.DataColumn

        Private columnColumnNumber As Global.System.Data.DataColumn

        Private columnPreferredFont As Global.System.Data.DataColumn

        Private columnPreferredSize As Global.System.Data.DataColumn

        ''' <summary>
        ''' IetfLanguageTag is required and unique, and RestoreSelected uses it as a registry value
        ''' name.
        ''' </summary>
        Private columnIetfLanguageTag As Global.System.Data.DataColumn

        ''' <summary>
        ''' CreateInstance also uses this constructor, so every table it makes starts with the seven
        ''' columns and the constraints from InitClass, built between BeginInit and EndInit.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Sub New()
            MyBase.New()
            Me.TableName = "Languages"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table. CaseSensitive, Locale and Namespace
        ''' are copied only when they differ from the owning DataSet's, so otherwise the typed table
        ''' keeps following the DataSet's values. The table must belong to a DataSet, because
        ''' table.DataSet is read without a null check. No columns are created here.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names, so two culture objects for the same
            ' culture count as equal.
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
        ''' On the deserialization path, the base class restores the columns from the serialized
        ''' data. InitClass does not run here, so InitVars points the column fields at the restored
        ''' columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' The column accessors return Nothing for any column that InitVars could not find by name.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property LanguageIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLanguageID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property LanguageNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLanguageName
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property NeutralIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeutralID
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property ColumnNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnColumnNumber
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreferredFontColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreferredFont
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property PreferredSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreferredSize
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public ReadOnly Property IetfLanguageTagColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIetfLanguageTag
            End Get
        End Property

        ''' <summary>
        ''' Returns the number of rows in the table; Browsable(False) keeps it out of designer
        ''' property grids. The IGdbLanguages.Count implementation forwards to this property.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
         Global.System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Default Public ReadOnly Property Item(ByVal index As Integer) As LanguagesRow
            Get
                ' The cast holds because NewRowFromBuilder builds every row of this table as a
                ' LanguagesRow.
                Return CType(Me.Rows(index), LanguagesRow)
            End Get
        End Property

        ''' <summary>
        ''' The OnRow overrides below raise these typed events after the base DataTable events. Each
        ''' event carries the row already cast to LanguagesRow.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Event LanguagesRowChanging As LanguagesRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Event LanguagesRowChanged As LanguagesRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Event LanguagesRowDeleting As LanguagesRowChangeEventHandler

        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Event LanguagesRowDeleted As LanguagesRowChangeEventHandler

        ''' <summary>
        ''' Adds a row made by NewLanguagesRow. Rows.Add enforces the unique constraints on
        ''' LanguageID and IetfLanguageTag and the non-null columns, and throws if any of them is
        ''' broken.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Overloads Sub AddLanguagesRow(ByVal row As LanguagesRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds and adds a row from all seven values. For example, if a row with LanguageID 7 or
        ''' tag "en-GB" already exists, a call that uses either value throws ConstraintException and
        ''' the new row is not added.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Overloads Function AddLanguagesRow(ByVal LanguageID As Integer, ByVal LanguageName As String, ByVal NeutralID As Integer, ByVal ColumnNumber As Integer, ByVal PreferredFont As String, ByVal PreferredSize As Integer, ByVal IetfLanguageTag As String) As LanguagesRow
            Dim rowLanguagesRow As LanguagesRow = CType(Me.NewRow, LanguagesRow)
            ' The array order must match the column order created in InitClass, because ItemArray
            ' assigns by position. Swapping two integer arguments would silently store them in the
            ' wrong columns.
            Dim columnValuesArray() As Object = New Object() {LanguageID, LanguageName, NeutralID, ColumnNumber, PreferredFont, PreferredSize, IetfLanguageTag}
            ' Assigning ItemArray checks value types and the 50-character limits before the row
            ' joins the table; for example, a LanguageName longer than 50 characters is rejected
            ' here.
            rowLanguagesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowLanguagesRow)
            Return rowLanguagesRow
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Function FindByLanguageID(ByVal LanguageID As Integer) As LanguagesRow
            ' Rows.Find searches the primary key, which Constraint2 in InitClass sets to
            ' LanguageID. It returns Nothing when no row has that ID.
            Return CType(Me.Rows.Find(New Object() {LanguageID}), LanguagesRow)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' MyBase.Clone creates the new table through CreateInstance. InitVars then rebinds the
            ' column fields, by name, to the columns that the clone ends up with.
            Dim cln As LanguagesDataTable = CType(MyBase.Clone, LanguagesDataTable)
            cln.InitVars()
            Return cln
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New LanguagesDataTable()
        End Function

        ''' <summary>
        ''' Each column is looked up by name. Renaming a column in InitClass without also changing
        ''' it here leaves that field Nothing, because the string indexer returns Nothing for an
        ''' unknown name.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Friend Sub InitVars()
            Me.columnLanguageID = MyBase.Columns("LanguageID")
            Me.columnLanguageName = MyBase.Columns("LanguageName")
            Me.columnNeutralID = MyBase.Columns("NeutralID")
            Me.columnColumnNumber = MyBase.Columns("ColumnNumber")
            Me.columnPreferredFont = MyBase.Columns("PreferredFont")
            Me.columnPreferredSize = MyBase.Columns("PreferredSize")
            Me.columnIetfLanguageTag = MyBase.Columns("IetfLanguageTag")
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Private Sub InitClass()
            ' Columns are added in the order that AddLanguagesRow's value array depends on.
            Me.columnLanguageID = New Global.System.Data.DataColumn("LanguageID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLanguageID)
            Me.columnLanguageName = New Global.System.Data.DataColumn("LanguageName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLanguageName)
            Me.columnNeutralID = New Global.System.Data.DataColumn("NeutralID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNeutralID)
            Me.columnColumnNumber = New Global.System.Data.DataColumn("ColumnNumber", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnColumnNumber)
            Me.columnPreferredFont = New Global.System.Data.DataColumn("PreferredFont", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreferredFont)
            Me.columnPreferredSize = New Global.System.Data.DataColumn("PreferredSize", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPreferredSize)
            Me.columnIetfLanguageTag = New Global.System.Data.DataColumn("IetfLanguageTag", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIetfLanguageTag)
            ' Constraint1 makes IetfLanguageTag unique without making it the key. Constraint2
            ' makes LanguageID unique and, through the True argument, the primary key that
            ' FindByLanguageID uses.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnIetfLanguageTag}, False))
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint2", New Global.System.Data.DataColumn() {Me.columnLanguageID}, True))
            ' LanguageID, LanguageName, NeutralID and IetfLanguageTag reject DBNull; ColumnNumber,
            ' PreferredFont and PreferredSize may be left null.
            Me.columnLanguageID.AllowDBNull = False
            Me.columnLanguageID.Unique = True
            Me.columnLanguageName.AllowDBNull = False
            ' Each of the three limited string columns holds at most 50 characters, and a longer
            ' value is rejected when assigned.
            Me.columnLanguageName.MaxLength = 50
            Me.columnNeutralID.AllowDBNull = False
            Me.columnPreferredFont.MaxLength = 50
            Me.columnIetfLanguageTag.AllowDBNull = False
            Me.columnIetfLanguageTag.Unique = True
            Me.columnIetfLanguageTag.MaxLength = 50
        End Sub

        ''' <summary>
        ''' Creates a detached row with this table's schema; the row becomes part of the table only
        ''' when it is passed to AddLanguagesRow.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Function NewLanguagesRow() As LanguagesRow
            Return CType(Me.NewRow, LanguagesRow)
        End Function

        ''' <summary>
        ''' DataTable calls this whenever it makes a row, so every row in the table is a
        ''' LanguagesRow. Item and the event overrides rely on this for their casts.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LanguagesRow(builder)
        End Function

        ''' <summary>
        ''' Tells the base DataTable which row class this table creates.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LanguagesRow)
        End Function

        ''' <summary>
        ''' Each row-event override first runs the base handler, which raises the untyped DataTable
        ''' event. It then raises the matching typed event with the row cast to LanguagesRow and the
        ''' same action.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent LanguagesRowChanged(Me, New LanguagesRowChangeEvent(CType(e.Row, LanguagesRow), e.Action))
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent LanguagesRowChanging(Me, New LanguagesRowChangeEvent(CType(e.Row, LanguagesRow), e.Action))
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent LanguagesRowDeleted(Me, New LanguagesRowChangeEvent(CType(e.Row, LanguagesRow), e.Action))
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent LanguagesRowDeleting(Me, New LanguagesRowChangeEvent(CType(e.Row, LanguagesRow), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table at once instead of marking it Deleted, so no
        ''' pending deletion is left for a later AcceptChanges or update.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Sub RemoveLanguagesRow(ByVal row As LanguagesRow)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Works like the schema provider in GeneralTextsDataTable, and the XmlSchemaProvider
        ''' attribute on this class names it. Only the fixed tableTypeName value differs.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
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
            attribute2.FixedValue = "LanguagesDataTable"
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
                        schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0

                            Do While ((s1.Position <> s1.Length) _
                                        AndAlso (s1.ReadByte = s2.ReadByte))


                            Loop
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
            xs.Add(dsSchema)
            Return type
        End Function

        ''' <summary>
        ''' Several of these implementations are Public, so they also appear on the typed table.
        ''' Me.Count resolves to the class's own Count property, not to this one.
        ''' </summary>
        Public ReadOnly Property CountMissing As Integer Implements IGdbLanguages.Count
            Get
                Return Me.Count
            End Get
        End Property

        Private ReadOnly Property MissingDefaultIndexer(index As Integer) As IGdbLanguagesRow Implements IGdbLanguages.Item
            Get
                Return Me(index)
            End Get
        End Property

        Public ReadOnly Property RowsMissing As DataRowCollection Implements IGdbLanguages.Rows
            Get
                Return Me.Rows
            End Get
        End Property

        Public Sub ClearMissing() Implements IGdbLanguages.Clear
            Me.Clear()
        End Sub

        ''' <summary>
        ''' Lets interface callers reload the Selected flags from the registry through the public
        ''' RestoreSelected method below.
        ''' </summary>
        Public Sub RestoreSelectedMissing() Implements IGdbLanguages.RestoreSelected
            RestoreSelected()
        End Sub

        ''' <summary>
        ''' Adds the row through the typed overload, so the same constraints apply, and returns the
        ''' new LanguagesRow as its interface.
        ''' </summary>
        Private Function AddLanguagesRowMissing(LanguageID As Integer, LanguageName As String, NeutralID As Integer, ColumnNumber As Integer, PreferredFont As String, PreferredSize As Integer, IetfLanguageTag As String) As IGdbLanguagesRow Implements IGdbLanguages.AddLanguagesRow
            Return AddLanguagesRow(LanguageID, LanguageName, NeutralID, ColumnNumber, PreferredFont, PreferredSize, IetfLanguageTag)
        End Function

        Private Function FindByLanguageIDMissing(LanguageID As Integer) As IGdbLanguagesRow Implements IGdbLanguages.FindByLanguageID
            Return FindByLanguageID(LanguageID)
        End Function

        ''' <summary>
        ''' Forwards to the typed FindByIetfTag. Because IetfLanguageTag is unique, at most one row
        ''' can carry a given tag.
        ''' </summary>
        Private Function FindByIetfTagMissing(IetfTag As String) As IGdbLanguagesRow Implements IGdbLanguages.FindByIetfTag
            Return FindByIetfTag(IetfTag)
        End Function

        ''' <summary>
        ''' As in the texts table, the array cast succeeds only if Select returns an array whose
        ''' element type implements IGdbLanguagesRow.
        ''' </summary>
        Private Function SelectMissing(filterExpression As String) As IGdbLanguagesRow() Implements IGdbLanguages.Select
            Return CType(Me.Select(filterExpression), IGdbLanguagesRow())
        End Function

        ''' <summary>
        ''' Sets each row's Selected flag from a current-user registry value named after the row's
        ''' IETF tag. A missing value counts as 0, which means not selected.
        ''' </summary>
        Public Sub RestoreSelected()
            ' CreateSubKey opens the key or creates it if it is missing, so the loop always has a
            ' key to read; Using closes the handle after the loop.
            Using regGdb As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegKeyGdb)
                For Each langRow As LanguagesRow In Me.Rows
                    ' CBool turns the stored number into the flag. For example, a row with tag
                    ' "de-DE" and a stored value of 1 becomes selected, while a value of 0, or no
                    ' value at all, leaves it unselected. Selected is not one of the seven columns
                    ' that InitClass sets up.
                    langRow.Selected = CBool(regGdb.GetValue(langRow.IetfLanguageTag, 0))
                Next
            End Using
        End Sub

    End Class

#End Region

End Class
