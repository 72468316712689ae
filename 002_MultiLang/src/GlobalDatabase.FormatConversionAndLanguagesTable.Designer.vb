Partial Public Class GlobalDatabase
    Inherits Global.System.Data.DataSet
    
    Private Sub ConvertGlobalDbFormat_2_to_3(ByVal gdbn As Global.System.Data.OleDb.OleDbConnection)
        
        Dim schema As Global.System.Data.DataTable = gdbn.GetOleDbSchemaTable(Global.System.Data.OleDb.OleDbSchemaGuid.Tables,New Object() {Nothing, Nothing, "Words", "TABLE"})
        If (schema.Rows.Count = 0) Then
            Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand("CREATE TABLE Words ("& _ 
                    "  WordID             IDENTITY(1,1) NOT NULL,"& _ 
                    "  NeutralLanguageID  Integer NOT NULL,"& _ 
                    "  WordText           Varchar(255) WITH COMPRESSION NOT NULL,"& _ 
                    "  Ignored            Bit Default 0 NOT NULL,"& _ 
                    "  PRIMARY KEY(WordID))", gdbn)
            cmd.ExecuteNonQuery
            
            cmd = New Global.System.Data.OleDb.OleDbCommand("CREATE INDEX WordIndex ON Words(NeutralLanguageID, WordText)", gdbn)
            cmd.ExecuteNonQuery
        End If
        
        schema = gdbn.GetOleDbSchemaTable(Global.System.Data.OleDb.OleDbSchemaGuid.Tables,New Object() {Nothing, Nothing, "WordMap", "TABLE"})
        If (schema.Rows.Count = 0) Then
            Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand("CREATE TABLE WordMap ("& _ 
                    "  WordID             Integer NOT NULL,"& _ 
                    "  TextId             Integer NOT NULL,"& _ 
                    "  CONSTRAINT FK_WordMap_Words        FOREIGN KEY (WordID) REFERENCES Words(WordID),"& _ 
                    "  CONSTRAINT FK_WordMap_GeneralTexts FOREIGN KEY (TextID) REFERENCES GeneralTexts(TextID))", gdbn)
            cmd.ExecuteNonQuery
            
            cmd = New Global.System.Data.OleDb.OleDbCommand("CREATE INDEX WordIDIndex ON WordMap(WordID)", gdbn)
            cmd.ExecuteNonQuery
        End If
        
        Me.SaveGdbAttribute("DatabaseVersion", "3", 3)
    End Sub
    
    Private Sub ConvertGlobalDbFormat_3_to_4(ByVal gdbn As Global.System.Data.OleDb.OleDbConnection)
        
        Log("ConvertDbFormat_3_to_4")
        
        Dim schema As Global.System.Data.DataTable = gdbn.GetOleDbSchemaTable(Global.System.Data.OleDb.OleDbSchemaGuid.Columns,New Object() {Nothing, Nothing, "Languages", "IetfLanguageTag"})
        If (schema.Rows.Count = 0) Then
            Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand("ALTER TABLE Languages ADD IetfLanguageTag varchar(50) Default 'x-ML' NOT NULL", gdbn)
            cmd.ExecuteNonQuery
            '
            ' Set or detect IetfTag
            '
            Dim langId As Integer
            Dim interval As Integer = 1
            Dim command As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand("SELECT * FROM Languages", gdbn)
            Dim languageAdapter As Global.System.Data.OleDb.OleDbDataAdapter = New Global.System.Data.OleDb.OleDbDataAdapter(command)
            Dim builder As Global.System.Data.OleDb.OleDbCommandBuilder = New Global.System.Data.OleDb.OleDbCommandBuilder(languageAdapter)
            Dim languageTable As Global.System.Data.DataTable = New Global.System.Data.DataTable()
            languageAdapter.Fill(languageTable)
            Dim row As Global.System.Data.DataRow
            For Each row In languageTable.Rows
                Dim ietfTag As String
                Dim culture As Global.System.Globalization.CultureInfo
                
                langId = CType(row("LanguageID"), Integer)
                Try 
                    culture = New Global.System.Globalization.CultureInfo(langId)
                    ietfTag = culture.Name
                Catch ex2 As Global.System.Exception
                    langId = CType(row("NeutralID"), Integer)
                    Try 
                        culture = New Global.System.Globalization.CultureInfo(langId)
                        ietfTag = (culture.Name & "-x-ML"+interval.ToString)
                    Catch ex As Global.System.Exception
                        ietfTag = ("x-ML"+interval.ToString)
                    End Try
                    interval = (interval + 1)
                End Try
                row("IetfLanguageTag") = ietfTag
            Next
            languageAdapter.Update(languageTable)
            '
            ' Add UniqueIetfLanguageTag index
            '
            cmd = New Global.System.Data.OleDb.OleDbCommand("CREATE UNIQUE INDEX UniqueIetfLanguageTag ON Languages(IetfLanguageTag)", gdbn)
            cmd.ExecuteNonQuery
        End If
        
        Me.SaveGdbAttribute("DatabaseVersion", "4", 4)
    End Sub
    
    Private Sub GlobalDatabaseDoctor()
        
    End Sub
    
    Private Sub SaveGdbAttribute(ByVal Name As String, ByVal StringVal As String, ByVal NumVal As Integer)
        
        Dim cmd As Global.System.Data.OleDb.OleDbCommand = New Global.System.Data.OleDb.OleDbCommand("SELECT Count(*) FROM GeneralAttributes WHERE Name = 'DatabaseVersion'", mConnection)
        Dim count As Integer = CType(cmd.ExecuteScalar,Integer)
        If (count = 0) Then
            cmd = New Global.System.Data.OleDb.OleDbCommand("INSERT INTO GeneralAttributes ( Name, TextValue, NumValue ) VALUES ( ?, ?, ? )", mConnection)
            cmd.Parameters.AddWithValue("Name", Name)
            cmd.Parameters.AddWithValue("TextValue", StringVal)
            cmd.Parameters.AddWithValue("NumValue", NumVal)
            cmd.ExecuteNonQuery
        Else
            cmd = New Global.System.Data.OleDb.OleDbCommand("UPDATE GeneralAttributes SET TextValue=?, NumValue=? WHERE Name=?", mConnection)
            cmd.Parameters.AddWithValue("TextValue", StringVal)
            cmd.Parameters.AddWithValue("NumValue", NumVal)
            cmd.Parameters.AddWithValue("Name", Name)
            cmd.ExecuteNonQuery
        End If
    End Sub
    
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class LanguagesDataTable
        Inherits Global.System.Data.TypedTableBase(Of LanguagesRow)
        Implements IGdbLanguages
        
        Private columnLanguageID As Global.System.Data.DataColumn
        
        Private columnLanguageName As Global.System.Data.DataColumn
        
        Private columnNeutralID As Global.System.Data.DataColumn
        
        Private columnColumnNumber As Global.System.Data.DataColumn
        
        Private columnPreferredFont As Global.System.Data.DataColumn
        
        Private columnPreferredSize As Global.System.Data.DataColumn
        
        Private columnIetfLanguageTag As Global.System.Data.DataColumn
        
        Private Const RegKeyGdb As String = "Software\Solritec\GlobalDatabase"
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "Languages"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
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
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LanguageIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLanguageID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LanguageNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLanguageName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NeutralIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNeutralID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ColumnNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnColumnNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PreferredFontColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreferredFont
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PreferredSizeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPreferredSize
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IetfLanguageTagColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIetfLanguageTag
            End Get
        End Property
        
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As LanguagesRow
            Get
                Return CType(Me.Rows(index),LanguagesRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event LanguagesRowChanging As LanguagesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event LanguagesRowChanged As LanguagesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event LanguagesRowDeleting As LanguagesRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event LanguagesRowDeleted As LanguagesRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddLanguagesRow(ByVal row As LanguagesRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddLanguagesRow(ByVal LanguageID As Integer, ByVal LanguageName As String, ByVal NeutralID As Integer, ByVal ColumnNumber As Integer, ByVal PreferredFont As String, ByVal PreferredSize As Integer, ByVal IetfLanguageTag As String) As LanguagesRow
            Dim rowLanguagesRow As LanguagesRow = CType(Me.NewRow,LanguagesRow)
            Dim columnValuesArray() As Object = New Object() {LanguageID, LanguageName, NeutralID, ColumnNumber, PreferredFont, PreferredSize, IetfLanguageTag}
            rowLanguagesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowLanguagesRow)
            Return rowLanguagesRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByLanguageID(ByVal LanguageID As Integer) As LanguagesRow
            Return CType(Me.Rows.Find(New Object() {LanguageID}),LanguagesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As LanguagesDataTable = CType(MyBase.Clone,LanguagesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New LanguagesDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnLanguageID = MyBase.Columns("LanguageID")
            Me.columnLanguageName = MyBase.Columns("LanguageName")
            Me.columnNeutralID = MyBase.Columns("NeutralID")
            Me.columnColumnNumber = MyBase.Columns("ColumnNumber")
            Me.columnPreferredFont = MyBase.Columns("PreferredFont")
            Me.columnPreferredSize = MyBase.Columns("PreferredSize")
            Me.columnIetfLanguageTag = MyBase.Columns("IetfLanguageTag")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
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
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnLanguageID}, true))
            Me.columnLanguageID.AllowDBNull = false
            Me.columnLanguageID.Unique = true
            Me.columnLanguageName.AllowDBNull = false
            Me.columnLanguageName.MaxLength = 50
            Me.columnNeutralID.AllowDBNull = false
            Me.columnPreferredFont.MaxLength = 50
            Me.columnIetfLanguageTag.AllowDBNull = false
            Me.columnIetfLanguageTag.MaxLength = 50
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewLanguagesRow() As LanguagesRow
            Return CType(Me.NewRow,LanguagesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New LanguagesRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(LanguagesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.LanguagesRowChangedEvent) Is Nothing) Then
                RaiseEvent LanguagesRowChanged(Me, New LanguagesRowChangeEvent(CType(e.Row,LanguagesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.LanguagesRowChangingEvent) Is Nothing) Then
                RaiseEvent LanguagesRowChanging(Me, New LanguagesRowChangeEvent(CType(e.Row,LanguagesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.LanguagesRowDeletedEvent) Is Nothing) Then
                RaiseEvent LanguagesRowDeleted(Me, New LanguagesRowChangeEvent(CType(e.Row,LanguagesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.LanguagesRowDeletingEvent) Is Nothing) Then
                RaiseEvent LanguagesRowDeleting(Me, New LanguagesRowChangeEvent(CType(e.Row,LanguagesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveLanguagesRow(ByVal row As LanguagesRow)
            Me.Rows.Remove(row)
        End Sub
        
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
        
        Private ReadOnly Property IGdbLanguages_Count() As Integer Implements IGdbLanguages.Count
            Get
                Return Me.Count
            End Get
        End Property
        
        Private ReadOnly Property IGdbLanguages_Item(ByVal index As Integer) As IGdbLanguagesRow Implements IGdbLanguages.Item
            Get
                Return Me.Item(index)
            End Get
        End Property
        
        Private ReadOnly Property IGdbLanguages_Rows() As System.Data.DataRowCollection Implements IGdbLanguages.Rows
            Get
                Return Me.Rows
            End Get
        End Property
        
        Private Overloads Sub IGdbLanguages_Clear() Implements IGdbLanguages.Clear
            Me.Clear
        End Sub
        
        Private Overloads Sub IGdbLanguages_RestoreSelected() Implements IGdbLanguages.RestoreSelected
            Me.RestoreSelected
        End Sub
        
        Private Overloads Sub IGdbLanguages_SaveSelected() Implements IGdbLanguages.SaveSelected
            Me.SaveSelected
        End Sub
        
        Private Overloads Function IGdbLanguages_AddLanguagesRow(ByVal LanguageID As Integer, ByVal LanguageName As String, ByVal NeutralID As Integer, ByVal ColumnNumber As Integer, ByVal PreferredFont As String, ByVal PreferredSize As Integer, ByVal IetfLanguageTag As String) As IGdbLanguagesRow Implements IGdbLanguages.AddLanguagesRow
            Return Me.AddLanguagesRow(LanguageID, LanguageName, NeutralID, ColumnNumber, PreferredFont, PreferredSize, IetfLanguageTag)
        End Function
        
        Private Function IGdbLanguages_FindByLanguageID(ByVal LanguageID As Integer) As IGdbLanguagesRow Implements IGdbLanguages.FindByLanguageID
            Return Me.FindByLanguageID(LanguageID)
        End Function
        
        Private Function IGdbLanguages_FindByIetfTag(ByVal IetfTag As String) As IGdbLanguagesRow Implements IGdbLanguages.FindByIetfTag
            Return Me.FindByIetfTag(IetfTag)
        End Function
        
        Private Function IGdbLanguages_Select(ByVal filterExpression As String) As IGdbLanguagesRow() Implements IGdbLanguages.Select
            Return CType(MyBase.Select(filterExpression),LanguagesRow())
        End Function
    End Class
    
End Class
