Partial Public Class GlobalDatabase
    Inherits Global.System.Data.DataSet
    Implements IGlobalDatabase

    ''' <summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class WordsRow
        Inherits Global.System.Data.DataRow
        Implements IGdbWordsRow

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

        #Region "IGdbWordsRow"
        Private Property WordID1 As Integer Implements IGdbWordsRow.WordID
            Get
                Return Me.WordID
            End Get
            Set(value As Integer)
                Me.WordID = value
            End Set
        End Property

        Private Property NeutralLanguageID1 As Integer Implements IGdbWordsRow.NeutralLanguageID
            Get
                Return Me.NeutralLanguageID
            End Get
            Set(value As Integer)
                Me.NeutralLanguageID = value
            End Set
        End Property

        Private Property WordText1 As String Implements IGdbWordsRow.WordText
            Get
                Return Me.WordText
            End Get
            Set(value As String)
                Me.WordText = value
            End Set
        End Property

        Private Property Ignored1 As Boolean Implements IGdbWordsRow.Ignored
            Get
                Return Me.Ignored
            End Get
            Set(value As Boolean)
                Me.Ignored = value
            End Set
        End Property
        #End Region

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
                Try 
                    Return CType(Me(Me.tableWordMap.WordIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WordID' in table 'WordMap' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableWordMap.WordIDColumn) = value
            End Set
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TextID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableWordMap.TextIDColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TextID' in table 'WordMap' is DBNull.", e)
                End Try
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

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsWordIDNull() As Boolean
            Return Me.IsNull(Me.tableWordMap.WordIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetWordIDNull()
            Me(Me.tableWordMap.WordIDColumn) = Global.System.Convert.DBNull
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsTextIDNull() As Boolean
            Return Me.IsNull(Me.tableWordMap.TextIDColumn)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetTextIDNull()
            Me(Me.tableWordMap.TextIDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class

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
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AcceleratorPosition' in table 'GeneralTextsNeutral' is DBNull.", e)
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
            If (Me.Table.ChildRelations("LanguagesGeneralIds1") Is Nothing) Then
                Return New GeneralIdsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("LanguagesGeneralIds1")),GeneralIdsRow())
            End If
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function GetGeneralTextsRows() As GeneralTextsRow()
            If (Me.Table.ChildRelations("LanguagesGeneralTexts1") Is Nothing) Then
                Return New GeneralTextsRow(-1) {}
            Else
                Return CType(MyBase.GetChildRows(Me.Table.ChildRelations("LanguagesGeneralTexts1")),GeneralTextsRow())
            End If
        End Function


        #Region "IGdbGeneralTextsNeutralRow"

        Private Property TextID1 As Integer Implements IGdbGeneralTextsNeutralRow.TextID
            Get
                Return Me.TextID
            End Get
            Set(value As Integer)
                Me.TextID = value
            End Set
        End Property

        Private Property StringID1 As Integer Implements IGdbGeneralTextsNeutralRow.StringID
            Get
                Return Me.StringID
            End Get
            Set(value As Integer)
                Me.StringID = value
            End Set
        End Property

        Private Property LanguageID1 As Integer Implements IGdbGeneralTextsNeutralRow.LanguageID
            Get
                Return Me.LanguageID
            End Get
            Set(value As Integer)
                Me.LanguageID = value
            End Set
        End Property

        Private Property LanguageText1 As String Implements IGdbGeneralTextsNeutralRow.LanguageText
            Get
                Return Me.LanguageText
            End Get
            Set(value As String)
                Me.LanguageText = value
            End Set
        End Property

        Private ReadOnly Property TextWithAccelerator As String Implements IGdbGeneralTextsNeutralRow.TextWithAccelerator
            Get
                Return If(Me.IsAcceleratorPositionNull, Me.LanguageText, modGlobalDbUtil.InsertAccelerator(Me.LanguageText,
                                                                                                           Me.AcceleratorPosition))
            End Get
        End Property

        Private Property AcceleratorPosition1 As Integer Implements IGdbGeneralTextsNeutralRow.AcceleratorPosition
            Get
                Return Me.AcceleratorPosition
            End Get
            Set(value As Integer)
                Me.AcceleratorPosition = value
            End Set
        End Property

        Private Property PreferredTranslation1 As Boolean Implements IGdbGeneralTextsNeutralRow.PreferredTranslation
            Get
                Return Me.PreferredTranslation
            End Get
            Set(value As Boolean)
                Me.PreferredTranslation = value
            End Set
        End Property

        Private Property NeutralID1 As Integer Implements IGdbGeneralTextsNeutralRow.NeutralID
            Get
                Return Me.NeutralID
            End Get
            Set(value As Integer)
                Me.NeutralID = value
            End Set
        End Property

        Private Function IsAcceleratorPositionNull1() As Boolean Implements IGdbGeneralTextsNeutralRow.IsAcceleratorPositionNull
            Return Me.IsAcceleratorPositionNull()
        End Function

        Private Function IsLanguageIDNull1() As Boolean Implements IGdbGeneralTextsNeutralRow.IsLanguageIDNull
            Return Me.IsLanguageIDNull()
        End Function

        Private Function IsLanguageTextNull1() As Boolean Implements IGdbGeneralTextsNeutralRow.IsLanguageTextNull
            Return Me.IsLanguageTextNull()
        End Function

        Private Function IsPreferredTranslationNull1() As Boolean Implements IGdbGeneralTextsNeutralRow.IsPreferredTranslationNull
            Return Me.IsPreferredTranslationNull()
        End Function

        Private Function IsStringIDNull1() As Boolean Implements IGdbGeneralTextsNeutralRow.IsStringIDNull
            Return Me.IsStringIDNull()
        End Function

        Private Function IsNeutralIDNull1() As Boolean Implements IGdbGeneralTextsNeutralRow.IsNeutralIDNull
            Return Me.IsNeutralIDNull()
        End Function

        Private Sub SetAcceleratorPositionNull1() Implements IGdbGeneralTextsNeutralRow.SetAcceleratorPositionNull
            Me.SetAcceleratorPositionNull()
        End Sub

        Private Sub SetLanguageIDNull1() Implements IGdbGeneralTextsNeutralRow.SetLanguageIDNull
            Me.SetLanguageIDNull()
        End Sub

        Private Sub SetLanguageTextNull1() Implements IGdbGeneralTextsNeutralRow.SetLanguageTextNull
            Me.SetLanguageTextNull()
        End Sub

        Private Sub SetPreferredTranslationNull1() Implements IGdbGeneralTextsNeutralRow.SetPreferredTranslationNull
            Me.SetPreferredTranslationNull()
        End Sub

        Private Sub SetStringIDNull1() Implements IGdbGeneralTextsNeutralRow.SetStringIDNull
            Me.SetStringIDNull()
        End Sub

        Private Sub SetNeutralIDNull1() Implements IGdbGeneralTextsNeutralRow.SetNeutralIDNull
            Me.SetNeutralIDNull()
        End Sub

        #End Region

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class GeneralAttributesRow
        Inherits Global.System.Data.DataRow

        Private tableGeneralAttributes As GeneralAttributesDataTable

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableGeneralAttributes = CType(Me.Table,GeneralAttributesDataTable)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Name() As String
            Get
                Return CType(Me(Me.tableGeneralAttributes.NameColumn),String)
            End Get
            Set
                Me(Me.tableGeneralAttributes.NameColumn) = value
            End Set
        End Property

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

    End Class

End Class
