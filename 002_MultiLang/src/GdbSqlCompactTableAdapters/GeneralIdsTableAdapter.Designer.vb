Namespace GdbSqlCompactTableAdapters

    '''<summary>
    '''Reads the GeneralIds table and adds new string IDs.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class GeneralIdsTableAdapter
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
            tableMapping.DataSetTable = "GeneralIds"
            tableMapping.ColumnMappings.Add("StringID", "StringID")
            tableMapping.ColumnMappings.Add("OriginalLanguage", "OriginalLanguage")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            Me._connection.ConnectionString = Global.MultiLang.My.MySettings.Default.GlobalTranslationsConnectionString1
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(3) {}
            Me._commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand("SELECT [StringID], [OriginalLanguage] FROM [GeneralIds]", Me.Connection)
            Me._commandCollection(1) = New Global.System.Data.SqlServerCe.SqlCeCommand("SELECT [StringID], [OriginalLanguage] FROM [GeneralIds] WHERE ([StringID] = @stringid)", Me.Connection)
            Me._commandCollection(1).Parameters.Add(NewParameter("@stringid", Global.System.Data.SqlDbType.Int, "StringID"))
            Me._commandCollection(2) = New Global.System.Data.SqlServerCe.SqlCeCommand("INSERT INTO [GeneralIds] ([OriginalLanguage]) VALUES (@originallanguage)", Me.Connection)
            Me._commandCollection(2).Parameters.Add(NewParameter("@originallanguage", Global.System.Data.SqlDbType.Int, "OriginalLanguage"))
            Me._commandCollection(3) = New Global.System.Data.SqlServerCe.SqlCeCommand("SELECT MAX([StringID]) AS MaxID FROM [GeneralIds]", Me.Connection)
        End Sub

        Public Overridable Function Fill(ByVal dataTable As GdbSqlCompact.GeneralIdsDataTable) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(0), dataTable, Me.ClearBeforeFill)
        End Function

        Public Overridable Function FillByStringID(ByVal dataTable As GdbSqlCompact.GeneralIdsDataTable, ByVal stringid As Integer) As Integer
            Return FillByCommand(Me.Adapter, Me.CommandCollection(1), dataTable, Me.ClearBeforeFill, stringid)
        End Function

        Public Overridable Function GetDataByStringID(ByVal stringid As Integer) As GdbSqlCompact.GeneralIdsDataTable
            Dim dataTable As GdbSqlCompact.GeneralIdsDataTable = New GdbSqlCompact.GeneralIdsDataTable()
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

End Namespace
