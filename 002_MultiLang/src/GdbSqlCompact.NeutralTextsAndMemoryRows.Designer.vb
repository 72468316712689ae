Option Strict Off
Option Explicit On

Partial Public Class GdbSqlCompact
    Inherits Global.System.Data.DataSet
    Implements IGlobalDatabase

    Partial Public Class WordsRow
        Inherits Global.System.Data.DataRow
        Implements IGdbWordsRow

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

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Ignored() As Boolean
            Get
                Return CType(Me(Me.tableWords.IgnoredColumn),Boolean)
            End Get
            Set
                Me(Me.tableWords.IgnoredColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetWordMapRows() As WordMapRow()
            If (Me.Table.ChildRelations("FK_WordMap_Words") Is Nothing) Then
                Return New WordMapRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_WordMap_Words")),WordMapRow())
            End If
        End Function

        ' Interface implementations
        Private Property IGdbWordsRow_NeutralLanguageID() As Integer Implements IGdbWordsRow.NeutralLanguageID
            Get
                Return Me.NeutralLanguageID
            End Get
            Set(value As Integer)
                Me.NeutralLanguageID = value
            End Set
        End Property
        Private Property IGdbWordsRow_WordText() As String Implements IGdbWordsRow.WordText
            Get
                Return Me.WordText
            End Get
            Set(value As String)
                Me.WordText = value
            End Set
        End Property
        Private Property IGdbWordsRow_Ignored() As Boolean Implements IGdbWordsRow.Ignored
            Get
                Return Me.Ignored
            End Get
            Set(value As Boolean)
                Me.Ignored = value
            End Set
        End Property

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class GeneralTextsNeutralRow
        Inherits Global.System.Data.DataRow
        Implements IGdbGeneralTextsNeutralRow

        Private tableGeneralTextsNeutral As GeneralTextsNeutralDataTable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableGeneralTextsNeutral = CType(Me.Table,GeneralTextsNeutralDataTable)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TextID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGeneralTextsNeutral.TextIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TextID' in table 'GeneralTextsNeutral' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralTextsNeutral.TextIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StringID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGeneralTextsNeutral.StringIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StringID' in table 'GeneralTextsNeutral' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralTextsNeutral.StringIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGeneralTextsNeutral.LanguageIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LanguageID' in table 'GeneralTextsNeutral' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralTextsNeutral.LanguageIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LanguageText() As String
            Get
                Try 
                    Return CType(Me(Me.tableGeneralTextsNeutral.LanguageTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LanguageText' in table 'GeneralTextsNeutral' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralTextsNeutral.LanguageTextColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property AcceleratorPosition() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGeneralTextsNeutral.AcceleratorPositionColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AcceleratorPosition' in table 'GeneralTextsNeutral' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralTextsNeutral.AcceleratorPositionColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property PreferredTranslation() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableGeneralTextsNeutral.PreferredTranslationColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PreferredTranslation' in table 'GeneralTextsNeutral' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralTextsNeutral.PreferredTranslationColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NeutralID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableGeneralTextsNeutral.NeutralIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NeutralID' in table 'GeneralTextsNeutral' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableGeneralTextsNeutral.NeutralIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTextIDNull() As Boolean
            Return Me.IsNull(Me.tableGeneralTextsNeutral.TextIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTextIDNull()
            Me(Me.tableGeneralTextsNeutral.TextIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsStringIDNull() As Boolean
            Return Me.IsNull(Me.tableGeneralTextsNeutral.StringIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetStringIDNull()
            Me(Me.tableGeneralTextsNeutral.StringIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLanguageIDNull() As Boolean
            Return Me.IsNull(Me.tableGeneralTextsNeutral.LanguageIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLanguageIDNull()
            Me(Me.tableGeneralTextsNeutral.LanguageIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLanguageTextNull() As Boolean
            Return Me.IsNull(Me.tableGeneralTextsNeutral.LanguageTextColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLanguageTextNull()
            Me(Me.tableGeneralTextsNeutral.LanguageTextColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsAcceleratorPositionNull() As Boolean
            Return Me.IsNull(Me.tableGeneralTextsNeutral.AcceleratorPositionColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetAcceleratorPositionNull()
            Me(Me.tableGeneralTextsNeutral.AcceleratorPositionColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsPreferredTranslationNull() As Boolean
            Return Me.IsNull(Me.tableGeneralTextsNeutral.PreferredTranslationColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetPreferredTranslationNull()
            Me(Me.tableGeneralTextsNeutral.PreferredTranslationColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsNeutralIDNull() As Boolean
            Return Me.IsNull(Me.tableGeneralTextsNeutral.NeutralIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetNeutralIDNull()
            Me(Me.tableGeneralTextsNeutral.NeutralIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralIdsRows() As GeneralIdsRow()
            If (Me.Table.ChildRelations("FK_GeneralIds_Languages1") Is Nothing) Then
                Return New GeneralIdsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_GeneralIds_Languages1")),GeneralIdsRow())
            End If
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralTextsRows() As GeneralTextsRow()
            If (Me.Table.ChildRelations("FK_GeneralTexts_Languages1") Is Nothing) Then
                Return New GeneralTextsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("FK_GeneralTexts_Languages1")),GeneralTextsRow())
            End If
        End Function

        ' Interface implementations
        Private Property IGdbGeneralTextsNeutralRow_TextID() As Integer Implements IGdbGeneralTextsNeutralRow.TextID
            Get
                Return Me.TextID
            End Get
            Set(value As Integer)
                Me.TextID = value
            End Set
        End Property
        Private Property IGdbGeneralTextsNeutralRow_StringID() As Integer Implements IGdbGeneralTextsNeutralRow.StringID
            Get
                Return Me.StringID
            End Get
            Set(value As Integer)
                Me.StringID = value
            End Set
        End Property
        Private Property IGdbGeneralTextsNeutralRow_LanguageID() As Integer Implements IGdbGeneralTextsNeutralRow.LanguageID
            Get
                Return Me.LanguageID
            End Get
            Set(value As Integer)
                Me.LanguageID = value
            End Set
        End Property
        Private Property IGdbGeneralTextsNeutralRow_LanguageText() As String Implements IGdbGeneralTextsNeutralRow.LanguageText
            Get
                Return Me.LanguageText
            End Get
            Set(value As String)
                Me.LanguageText = value
            End Set
        End Property
        Private ReadOnly Property IGdbGeneralTextsNeutralRow_TextWithAccelerator() As String Implements IGdbGeneralTextsNeutralRow.TextWithAccelerator
            Get
                If Me.IsAcceleratorPositionNull() Then
                    Return Me.LanguageText
                End If
                Return modGlobalDbUtil.InsertAccelerator(Me.LanguageText, Me.AcceleratorPosition)
            End Get
        End Property
        Private Property IGdbGeneralTextsNeutralRow_AcceleratorPosition() As Integer Implements IGdbGeneralTextsNeutralRow.AcceleratorPosition
            Get
                Return Me.AcceleratorPosition
            End Get
            Set(value As Integer)
                Me.AcceleratorPosition = value
            End Set
        End Property
        Private Property IGdbGeneralTextsNeutralRow_PreferredTranslation() As Boolean Implements IGdbGeneralTextsNeutralRow.PreferredTranslation
            Get
                Return Me.PreferredTranslation
            End Get
            Set(value As Boolean)
                Me.PreferredTranslation = value
            End Set
        End Property
        Private Property IGdbGeneralTextsNeutralRow_NeutralID() As Integer Implements IGdbGeneralTextsNeutralRow.NeutralID
            Get
                Return Me.NeutralID
            End Get
            Set(value As Integer)
                Me.NeutralID = value
            End Set
        End Property
        Private Function IGdbGeneralTextsNeutralRow_IsAcceleratorPositionNull() As Boolean Implements IGdbGeneralTextsNeutralRow.IsAcceleratorPositionNull
            Return Me.IsAcceleratorPositionNull()
        End Function
        Private Function IGdbGeneralTextsNeutralRow_IsLanguageIDNull() As Boolean Implements IGdbGeneralTextsNeutralRow.IsLanguageIDNull
            Return Me.IsLanguageIDNull()
        End Function
        Private Function IGdbGeneralTextsNeutralRow_IsLanguageTextNull() As Boolean Implements IGdbGeneralTextsNeutralRow.IsLanguageTextNull
            Return Me.IsLanguageTextNull()
        End Function
        Private Function IGdbGeneralTextsNeutralRow_IsPreferredTranslationNull() As Boolean Implements IGdbGeneralTextsNeutralRow.IsPreferredTranslationNull
            Return Me.IsPreferredTranslationNull()
        End Function
        Private Function IGdbGeneralTextsNeutralRow_IsStringIDNull() As Boolean Implements IGdbGeneralTextsNeutralRow.IsStringIDNull
            Return Me.IsStringIDNull()
        End Function
        Private Function IGdbGeneralTextsNeutralRow_IsNeutralIDNull() As Boolean Implements IGdbGeneralTextsNeutralRow.IsNeutralIDNull
            Return Me.IsNeutralIDNull()
        End Function
        Private Sub IGdbGeneralTextsNeutralRow_SetAcceleratorPositionNull() Implements IGdbGeneralTextsNeutralRow.SetAcceleratorPositionNull
            Me.SetAcceleratorPositionNull()
        End Sub
        Private Sub IGdbGeneralTextsNeutralRow_SetLanguageIDNull() Implements IGdbGeneralTextsNeutralRow.SetLanguageIDNull
            Me.SetLanguageIDNull()
        End Sub
        Private Sub IGdbGeneralTextsNeutralRow_SetLanguageTextNull() Implements IGdbGeneralTextsNeutralRow.SetLanguageTextNull
            Me.SetLanguageTextNull()
        End Sub
        Private Sub IGdbGeneralTextsNeutralRow_SetPreferredTranslationNull() Implements IGdbGeneralTextsNeutralRow.SetPreferredTranslationNull
            Me.SetPreferredTranslationNull()
        End Sub
        Private Sub IGdbGeneralTextsNeutralRow_SetStringIDNull() Implements IGdbGeneralTextsNeutralRow.SetStringIDNull
            Me.SetStringIDNull()
        End Sub
        Private Sub IGdbGeneralTextsNeutralRow_SetNeutralIDNull() Implements IGdbGeneralTextsNeutralRow.SetNeutralIDNull
            Me.SetNeutralIDNull()
        End Sub

    End Class

    Partial Public Class TranslationMemoryRow
        Inherits Global.System.Data.DataRow
        Implements IGdbTranslationMemoryRow

        Private tableTranslationMemory As TranslationMemoryDataTable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTranslationMemory = CType(Me.Table,TranslationMemoryDataTable)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TextID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.TextIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TextID' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.TextIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StringID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.StringIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'StringID' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.StringIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WordID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.WordIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WordID' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.WordIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property WordText() As String
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.WordTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WordText' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.WordTextColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NewLanguageID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.NewLanguageIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NewLanguageID' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.NewLanguageIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OldLanguageID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.OldLanguageIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OldLanguageID' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.OldLanguageIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NewLanguageName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.NewLanguageNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NewLanguageName' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.NewLanguageNameColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OldLanguageName() As String
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.OldLanguageNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OldLanguageName' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.OldLanguageNameColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OriginalText() As String
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.OriginalTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OriginalText' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.OriginalTextColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TargetText() As String
            Get
                Try 
                    Return CType(Me(Me.tableTranslationMemory.TargetTextColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TargetText' in table 'TranslationMemory' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableTranslationMemory.TargetTextColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTextIDNull() As Boolean
            Return Me.IsNull(Me.tableTranslationMemory.TextIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTextIDNull()
            Me(Me.tableTranslationMemory.TextIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsStringIDNull() As Boolean
            Return Me.IsNull(Me.tableTranslationMemory.StringIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetStringIDNull()
            Me(Me.tableTranslationMemory.StringIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsWordIDNull() As Boolean
            Return Me.IsNull(Me.tableTranslationMemory.WordIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetWordIDNull()
            Me(Me.tableTranslationMemory.WordIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsWordTextNull() As Boolean
            Return Me.IsNull(Me.tableTranslationMemory.WordTextColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetWordTextNull()
            Me(Me.tableTranslationMemory.WordTextColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsNewLanguageIDNull() As Boolean
            Return Me.IsNull(Me.tableTranslationMemory.NewLanguageIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetNewLanguageIDNull()
            Me(Me.tableTranslationMemory.NewLanguageIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOldLanguageIDNull() As Boolean
            Return Me.IsNull(Me.tableTranslationMemory.OldLanguageIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOldLanguageIDNull()
            Me(Me.tableTranslationMemory.OldLanguageIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsNewLanguageNameNull() As Boolean
            Return Me.IsNull(Me.tableTranslationMemory.NewLanguageNameColumn)
        End Function

    End Class

End Class
