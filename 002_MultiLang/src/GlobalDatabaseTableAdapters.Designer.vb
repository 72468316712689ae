Namespace GlobalDatabaseTableAdapters

    '''<summary>
    '''Reads and writes the Languages table.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class LanguagesTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter

        Private _connection As Global.System.Data.OleDb.OleDbConnection

        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.OleDb.OleDbConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                For Each command As Global.System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.OleDb.OleDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.OleDb.OleDbParameter
            Return New Global.System.Data.OleDb.OleDbParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "Languages"
            tableMapping.ColumnMappings.Add("LanguageID", "LanguageID")
            tableMapping.ColumnMappings.Add("LanguageName", "LanguageName")
            tableMapping.ColumnMappings.Add("NeutralID", "NeutralID")
            tableMapping.ColumnMappings.Add("ColumnNumber", "ColumnNumber")
            tableMapping.ColumnMappings.Add("PreferredFont", "PreferredFont")
            tableMapping.ColumnMappings.Add("PreferredSize", "PreferredSize")
            tableMapping.ColumnMappings.Add("IetfLanguageTag", "IetfLanguageTag")
            Me._adapter.TableMappings.Add(tableMapping)
            Me._adapter.DeleteCommand = New Global.System.Data.OleDb.OleDbCommand("DELETE FROM [Languages] WHERE ([LanguageID] = ?)", Me.Connection)
            Me._adapter.DeleteCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID", Global.System.Data.DataRowVersion.Original))
            Me._adapter.InsertCommand = New Global.System.Data.OleDb.OleDbCommand("INSERT INTO [Languages] ([LanguageID], [LanguageName], [NeutralID], [ColumnNumber], [PreferredFont]," & _
                " [PreferredSize], [IetfLanguageTag]) VALUES (?, ?, ?, ?, ?, ?, ?)", Me.Connection)
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p2", Global.System.Data.OleDb.OleDbType.VarWChar, "LanguageName"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p3", Global.System.Data.OleDb.OleDbType.[Integer], "NeutralID"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p4", Global.System.Data.OleDb.OleDbType.[Integer], "ColumnNumber"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p5", Global.System.Data.OleDb.OleDbType.VarWChar, "PreferredFont"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p6", Global.System.Data.OleDb.OleDbType.[Integer], "PreferredSize"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p7", Global.System.Data.OleDb.OleDbType.VarWChar, "IetfLanguageTag"))
            Me._adapter.UpdateCommand = New Global.System.Data.OleDb.OleDbCommand("UPDATE [Languages] SET [LanguageID] = ?, [LanguageName] = ?, [NeutralID] = ?, [ColumnNumber] = ?, [P" & _
                "referredFont] = ?, [PreferredSize] = ?, [IetfLanguageTag] = ? WHERE ([LanguageID] = ?)", Me.Connection)
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p2", Global.System.Data.OleDb.OleDbType.VarWChar, "LanguageName"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p3", Global.System.Data.OleDb.OleDbType.[Integer], "NeutralID"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p4", Global.System.Data.OleDb.OleDbType.[Integer], "ColumnNumber"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p5", Global.System.Data.OleDb.OleDbType.VarWChar, "PreferredFont"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p6", Global.System.Data.OleDb.OleDbType.[Integer], "PreferredSize"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p7", Global.System.Data.OleDb.OleDbType.VarWChar, "IetfLanguageTag"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p8", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID", Global.System.Data.DataRowVersion.Original))
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(1) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand("SELECT [LanguageID], [LanguageName], [NeutralID], [ColumnNumber], [PreferredFont], [PreferredSize], " & _
                "[IetfLanguageTag] FROM [Languages]", Me.Connection)
            Me._commandCollection(1) = New Global.System.Data.OleDb.OleDbCommand("SELECT MAX([LanguageID]) AS MaxID FROM [Languages]", Me.Connection)
        End Sub

        Public Overridable Function Fill(ByVal dataTable As GlobalDatabase.LanguagesDataTable) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, Me.ClearBeforeFill)
        End Function

        Public Overridable Function GetMaxLanguageID() As Global.System.Nullable(Of Integer)
            Return ToNullableInteger(ExecuteCommand(Me.CommandCollection(1), True))
        End Function

        Public Overridable Function Update(ByVal dataTable As GlobalDatabase.LanguagesDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function

        Public Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function
    End Class

    '''<summary>
    '''Reads and writes the GeneralTexts table (one text of a string in one language).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class GeneralTextsTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter

        Private _connection As Global.System.Data.OleDb.OleDbConnection

        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.OleDb.OleDbConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                For Each command As Global.System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.OleDb.OleDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.OleDb.OleDbParameter
            Return New Global.System.Data.OleDb.OleDbParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "GeneralTexts"
            tableMapping.ColumnMappings.Add("TextID", "TextID")
            tableMapping.ColumnMappings.Add("StringID", "StringID")
            tableMapping.ColumnMappings.Add("LanguageID", "LanguageID")
            tableMapping.ColumnMappings.Add("LanguageText", "LanguageText")
            tableMapping.ColumnMappings.Add("AcceleratorPosition", "AcceleratorPosition")
            tableMapping.ColumnMappings.Add("PreferredTranslation", "PreferredTranslation")
            Me._adapter.TableMappings.Add(tableMapping)
            Me._adapter.DeleteCommand = New Global.System.Data.OleDb.OleDbCommand("DELETE FROM [GeneralTexts] WHERE ([TextID] = ?)", Me.Connection)
            Me._adapter.DeleteCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "TextID", Global.System.Data.DataRowVersion.Original))
            Me._adapter.InsertCommand = New Global.System.Data.OleDb.OleDbCommand("INSERT INTO [GeneralTexts] ([StringID], [LanguageID], [LanguageText], [AcceleratorPosition], [Prefer" & _
                "redTranslation]) VALUES (?, ?, ?, ?, ?)", Me.Connection)
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p2", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p3", Global.System.Data.OleDb.OleDbType.LongVarWChar, "LanguageText"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p4", Global.System.Data.OleDb.OleDbType.[Integer], "AcceleratorPosition"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p5", Global.System.Data.OleDb.OleDbType.[Boolean], "PreferredTranslation"))
            Me._adapter.UpdateCommand = New Global.System.Data.OleDb.OleDbCommand("UPDATE [GeneralTexts] SET [StringID] = ?, [LanguageID] = ?, [LanguageText] = ?, [AcceleratorPosition" & _
                "] = ?, [PreferredTranslation] = ? WHERE ([TextID] = ?)", Me.Connection)
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p2", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p3", Global.System.Data.OleDb.OleDbType.LongVarWChar, "LanguageText"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p4", Global.System.Data.OleDb.OleDbType.[Integer], "AcceleratorPosition"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p5", Global.System.Data.OleDb.OleDbType.[Boolean], "PreferredTranslation"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p6", Global.System.Data.OleDb.OleDbType.[Integer], "TextID", Global.System.Data.DataRowVersion.Original))
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(12) {}
            Dim selectText As String = "SELECT [TextID], [StringID], [LanguageID], [LanguageText], [AcceleratorPosition], [PreferredTranslat" & _
                "ion] FROM [GeneralTexts]"
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand(selectText, Me.Connection)
            Me._commandCollection(1) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE ([LanguageID] = ?) AND ([LanguageText] = ?)", Me.Connection)
            Me._commandCollection(1).Parameters.Add(NewParameter("languageid", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._commandCollection(1).Parameters.Add(NewParameter("languagetext", Global.System.Data.OleDb.OleDbType.LongVarWChar, "LanguageText"))
            Me._commandCollection(2) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE ([StringID] = ?) AND ([LanguageID] = ?)", Me.Connection)
            Me._commandCollection(2).Parameters.Add(NewParameter("stringid", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._commandCollection(2).Parameters.Add(NewParameter("languageid", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._commandCollection(3) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE ([StringID] = ?) AND ([LanguageID] = ?) AND ([LanguageText] = ?)", Me.Connection)
            Me._commandCollection(3).Parameters.Add(NewParameter("stringid", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._commandCollection(3).Parameters.Add(NewParameter("languageid", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._commandCollection(3).Parameters.Add(NewParameter("languagetext", Global.System.Data.OleDb.OleDbType.LongVarWChar, "LanguageText"))
            Me._commandCollection(4) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE ([LanguageID] = ?) AND ([PreferredTranslation] <> 0) ORDER BY [StringID]", Me.Connection)
            Me._commandCollection(4).Parameters.Add(NewParameter("languageid", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._commandCollection(5) = New Global.System.Data.OleDb.OleDbCommand("SELECT T.[TextID], T.[StringID], T.[LanguageID], T.[LanguageText], T.[AcceleratorPosition], T.[Prefe" & _
                "rredTranslation] FROM [GeneralTexts] AS T INNER JOIN [Languages] AS L ON T.[LanguageID] = L.[Languag" & _
                "eID] WHERE (L.[NeutralID] = ?) AND (T.[LanguageText] LIKE ?)", Me.Connection)
            Me._commandCollection(5).Parameters.Add(NewParameter("neutralid", Global.System.Data.OleDb.OleDbType.[Integer], "NeutralID"))
            Me._commandCollection(5).Parameters.Add(NewParameter("languagetext", Global.System.Data.OleDb.OleDbType.LongVarWChar, "LanguageText"))
            Me._commandCollection(6) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE ([StringID] = ?)", Me.Connection)
            Me._commandCollection(6).Parameters.Add(NewParameter("stringid", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._commandCollection(7) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE ([LanguageID] = ?)", Me.Connection)
            Me._commandCollection(7).Parameters.Add(NewParameter("languageid", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._commandCollection(8) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE ([StringID] = ?) ORDER BY [LanguageID], [TextID]", Me.Connection)
            Me._commandCollection(8).Parameters.Add(NewParameter("stringid", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._commandCollection(9) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE ([TextID] = ?)", Me.Connection)
            Me._commandCollection(9).Parameters.Add(NewParameter("textid", Global.System.Data.OleDb.OleDbType.[Integer], "TextID"))
            Me._commandCollection(10) = New Global.System.Data.OleDb.OleDbCommand("SELECT COUNT(*) FROM [GeneralTexts] WHERE ([LanguageID] = ?) AND ([StringID] = ?)", Me.Connection)
            Me._commandCollection(10).Parameters.Add(NewParameter("languageid", Global.System.Data.OleDb.OleDbType.[Integer], "LanguageID"))
            Me._commandCollection(10).Parameters.Add(NewParameter("stringid", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._commandCollection(11) = New Global.System.Data.OleDb.OleDbCommand("SELECT MAX([TextID]) AS MaxID FROM [GeneralTexts]", Me.Connection)
            Me._commandCollection(12) = New Global.System.Data.OleDb.OleDbCommand("DELETE FROM [GeneralTexts] WHERE ([TextID] = ?)", Me.Connection)
            Me._commandCollection(12).Parameters.Add(NewParameter("textid", Global.System.Data.OleDb.OleDbType.[Integer], "TextID"))
        End Sub

        Public Overridable Function Fill(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, Me.ClearBeforeFill)
        End Function

        Public Overridable Function FillByLanguageIDAndText(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal languageid As Integer, ByVal languagetext As String) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(1), dataTable, Me.ClearBeforeFill, languageid, languagetext)
        End Function

        Public Overridable Function FillByStringIDAndLanguageID(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal stringid As Integer, ByVal languageid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(2), dataTable, Me.ClearBeforeFill, stringid, languageid)
        End Function

        Public Overridable Function FillByStringIDAndLanguageIDAndText(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal stringid As Integer, ByVal languageid As Integer, ByVal languagetext As String) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(3), dataTable, Me.ClearBeforeFill, stringid, languageid, languagetext)
        End Function

        Public Overridable Function GetDataByStringIDAndLanguageIDAndText(ByVal stringid As Integer, ByVal languageid As Integer, ByVal languagetext As String) As GlobalDatabase.GeneralTextsDataTable
            Dim dataTable As GlobalDatabase.GeneralTextsDataTable = New GlobalDatabase.GeneralTextsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(3), dataTable, False, stringid, languageid, languagetext)
            Return dataTable
        End Function

        Public Overridable Function FillByLanguageIDPreferredOnlyOrdered(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal languageid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(4), dataTable, Me.ClearBeforeFill, languageid)
        End Function

        Public Overridable Function FillByNeutralIDAndText(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal neutralid As Integer, ByVal languagetext As String) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(5), dataTable, Me.ClearBeforeFill, neutralid, languagetext)
        End Function

        Public Overridable Function GetDataByNeutralIDAndText(ByVal neutralid As Integer, ByVal languagetext As String) As GlobalDatabase.GeneralTextsDataTable
            Dim dataTable As GlobalDatabase.GeneralTextsDataTable = New GlobalDatabase.GeneralTextsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(5), dataTable, False, neutralid, languagetext)
            Return dataTable
        End Function

        Public Overridable Function FillByStringID(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal stringid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(6), dataTable, Me.ClearBeforeFill, stringid)
        End Function

        Public Overridable Function GetDataByStringID(ByVal stringid As Integer) As GlobalDatabase.GeneralTextsDataTable
            Dim dataTable As GlobalDatabase.GeneralTextsDataTable = New GlobalDatabase.GeneralTextsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(6), dataTable, False, stringid)
            Return dataTable
        End Function

        Public Overridable Function FillByLanguageID(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal languageid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(7), dataTable, Me.ClearBeforeFill, languageid)
        End Function

        Public Overridable Function FillByStringIDOrdered(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal stringid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(8), dataTable, Me.ClearBeforeFill, stringid)
        End Function

        Public Overridable Function FillByTextID(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable, ByVal textid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(9), dataTable, Me.ClearBeforeFill, textid)
        End Function

        Public Overridable Function GetDataByTextID(ByVal textid As Integer) As GlobalDatabase.GeneralTextsDataTable
            Dim dataTable As GlobalDatabase.GeneralTextsDataTable = New GlobalDatabase.GeneralTextsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(9), dataTable, False, textid)
            Return dataTable
        End Function

        Public Overridable Function GetCountForStringIDAndLanguageID(ByVal languageid As Integer, ByVal stringid As Integer) As Global.System.Nullable(Of Integer)
            Return ToNullableInteger(ExecuteCommand(Me.CommandCollection(10), True, languageid, stringid))
        End Function

        Public Overridable Function GetMaxTextID() As Global.System.Nullable(Of Integer)
            Return ToNullableInteger(ExecuteCommand(Me.CommandCollection(11), True))
        End Function

        Public Overridable Function DeleteByTextID(ByVal textid As Integer) As Integer
            Return CType(ExecuteCommand(Me.CommandCollection(12), False, textid), Integer)
        End Function

        Public Overridable Function Update(ByVal dataTable As GlobalDatabase.GeneralTextsDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function

        Public Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function
    End Class

    '''<summary>
    '''Reads texts together with the NeutralID of their language (GeneralTexts joined with Languages).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class GeneralTextsNeutralTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter

        Private _connection As Global.System.Data.OleDb.OleDbConnection

        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.OleDb.OleDbConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                For Each command As Global.System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.OleDb.OleDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.OleDb.OleDbParameter
            Return New Global.System.Data.OleDb.OleDbParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "GeneralTextsNeutral"
            tableMapping.ColumnMappings.Add("TextID", "TextID")
            tableMapping.ColumnMappings.Add("StringID", "StringID")
            tableMapping.ColumnMappings.Add("LanguageID", "LanguageID")
            tableMapping.ColumnMappings.Add("LanguageText", "LanguageText")
            tableMapping.ColumnMappings.Add("AcceleratorPosition", "AcceleratorPosition")
            tableMapping.ColumnMappings.Add("PreferredTranslation", "PreferredTranslation")
            tableMapping.ColumnMappings.Add("NeutralID", "NeutralID")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(2) {}
            Dim selectText As String = "SELECT T.[TextID], T.[StringID], T.[LanguageID], T.[LanguageText], T.[AcceleratorPosition], T.[Prefe" & _
                "rredTranslation], L.[NeutralID] FROM [GeneralTexts] AS T INNER JOIN [Languages] AS L ON T.[LanguageI" & _
                "D] = L.[LanguageID]"
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE (T.[StringID] = ?)", Me.Connection)
            Me._commandCollection(0).Parameters.Add(NewParameter("stringid", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._commandCollection(1) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE (L.[NeutralID] = ?) AND (T.[LanguageText] = ?)", Me.Connection)
            Me._commandCollection(1).Parameters.Add(NewParameter("neutralid", Global.System.Data.OleDb.OleDbType.[Integer], "NeutralID"))
            Me._commandCollection(1).Parameters.Add(NewParameter("languagetext", Global.System.Data.OleDb.OleDbType.LongVarWChar, "LanguageText"))
            Me._commandCollection(2) = New Global.System.Data.OleDb.OleDbCommand(selectText & " WHERE (T.[StringID] = ?) AND (T.[PreferredTranslation] <> 0)", Me.Connection)
            Me._commandCollection(2).Parameters.Add(NewParameter("stringid", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
        End Sub

        Public Overridable Function FillByStringID(ByVal dataTable As GlobalDatabase.GeneralTextsNeutralDataTable, ByVal stringid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, Me.ClearBeforeFill, stringid)
        End Function

        Public Overridable Function FillByNeutralIDAndText(ByVal dataTable As GlobalDatabase.GeneralTextsNeutralDataTable, ByVal neutralid As Integer, ByVal languagetext As String) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(1), dataTable, Me.ClearBeforeFill, neutralid, languagetext)
        End Function

        Public Overridable Function FillByStringIDPreferredOnly(ByVal dataTable As GlobalDatabase.GeneralTextsNeutralDataTable, ByVal stringid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(2), dataTable, Me.ClearBeforeFill, stringid)
        End Function
    End Class

    '''<summary>
    '''Reads the GeneralIds table and adds new string IDs.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class GeneralIdsTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter

        Private _connection As Global.System.Data.OleDb.OleDbConnection

        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.OleDb.OleDbConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                For Each command As Global.System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.OleDb.OleDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.OleDb.OleDbParameter
            Return New Global.System.Data.OleDb.OleDbParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "GeneralIds"
            tableMapping.ColumnMappings.Add("StringID", "StringID")
            tableMapping.ColumnMappings.Add("OriginalLanguage", "OriginalLanguage")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(3) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand("SELECT [StringID], [OriginalLanguage] FROM [GeneralIds]", Me.Connection)
            Me._commandCollection(1) = New Global.System.Data.OleDb.OleDbCommand("SELECT [StringID], [OriginalLanguage] FROM [GeneralIds] WHERE ([StringID] = ?)", Me.Connection)
            Me._commandCollection(1).Parameters.Add(NewParameter("stringid", Global.System.Data.OleDb.OleDbType.[Integer], "StringID"))
            Me._commandCollection(2) = New Global.System.Data.OleDb.OleDbCommand("INSERT INTO [GeneralIds] ([OriginalLanguage]) VALUES (?)", Me.Connection)
            Me._commandCollection(2).Parameters.Add(NewParameter("originallanguage", Global.System.Data.OleDb.OleDbType.[Integer], "OriginalLanguage"))
            Me._commandCollection(3) = New Global.System.Data.OleDb.OleDbCommand("SELECT MAX([StringID]) AS MaxID FROM [GeneralIds]", Me.Connection)
        End Sub

        Public Overridable Function Fill(ByVal dataTable As GlobalDatabase.GeneralIdsDataTable) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, Me.ClearBeforeFill)
        End Function

        Public Overridable Function FillByStringID(ByVal dataTable As GlobalDatabase.GeneralIdsDataTable, ByVal stringid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(1), dataTable, Me.ClearBeforeFill, stringid)
        End Function

        Public Overridable Function GetDataByStringID(ByVal stringid As Integer) As GlobalDatabase.GeneralIdsDataTable
            Dim dataTable As GlobalDatabase.GeneralIdsDataTable = New GlobalDatabase.GeneralIdsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(1), dataTable, False, stringid)
            Return dataTable
        End Function

        Public Overridable Function InsertNewRecord(ByVal originallanguage As Integer) As Integer
            Return CType(ExecuteCommand(Me.CommandCollection(2), False, originallanguage), Integer)
        End Function

        Public Overridable Function GetMaxStringID() As Global.System.Nullable(Of Integer)
            Return ToNullableInteger(ExecuteCommand(Me.CommandCollection(3), True))
        End Function
    End Class

    '''<summary>
    '''Reads and writes the Words table (the word index).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class WordsTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter

        Private _connection As Global.System.Data.OleDb.OleDbConnection

        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.OleDb.OleDbConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                For Each command As Global.System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.OleDb.OleDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.OleDb.OleDbParameter
            Return New Global.System.Data.OleDb.OleDbParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "Words"
            tableMapping.ColumnMappings.Add("WordID", "WordID")
            tableMapping.ColumnMappings.Add("NeutralLanguageID", "NeutralLanguageID")
            tableMapping.ColumnMappings.Add("WordText", "WordText")
            tableMapping.ColumnMappings.Add("Ignored", "Ignored")
            Me._adapter.TableMappings.Add(tableMapping)
            Me._adapter.DeleteCommand = New Global.System.Data.OleDb.OleDbCommand("DELETE FROM [Words] WHERE ([WordID] = ?)", Me.Connection)
            Me._adapter.DeleteCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "WordID", Global.System.Data.DataRowVersion.Original))
            Me._adapter.InsertCommand = New Global.System.Data.OleDb.OleDbCommand("INSERT INTO [Words] ([NeutralLanguageID], [WordText], [Ignored]) VALUES (?, ?, ?)", Me.Connection)
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "NeutralLanguageID"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p2", Global.System.Data.OleDb.OleDbType.VarWChar, "WordText"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("p3", Global.System.Data.OleDb.OleDbType.[Boolean], "Ignored"))
            Me._adapter.UpdateCommand = New Global.System.Data.OleDb.OleDbCommand("UPDATE [Words] SET [NeutralLanguageID] = ?, [WordText] = ?, [Ignored] = ? WHERE ([WordID] = ?)", Me.Connection)
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p1", Global.System.Data.OleDb.OleDbType.[Integer], "NeutralLanguageID"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p2", Global.System.Data.OleDb.OleDbType.VarWChar, "WordText"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p3", Global.System.Data.OleDb.OleDbType.[Boolean], "Ignored"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("p4", Global.System.Data.OleDb.OleDbType.[Integer], "WordID", Global.System.Data.DataRowVersion.Original))
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand("SELECT [WordID], [NeutralLanguageID], [WordText], [Ignored] FROM [Words] WHERE ([WordText] = ?) AND " & _
                "([NeutralLanguageID] = ?)", Me.Connection)
            Me._commandCollection(0).Parameters.Add(NewParameter("wordtext", Global.System.Data.OleDb.OleDbType.VarWChar, "WordText"))
            Me._commandCollection(0).Parameters.Add(NewParameter("neutrallanguageid", Global.System.Data.OleDb.OleDbType.[Integer], "NeutralLanguageID"))
        End Sub

        Public Overridable Function FillByWord(ByVal dataTable As GlobalDatabase.WordsDataTable, ByVal wordtext As String, ByVal neutrallanguageid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, Me.ClearBeforeFill, wordtext, neutrallanguageid)
        End Function

        Public Overridable Function GetDataByWord(ByVal wordtext As String, ByVal neutrallanguageid As Integer) As GlobalDatabase.WordsDataTable
            Dim dataTable As GlobalDatabase.WordsDataTable = New GlobalDatabase.WordsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, False, wordtext, neutrallanguageid)
            Return dataTable
        End Function

        Public Overridable Function Update(ByVal dataTable As GlobalDatabase.WordsDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function

        Public Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function
    End Class

    '''<summary>
    '''Writes the WordMap table (which word occurs in which text).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class WordMapTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter

        Private _connection As Global.System.Data.OleDb.OleDbConnection

        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.OleDb.OleDbConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                For Each command As Global.System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.OleDb.OleDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.OleDb.OleDbParameter
            Return New Global.System.Data.OleDb.OleDbParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "WordMap"
            tableMapping.ColumnMappings.Add("WordID", "WordID")
            tableMapping.ColumnMappings.Add("TextID", "TextID")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(1) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand("DELETE FROM [WordMap] WHERE ([TextID] = ?)", Me.Connection)
            Me._commandCollection(0).Parameters.Add(NewParameter("textid", Global.System.Data.OleDb.OleDbType.[Integer], "TextID"))
            Me._commandCollection(1) = New Global.System.Data.OleDb.OleDbCommand("INSERT INTO [WordMap] ([WordID], [TextID]) VALUES (?, ?)", Me.Connection)
            Me._commandCollection(1).Parameters.Add(NewParameter("wordid", Global.System.Data.OleDb.OleDbType.[Integer], "WordID"))
            Me._commandCollection(1).Parameters.Add(NewParameter("textid", Global.System.Data.OleDb.OleDbType.[Integer], "TextID"))
        End Sub

        Public Overridable Function DeleteByTextID(ByVal textid As Integer) As Integer
            Return CType(ExecuteCommand(Me.CommandCollection(0), False, textid), Integer)
        End Function

        Public Overridable Function AddMapEntry(ByVal wordid As Integer, ByVal textid As Integer) As Integer
            Return CType(ExecuteCommand(Me.CommandCollection(1), False, wordid, textid), Integer)
        End Function
    End Class

    '''<summary>
    '''Reads the GeneralAttributes table.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class GeneralAttributesTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter

        Private _connection As Global.System.Data.OleDb.OleDbConnection

        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.OleDb.OleDbConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                For Each command As Global.System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.OleDb.OleDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.OleDb.OleDbParameter
            Return New Global.System.Data.OleDb.OleDbParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "GeneralAttributes"
            tableMapping.ColumnMappings.Add("Name", "Name")
            tableMapping.ColumnMappings.Add("TextValue", "TextValue")
            tableMapping.ColumnMappings.Add("NumValue", "NumValue")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand("SELECT [Name], [TextValue], [NumValue] FROM [GeneralAttributes]", Me.Connection)
        End Sub

        Public Overridable Function Fill(ByVal dataTable As GlobalDatabase.GeneralAttributesDataTable) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, Me.ClearBeforeFill)
        End Function
    End Class

    '''<summary>
    '''Reads the translation memory: texts of other strings that share words with a text; the caller appends the WHERE clause.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class TranslationMemoryTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.OleDb.OleDbDataAdapter

        Private _connection As Global.System.Data.OleDb.OleDbConnection

        Private _commandCollection() As Global.System.Data.OleDb.OleDbCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.OleDb.OleDbDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.OleDb.OleDbConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.OleDb.OleDbConnection)
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                For Each command As Global.System.Data.OleDb.OleDbCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.OleDb.OleDbCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection()
                End If
                Return Me._commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.OleDb.OleDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.OleDb.OleDbParameter
            Return New Global.System.Data.OleDb.OleDbParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.OleDb.OleDbDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "TranslationMemory"
            tableMapping.ColumnMappings.Add("TextID", "TextID")
            tableMapping.ColumnMappings.Add("StringID", "StringID")
            tableMapping.ColumnMappings.Add("WordID", "WordID")
            tableMapping.ColumnMappings.Add("WordText", "WordText")
            tableMapping.ColumnMappings.Add("NewLanguageID", "NewLanguageID")
            tableMapping.ColumnMappings.Add("OldLanguageID", "OldLanguageID")
            tableMapping.ColumnMappings.Add("NewLanguageName", "NewLanguageName")
            tableMapping.ColumnMappings.Add("OldLanguageName", "OldLanguageName")
            tableMapping.ColumnMappings.Add("OriginalText", "OriginalText")
            tableMapping.ColumnMappings.Add("TargetText", "TargetText")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.OleDb.OleDbConnection()
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.OleDb.OleDbCommand(0) {}
            Me._commandCollection(0) = New Global.System.Data.OleDb.OleDbCommand("SELECT X.TextID, T.StringID, W.WordID, W.WordText, NL.LanguageID AS NewLanguageID, OL.LanguageID AS " & _
                "OldLanguageID, NL.LanguageName AS NewLanguageName, OL.LanguageName AS OldLanguageName, RTRIM(T.Langu" & _
                "ageText) AS OriginalText, RTRIM(X.LanguageText) AS TargetText FROM ((((GeneralTexts AS X INNER JOIN " & _
                "GeneralTexts AS T ON X.StringID = T.StringID) INNER JOIN Languages AS NL ON X.LanguageID = NL.Langua" & _
                "geID) INNER JOIN Languages AS OL ON T.LanguageID = OL.LanguageID) INNER JOIN WordMap AS M ON T.TextI" & _
                "D = M.TextID) INNER JOIN Words AS W ON M.WordID = W.WordID", Me.Connection)
        End Sub

        Public ReadOnly Property SelectSqlString() As String
            Get
                Me.Adapter.SelectCommand = Me.CommandCollection(0)
                Return Me.Adapter.SelectCommand.CommandText
            End Get
        End Property
    End Class

End Namespace
