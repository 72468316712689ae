Namespace GdbSqlCompactTableAdapters

    '''<summary>
    '''Reads and writes the GeneralTexts table (one text of a string in one language).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class GeneralTextsTableAdapter
        Inherits Global.System.ComponentModel.Component

        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter

        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection

        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand

        Private _clearBeforeFill As Boolean = True

        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection()
                End If
                Return Me._connection
            End Get
            Set(value As Global.System.Data.SqlServerCe.SqlCeConnection)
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
                For Each command As Global.System.Data.SqlServerCe.SqlCeCommand In Me.CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand()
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


        Private Shared Function NewParameter(ByVal name As String, ByVal type As Global.System.Data.SqlDbType, ByVal sourceColumn As String, Optional ByVal sourceVersion As Global.System.Data.DataRowVersion = Global.System.Data.DataRowVersion.Current) As Global.System.Data.SqlServerCe.SqlCeParameter
            Return New Global.System.Data.SqlServerCe.SqlCeParameter(name, type, 0, Global.System.Data.ParameterDirection.Input, True, CType(0, Byte), CType(0, Byte), sourceColumn, sourceVersion, Nothing)
        End Function

        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlServerCe.SqlCeDataAdapter()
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
            Me._adapter.DeleteCommand = New Global.System.Data.SqlServerCe.SqlCeCommand("DELETE FROM [GeneralTexts] WHERE ([TextID] = @p1)", Me.Connection)
            Me._adapter.DeleteCommand.Parameters.Add(NewParameter("@p1", Global.System.Data.SqlDbType.Int, "TextID", Global.System.Data.DataRowVersion.Original))
            Me._adapter.InsertCommand = New Global.System.Data.SqlServerCe.SqlCeCommand("INSERT INTO [GeneralTexts] ([StringID], [LanguageID], [LanguageText], [AcceleratorPosition], [Prefer" & _
                "redTranslation]) VALUES (@p1, @p2, @p3, @p4, @p5)", Me.Connection)
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("@p1", Global.System.Data.SqlDbType.Int, "StringID"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("@p2", Global.System.Data.SqlDbType.Int, "LanguageID"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("@p3", Global.System.Data.SqlDbType.NVarChar, "LanguageText"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("@p4", Global.System.Data.SqlDbType.Int, "AcceleratorPosition"))
            Me._adapter.InsertCommand.Parameters.Add(NewParameter("@p5", Global.System.Data.SqlDbType.Bit, "PreferredTranslation"))
            Me._adapter.UpdateCommand = New Global.System.Data.SqlServerCe.SqlCeCommand("UPDATE [GeneralTexts] SET [StringID] = @p1, [LanguageID] = @p2, [LanguageText] = @p3, [AcceleratorPo" & _
                "sition] = @p4, [PreferredTranslation] = @p5 WHERE ([TextID] = @p6)", Me.Connection)
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("@p1", Global.System.Data.SqlDbType.Int, "StringID"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("@p2", Global.System.Data.SqlDbType.Int, "LanguageID"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("@p3", Global.System.Data.SqlDbType.NVarChar, "LanguageText"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("@p4", Global.System.Data.SqlDbType.Int, "AcceleratorPosition"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("@p5", Global.System.Data.SqlDbType.Bit, "PreferredTranslation"))
            Me._adapter.UpdateCommand.Parameters.Add(NewParameter("@p6", Global.System.Data.SqlDbType.Int, "TextID", Global.System.Data.DataRowVersion.Original))
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            Me._connection.ConnectionString = Global.MultiLang.My.MySettings.Default.GlobalTranslationsConnectionString1
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(12) {}
            Dim selectText As String = "SELECT [TextID], [StringID], [LanguageID], [LanguageText], [AcceleratorPosition], [PreferredTranslat" & _
                "ion] FROM [GeneralTexts]"
            Me._commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText, Me.Connection)
            Me._commandCollection(1) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText & " WHERE ([LanguageID] = @languageid) AND ([LanguageText] = @languagetext)", Me.Connection)
            Me._commandCollection(1).Parameters.Add(NewParameter("@languageid", Global.System.Data.SqlDbType.Int, "LanguageID"))
            Me._commandCollection(1).Parameters.Add(NewParameter("@languagetext", Global.System.Data.SqlDbType.NVarChar, "LanguageText"))
            Me._commandCollection(2) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText & " WHERE ([StringID] = @stringid) AND ([LanguageID] = @languageid)", Me.Connection)
            Me._commandCollection(2).Parameters.Add(NewParameter("@stringid", Global.System.Data.SqlDbType.Int, "StringID"))
            Me._commandCollection(2).Parameters.Add(NewParameter("@languageid", Global.System.Data.SqlDbType.Int, "LanguageID"))
            Me._commandCollection(3) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText & " WHERE ([LanguageText] = @languagetext) AND ([StringID] = @stringid) AND ([LanguageID] = @languageid" & _
                ")", Me.Connection)
            Me._commandCollection(3).Parameters.Add(NewParameter("@languagetext", Global.System.Data.SqlDbType.NVarChar, "LanguageText"))
            Me._commandCollection(3).Parameters.Add(NewParameter("@stringid", Global.System.Data.SqlDbType.Int, "StringID"))
            Me._commandCollection(3).Parameters.Add(NewParameter("@languageid", Global.System.Data.SqlDbType.Int, "LanguageID"))
            Me._commandCollection(4) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText & " WHERE ([LanguageID] = @languageid) AND ([PreferredTranslation] <> 0) ORDER BY [StringID]", Me.Connection)
            Me._commandCollection(4).Parameters.Add(NewParameter("@languageid", Global.System.Data.SqlDbType.Int, "LanguageID"))
            Me._commandCollection(5) = New Global.System.Data.SqlServerCe.SqlCeCommand("SELECT T.[TextID], T.[StringID], T.[LanguageID], T.[LanguageText], T.[AcceleratorPosition], T.[Prefe" & _
                "rredTranslation] FROM [GeneralTexts] AS T INNER JOIN [Languages] AS L ON T.[LanguageID] = L.[Languag" & _
                "eID] WHERE (L.[NeutralID] = @neutralid) AND (T.[LanguageText] = @languagetext)", Me.Connection)
            Me._commandCollection(5).Parameters.Add(NewParameter("@neutralid", Global.System.Data.SqlDbType.Int, "NeutralID"))
            Me._commandCollection(5).Parameters.Add(NewParameter("@languagetext", Global.System.Data.SqlDbType.NVarChar, "LanguageText"))
            Me._commandCollection(6) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText & " WHERE ([StringID] = @stringid)", Me.Connection)
            Me._commandCollection(6).Parameters.Add(NewParameter("@stringid", Global.System.Data.SqlDbType.Int, "StringID"))
            Me._commandCollection(7) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText & " WHERE ([LanguageID] = @languageid)", Me.Connection)
            Me._commandCollection(7).Parameters.Add(NewParameter("@languageid", Global.System.Data.SqlDbType.Int, "LanguageID"))
            Me._commandCollection(8) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText & " WHERE ([StringID] = @stringid) ORDER BY [LanguageID], [TextID]", Me.Connection)
            Me._commandCollection(8).Parameters.Add(NewParameter("@stringid", Global.System.Data.SqlDbType.Int, "StringID"))
            Me._commandCollection(9) = New Global.System.Data.SqlServerCe.SqlCeCommand(selectText & " WHERE ([TextID] = @textid)", Me.Connection)
            Me._commandCollection(9).Parameters.Add(NewParameter("@textid", Global.System.Data.SqlDbType.Int, "TextID"))
            Me._commandCollection(10) = New Global.System.Data.SqlServerCe.SqlCeCommand("SELECT COUNT(*) FROM [GeneralTexts] WHERE ([LanguageID] = @languageid) AND ([StringID] = @stringid)", Me.Connection)
            Me._commandCollection(10).Parameters.Add(NewParameter("@languageid", Global.System.Data.SqlDbType.Int, "LanguageID"))
            Me._commandCollection(10).Parameters.Add(NewParameter("@stringid", Global.System.Data.SqlDbType.Int, "StringID"))
            Me._commandCollection(11) = New Global.System.Data.SqlServerCe.SqlCeCommand("SELECT MAX([TextID]) AS MaxID FROM [GeneralTexts]", Me.Connection)
            Me._commandCollection(12) = New Global.System.Data.SqlServerCe.SqlCeCommand("DELETE FROM [GeneralTexts] WHERE ([TextID] = @textid)", Me.Connection)
            Me._commandCollection(12).Parameters.Add(NewParameter("@textid", Global.System.Data.SqlDbType.Int, "TextID"))
        End Sub

        Public Overridable Function Fill(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, Me.ClearBeforeFill)
        End Function

        Public Overridable Function FillByLanguageIDAndText(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal languageid As Integer, ByVal languagetext As String) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(1), dataTable, Me.ClearBeforeFill, languageid, languagetext)
        End Function

        Public Overridable Function FillByStringIDAndLanguageID(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal stringid As Integer, ByVal languageid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(2), dataTable, Me.ClearBeforeFill, stringid, languageid)
        End Function

        Public Overridable Function FillByStringIDAndLanguageIDAndText(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal languagetext As String, ByVal stringid As Integer, ByVal languageid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(3), dataTable, Me.ClearBeforeFill, languagetext, stringid, languageid)
        End Function

        Public Overridable Function GetDataByStringIDAndLanguageIDAndText(ByVal languagetext As String, ByVal stringid As Integer, ByVal languageid As Integer) As GdbSqlCompact.GeneralTextsDataTable
            Dim dataTable As GdbSqlCompact.GeneralTextsDataTable = New GdbSqlCompact.GeneralTextsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(3), dataTable, False, languagetext, stringid, languageid)
            Return dataTable
        End Function

        Public Overridable Function FillByLanguageIDPreferredOnlyOrdered(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal languageid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(4), dataTable, Me.ClearBeforeFill, languageid)
        End Function

        Public Overridable Function FillByNeutralIDAndText(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal neutralid As Integer, ByVal languagetext As String) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(5), dataTable, Me.ClearBeforeFill, neutralid, languagetext)
        End Function

        Public Overridable Function GetDataByNeutralIDAndText(ByVal neutralid As Integer, ByVal languagetext As String) As GdbSqlCompact.GeneralTextsDataTable
            Dim dataTable As GdbSqlCompact.GeneralTextsDataTable = New GdbSqlCompact.GeneralTextsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(5), dataTable, False, neutralid, languagetext)
            Return dataTable
        End Function

        Public Overridable Function FillByStringID(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal stringid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(6), dataTable, Me.ClearBeforeFill, stringid)
        End Function

        Public Overridable Function GetDataByStringID(ByVal stringid As Integer) As GdbSqlCompact.GeneralTextsDataTable
            Dim dataTable As GdbSqlCompact.GeneralTextsDataTable = New GdbSqlCompact.GeneralTextsDataTable()
            FillByCommand(Me.Adapter, Me.CommandCollection(6), dataTable, False, stringid)
            Return dataTable
        End Function

        Public Overridable Function FillByLanguageID(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal languageid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(7), dataTable, Me.ClearBeforeFill, languageid)
        End Function

        Public Overridable Function FillByStringIDOrdered(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal stringid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(8), dataTable, Me.ClearBeforeFill, stringid)
        End Function

        Public Overridable Function FillByTextID(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable, ByVal textid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(9), dataTable, Me.ClearBeforeFill, textid)
        End Function

        Public Overridable Function GetDataByTextID(ByVal textid As Integer) As GdbSqlCompact.GeneralTextsDataTable
            Dim dataTable As GdbSqlCompact.GeneralTextsDataTable = New GdbSqlCompact.GeneralTextsDataTable()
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

        Public Overridable Function Update(ByVal dataTable As GdbSqlCompact.GeneralTextsDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function

        Public Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function
    End Class

End Namespace
