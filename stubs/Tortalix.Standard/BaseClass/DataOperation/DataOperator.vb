' Stand-in for the maker's framework Tortalix.Standard (not the real library):
' BaseClass.DataOperation.DataOperator. The database behind a connection name of App.config
' <connectionStrings> is a SQLite file, reached through Mono.Data.Sqlite; the SQL of the callers is
' turned for SQLite in SqliteDialect.
Imports System.Configuration
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging

Namespace Tortalix.Standard.BaseClass.DataOperation

    ''' <summary>
    ''' データベース操作の基底クラス. 派生クラスは SelectCommand などに SQL とパラメータを設定し、
    ''' Fill / InsertData / UpdateData / DeleteData で実行します.
    ''' </summary>
    Public Class DataOperator
        Implements IDisposable

        Private _connection As SqliteConnection
        Private _ownsConnection As Boolean
        Private _transaction As SqliteTransaction
        ''' <summary>複製元 (接続とトランザクションを共有する).</summary>
        Private _source As DataOperator
        Private _disposed As Boolean = False

#Region " 構築/消滅 "

        ''' <summary>接続を持たないインスタンスを生成します.</summary>
        Public Sub New()
        End Sub

        ''' <summary>App.config の接続文字列の名前を指定して生成します.</summary>
        Public Sub New(connectionName As String)
            Me.New(GetConnectionStringSettings(connectionName))
        End Sub

        ''' <summary>接続文字列の設定を指定して生成します.</summary>
        Public Sub New(config As ConnectionStringSettings)
            If config Is Nothing Then
                Throw New ArgumentNullException(NameOf(config))
            End If
            RegisterAccessFunctions()
            _connection = New SqliteConnection(ResolveConnectionString(config.ConnectionString))
            _ownsConnection = True
        End Sub

        ''' <summary>既存インスタンスの接続とトランザクションを共有して生成します.</summary>
        Public Sub New(source As DataOperator)
            If source Is Nothing Then
                Throw New ArgumentNullException(NameOf(source))
            End If
            _source = source
            _connection = source._connection
            _ownsConnection = False
            Me.MissingSchemaAction = source.MissingSchemaAction
            Me.IsRecordToLog = source.IsRecordToLog
            Me.DataTableClear = source.DataTableClear
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(disposing As Boolean)
            If _disposed Then Return
            If disposing AndAlso _ownsConnection AndAlso _connection IsNot Nothing Then
                If _transaction IsNot Nothing Then
                    ' A transaction that was neither committed nor rolled back is rolled back.
                    _transaction.Rollback()
                    _transaction.Dispose()
                    _transaction = Nothing
                End If
                _connection.Dispose()
            End If
            _connection = Nothing
            _disposed = True
        End Sub

#End Region

#Region " プロパティ "

        Public Property SelectCommand As New DatabaseCommand
        Public Property InsertCommand As New DatabaseCommand
        Public Property UpdateCommand As New DatabaseCommand
        Public Property DeleteCommand As New DatabaseCommand

        ''' <summary>Fill で DataTable に無い列を足すときの動作 (AddWithKey なら主キーも).</summary>
        Public Property MissingSchemaAction As MissingSchemaAction = MissingSchemaAction.Add

        ''' <summary>True のとき、実行した SQL とパラメータをログに記録します.</summary>
        Public Property IsRecordToLog As Boolean = True

        ''' <summary>取得前に DataTable をクリアするかどうか (派生クラスが参照します).</summary>
        Public Property DataTableClear As Boolean = True

#End Region

#Region " 実行 "

        ''' <summary>SelectCommand の結果を DataTable に読み込みます (TableName は変えません).</summary>
        ''' <returns>読み込んだ行数</returns>
        Public Function Fill(table As DataTable) As Integer
            Using command As SqliteCommand = PrepareCommand(SelectCommand)
                Using adapter As New SqliteDataAdapter(command)
                    adapter.MissingSchemaAction = Me.MissingSchemaAction
                    Return adapter.Fill(table)
                End Using
            End Using
        End Function

        ''' <summary>InsertCommand を実行します.</summary>
        ''' <returns>処理した行数</returns>
        Public Function InsertData() As Integer
            Return Execute(InsertCommand)
        End Function

        ''' <summary>UpdateCommand を実行します (定義文もこれで実行します).</summary>
        ''' <returns>処理した行数</returns>
        Public Function UpdateData() As Integer
            Return Execute(UpdateCommand)
        End Function

        ''' <summary>DeleteCommand を実行します.</summary>
        ''' <returns>処理した行数</returns>
        Public Function DeleteData() As Integer
            Return Execute(DeleteCommand)
        End Function

        ''' <summary>トランザクションを開始します.</summary>
        Public Sub BeginTransaction()
            If _source IsNot Nothing Then
                _source.BeginTransaction()
                Return
            End If
            If _transaction IsNot Nothing Then
                Throw New InvalidOperationException("トランザクションは既に開始されています。")
            End If
            _transaction = OpenConnection().BeginTransaction()
        End Sub

        ''' <summary>トランザクションを確定します.</summary>
        Public Sub Commit()
            If _source IsNot Nothing Then
                _source.Commit()
                Return
            End If
            If _transaction Is Nothing Then
                Throw New InvalidOperationException("トランザクションが開始されていません。")
            End If
            _transaction.Commit()
            _transaction.Dispose()
            _transaction = Nothing
        End Sub

        ''' <summary>トランザクションを取り消します.</summary>
        Public Sub Rollback()
            If _source IsNot Nothing Then
                _source.Rollback()
                Return
            End If
            If _transaction Is Nothing Then
                Throw New InvalidOperationException("トランザクションが開始されていません。")
            End If
            _transaction.Rollback()
            _transaction.Dispose()
            _transaction = Nothing
        End Sub

        Private Function Execute(databaseCommand As DatabaseCommand) As Integer
            Using command As SqliteCommand = PrepareCommand(databaseCommand)
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Private Function PrepareCommand(databaseCommand As DatabaseCommand) As SqliteCommand
            Dim connection As SqliteConnection = OpenConnection()
            Dim command As SqliteCommand = CreateCommand(connection, databaseCommand)
            command.Transaction = CurrentTransaction()
            If IsRecordToLog Then
                Logger.WriteInformation(Logger.DescribeCommand(databaseCommand))
            End If
            Return command
        End Function

        Private Function CurrentTransaction() As SqliteTransaction
            If _source IsNot Nothing Then
                Return _source.CurrentTransaction()
            End If
            Return _transaction
        End Function

        Private Function OpenConnection() As SqliteConnection
            If _disposed Then
                Throw New ObjectDisposedException(Me.GetType().Name)
            End If
            If _connection Is Nothing Then
                Throw New InvalidOperationException("接続が設定されていません。接続文字列の名前を指定して生成してください。")
            End If
            If _connection.State <> ConnectionState.Open Then
                _connection.Open()
            End If
            Return _connection
        End Function

#End Region

#Region " 接続文字列 "

        Private Shared Function GetConnectionStringSettings(connectionName As String) As ConnectionStringSettings
            Dim settings As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(connectionName)
            If settings Is Nothing Then
                Throw New ConfigurationErrorsException(String.Format("接続文字列 '{0}' が App.config の connectionStrings にありません。", connectionName))
            End If
            Return settings
        End Function

        ''' <summary>
        ''' SQLite の接続文字列にします: Data Source の |DataDirectory| と相対パスは実行ファイルの
        ''' フォルダから解決し、ファイルが無ければ作らずにエラーにします.
        ''' </summary>
        Private Shared Function ResolveConnectionString(connectionString As String) As String
            Dim builder As New DbConnectionStringBuilder
            builder.ConnectionString = connectionString
            Dim baseDirectory As String = AppDomain.CurrentDomain.BaseDirectory
            Dim dataSourceKey As String = If(builder.ContainsKey("Data Source"), "Data Source", If(builder.ContainsKey("DataSource"), "DataSource", Nothing))
            If dataSourceKey IsNot Nothing Then
                Dim dataSource As String = CStr(builder(dataSourceKey))
                If dataSource <> ":memory:" Then
                    If Path.DirectorySeparatorChar = "/"c Then dataSource = dataSource.Replace("\"c, "/"c)
                    dataSource = dataSource.Replace("|DataDirectory|", baseDirectory & Path.DirectorySeparatorChar)
                    If Not Path.IsPathRooted(dataSource) Then
                        dataSource = Path.Combine(baseDirectory, dataSource)
                    End If
                    builder.Remove(dataSourceKey)
                    builder("Data Source") = Path.GetFullPath(dataSource)
                End If
            End If
            If Not builder.ContainsKey("FailIfMissing") Then
                builder("FailIfMissing") = "True"
            End If
            If Not builder.ContainsKey("Version") Then
                builder("Version") = "3"
            End If
            Return builder.ConnectionString
        End Function

#End Region

    End Class

End Namespace
