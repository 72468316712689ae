Namespace GdbSqlCompactTableAdapters

    '''<summary>
    '''Writes the WordMap table (which word occurs in which text).
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
     Global.System.ComponentModel.ToolboxItem(True), _
     Global.System.ComponentModel.DataObjectAttribute(True), _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")> _
    Public Class WordMapTableAdapter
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
            tableMapping.DataSetTable = "WordMap"
            tableMapping.ColumnMappings.Add("WordID", "WordID")
            tableMapping.ColumnMappings.Add("TextID", "TextID")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub

        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            Me._connection.ConnectionString = Global.MultiLang.My.MySettings.Default.GlobalTranslationsConnectionString1
        End Sub

        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(1) {}
            Me._commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand("DELETE FROM [WordMap] WHERE ([TextID] = @textid)", Me.Connection)
            Me._commandCollection(0).Parameters.Add(NewParameter("@textid", Global.System.Data.SqlDbType.Int, "TextID"))
            Me._commandCollection(1) = New Global.System.Data.SqlServerCe.SqlCeCommand("INSERT INTO [WordMap] ([WordID], [TextID]) VALUES (@wordid, @textid)", Me.Connection)
            Me._commandCollection(1).Parameters.Add(NewParameter("@wordid", Global.System.Data.SqlDbType.Int, "WordID"))
            Me._commandCollection(1).Parameters.Add(NewParameter("@textid", Global.System.Data.SqlDbType.Int, "TextID"))
        End Sub

        Public Overridable Function DeleteByTextID(ByVal textid As Integer) As Integer
            Return CType(ExecuteCommand(Me.CommandCollection(0), False, textid), Integer)
        End Function

        Public Overridable Function AddMapEntry(ByVal wordid As Integer, ByVal textid As Integer) As Integer
            Return CType(ExecuteCommand(Me.CommandCollection(1), False, wordid, textid), Integer)
        End Function
    End Class

End Namespace
