Option Strict Off
Option Explicit On

Partial Public Class GdbSqlCompact
    Inherits Global.System.Data.DataSet
    Implements IGlobalDatabase
    
    Partial Public Class GeneralAttributesRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TextValue() As String
            Get
                Try 
                    Return CType(Me(Me.tableGeneralAttributes.TextValueColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TextValue' in table 'GeneralAttributes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralAttributes.TextValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NumValue() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGeneralAttributes.NumValueColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NumValue' in table 'GeneralAttributes' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralAttributes.NumValueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTextValueNull() As Boolean
            Return Me.IsNull(Me.tableGeneralAttributes.TextValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTextValueNull()
            Me(Me.tableGeneralAttributes.TextValueColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsNumValueNull() As Boolean
            Return Me.IsNull(Me.tableGeneralAttributes.NumValueColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetNumValueNull()
            Me(Me.tableGeneralAttributes.NumValueColumn) = Global.System.Convert.DBNull
        End Sub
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
        Public Property StringID() As Integer Implements IGdbGeneralIdsRow.StringID
            Get
                Return CType(Me(Me.tableGeneralIds.StringIDColumn),Integer)
            End Get
            Set
                Me(Me.tableGeneralIds.StringIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OriginalLanguage() As Integer Implements IGdbGeneralIdsRow.OriginalLanguage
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
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_GeneralIds_Languages")),LanguagesRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_GeneralIds_Languages"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GeneralTextsNeutralRow() As GeneralTextsNeutralRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_GeneralIds_Languages1")),GeneralTextsNeutralRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_GeneralIds_Languages1"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOriginalLanguageNull() As Boolean Implements IGdbGeneralIdsRow.IsOriginalLanguageNull
            Return Me.IsNull(Me.tableGeneralIds.OriginalLanguageColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOriginalLanguageNull() Implements IGdbGeneralIdsRow.SetOriginalLanguageNull
            Me(Me.tableGeneralIds.OriginalLanguageColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralTextsRows() As GeneralTextsRow()
            If (Me.Table.ChildRelations("FK_GeneralTexts_GeneralIds") Is Nothing) Then
                Return New GeneralTextsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_GeneralTexts_GeneralIds")),GeneralTextsRow())
            End If
        End Function
        
        Private Property IGdbGeneralIdsRow_GeneralTextsNeutralRow_Property() As IGdbGeneralTextsNeutralRow Implements IGdbGeneralIdsRow.GeneralTextsNeutralRow
            Get
                Return Me.GeneralTextsNeutralRow
            End Get
            Set
                Me.GeneralTextsNeutralRow = CType(value,GeneralTextsNeutralRow)
            End Set
        End Property
        
        Private Property IGdbGeneralIdsRow_LanguagesRow_Property() As IGdbLanguagesRow Implements IGdbGeneralIdsRow.LanguagesRow
            Get
                Return Me.LanguagesRow
            End Get
            Set
                Me.LanguagesRow = CType(value,LanguagesRow)
            End Set
        End Property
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
        Public Property TextID() As Integer Implements IGdbGeneralTextsRow.TextID
            Get
                Return CType(Me(Me.tableGeneralTexts.TextIDColumn),Integer)
            End Get
            Set
                Me(Me.tableGeneralTexts.TextIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StringID() As Integer Implements IGdbGeneralTextsRow.StringID
            Get
                Return CType(Me(Me.tableGeneralTexts.StringIDColumn),Integer)
            End Get
            Set
                Me(Me.tableGeneralTexts.StringIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageID() As Integer Implements IGdbGeneralTextsRow.LanguageID
            Get
                Return CType(Me(Me.tableGeneralTexts.LanguageIDColumn),Integer)
            End Get
            Set
                Me(Me.tableGeneralTexts.LanguageIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageText() As String Implements IGdbGeneralTextsRow.LanguageText
            Get
                Return CType(Me(Me.tableGeneralTexts.LanguageTextColumn),String)
            End Get
            Set
                Me(Me.tableGeneralTexts.LanguageTextColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AcceleratorPosition() As Integer Implements IGdbGeneralTextsRow.AcceleratorPosition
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
        Public Property PreferredTranslation() As Boolean Implements IGdbGeneralTextsRow.PreferredTranslation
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
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_GeneralTexts_GeneralIds")),GeneralIdsRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_GeneralTexts_GeneralIds"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguagesRow() As LanguagesRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_GeneralTexts_Languages")),LanguagesRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_GeneralTexts_Languages"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GeneralTextsNeutralRow() As GeneralTextsNeutralRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_GeneralTexts_Languages1")),GeneralTextsNeutralRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_GeneralTexts_Languages1"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAcceleratorPositionNull() As Boolean Implements IGdbGeneralTextsRow.IsAcceleratorPositionNull
            Return Me.IsNull(Me.tableGeneralTexts.AcceleratorPositionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAcceleratorPositionNull() Implements IGdbGeneralTextsRow.SetAcceleratorPositionNull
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
        
        Public Sub DeleteMe() Implements IGdbGeneralTextsRow.DeleteMe
            
            Dim Connection1 As System.Data.SqlServerCe.SqlCeConnection = CType(gdb,GdbSqlCompact).mConnection
            Using delcmd As System.Data.SqlServerCe.SqlCeCommand = New System.Data.SqlServerCe.SqlCeCommand("DELETE FROM WordMap WHERE TextID = @TextID", Connection1)
                delcmd.Parameters.AddWithValue("@TextID", Me.TextID)
                delcmd.ExecuteNonQuery()
            End Using
            
            Delete()
        End Sub
        
        Private ReadOnly Property IGdbGeneralTextsRow_TextWithAccelerator() As String Implements IGdbGeneralTextsRow.TextWithAccelerator
            Get
                If (Me.IsAcceleratorPositionNull) Then
                    Return LanguageText
                Else
                    Return modGlobalDbUtil.InsertAccelerator(LanguageText, AcceleratorPosition)
                End If
            End Get
        End Property
        
        Private Property IGdbGeneralTextsRow_GeneralIdsRow_Property() As IGdbGeneralIdsRow Implements IGdbGeneralTextsRow.GeneralIdsRow
            Get
                Return Me.GeneralIdsRow
            End Get
            Set
                Me.GeneralIdsRow = CType(value,GeneralIdsRow)
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_LanguagesRow_Property() As IGdbLanguagesRow Implements IGdbGeneralTextsRow.LanguagesRow
            Get
                Return Me.LanguagesRow
            End Get
            Set
                Me.LanguagesRow = CType(value,LanguagesRow)
            End Set
        End Property
        
        Private Property IGdbGeneralTextsRow_GeneralTextsNeutralRow_Property() As IGdbGeneralTextsNeutralRow Implements IGdbGeneralTextsRow.GeneralTextsNeutralRow
            Get
                Return Me.GeneralTextsNeutralRow
            End Get
            Set
                Me.GeneralTextsNeutralRow = CType(value,GeneralTextsNeutralRow)
            End Set
        End Property
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class LanguagesRow
        Inherits Global.System.Data.DataRow
        Implements IGdbLanguagesRow
        
        Private tableLanguages As LanguagesDataTable
        
        Private mSelected As Boolean = False
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableLanguages = CType(Me.Table,LanguagesDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageID() As Integer Implements IGdbLanguagesRow.LanguageID
            Get
                Return CType(Me(Me.tableLanguages.LanguageIDColumn),Integer)
            End Get
            Set
                Me(Me.tableLanguages.LanguageIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageName() As String Implements IGdbLanguagesRow.LanguageName
            Get
                Return CType(Me(Me.tableLanguages.LanguageNameColumn),String)
            End Get
            Set
                Me(Me.tableLanguages.LanguageNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NeutralID() As Integer Implements IGdbLanguagesRow.NeutralID
            Get
                Return CType(Me(Me.tableLanguages.NeutralIDColumn),Integer)
            End Get
            Set
                Me(Me.tableLanguages.NeutralIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ColumnNumber() As Integer Implements IGdbLanguagesRow.ColumnNumber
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
        Public Property PreferredFont() As String Implements IGdbLanguagesRow.PreferredFont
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
        Public Property PreferredSize() As Integer Implements IGdbLanguagesRow.PreferredSize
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
        Public Property IetfLanguageTag() As String Implements IGdbLanguagesRow.IetfLanguageTag
            Get
                Return CType(Me(Me.tableLanguages.IetfLanguageTagColumn),String)
            End Get
            Set
                Me(Me.tableLanguages.IetfLanguageTagColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsColumnNumberNull() As Boolean Implements IGdbLanguagesRow.IsColumnNumberNull
            Return Me.IsNull(Me.tableLanguages.ColumnNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetColumnNumberNull() Implements IGdbLanguagesRow.SetColumnNumberNull
            Me(Me.tableLanguages.ColumnNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreferredFontNull() As Boolean Implements IGdbLanguagesRow.IsPreferredFontNull
            Return Me.IsNull(Me.tableLanguages.PreferredFontColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreferredFontNull() Implements IGdbLanguagesRow.SetPreferredFontNull
            Me(Me.tableLanguages.PreferredFontColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreferredSizeNull() As Boolean Implements IGdbLanguagesRow.IsPreferredSizeNull
            Return Me.IsNull(Me.tableLanguages.PreferredSizeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreferredSizeNull() Implements IGdbLanguagesRow.SetPreferredSizeNull
            Me(Me.tableLanguages.PreferredSizeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralIdsRows() As GeneralIdsRow()
            If (Me.Table.ChildRelations("FK_GeneralIds_Languages") Is Nothing) Then
                Return New GeneralIdsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_GeneralIds_Languages")),GeneralIdsRow())
            End If
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralTextsRows() As GeneralTextsRow()
            If (Me.Table.ChildRelations("FK_GeneralTexts_Languages") Is Nothing) Then
                Return New GeneralTextsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_GeneralTexts_Languages")),GeneralTextsRow())
            End If
        End Function
        
        Private Property IGdbLanguagesRow_Selected_Property() As Boolean Implements IGdbLanguagesRow.Selected
            Get
                Return Selected
            End Get
            Set
                Selected = value
            End Set
        End Property
        
        Public Property Selected() As Boolean
            Get
                Return mSelected
            End Get
            Set
                mSelected = Value
            End Set
        End Property
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class WordMapRow
        Inherits Global.System.Data.DataRow
        
        Private tableWordMap As WordMapDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableWordMap = CType(Me.Table,WordMapDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WordID() As Integer
            Get
                Return CType(Me(Me.tableWordMap.WordIDColumn),Integer)
            End Get
            Set
                Me(Me.tableWordMap.WordIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TextID() As Integer
            Get
                Return CType(Me(Me.tableWordMap.TextIDColumn),Integer)
            End Get
            Set
                Me(Me.tableWordMap.TextIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property GeneralTextsRow() As GeneralTextsRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_WordMap_GeneralTexts")),GeneralTextsRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_WordMap_GeneralTexts"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WordsRow() As WordsRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("FK_WordMap_Words")),WordsRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("FK_WordMap_Words"))
            End Set
        End Property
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
        Public Property WordID() As Integer Implements IGdbWordsRow.WordID
            Get
                Return CType(Me(Me.tableWords.WordIDColumn),Integer)
            End Get
            Set
                Me(Me.tableWords.WordIDColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
