' Runs parameterised SQL against the connection given at construction, for three jobs: reading
' construction breakdown rows that join a header table to its detail table, maintaining the
' pr_atena table of names grouped by AtenaKbn, and finding the highest AtenaNbr in a group. Each
' query family follows one pattern: a private builder returns the SQL text, and a private setter
' clears and refills the command's parameters. A public method then writes both onto the base
' class's SelectCommand, InsertCommand or DeleteCommand before calling the inherited Fill,
' InsertData or DeleteData. Every call overwrites the shared command's text and parameters, so one
' instance must finish a call before the next starts. Failures are logged with the failing command
' and rethrown.
Option Explicit On
Option Infer Off
Option Strict On

Imports System
Imports System.Data
Imports System.Linq
Imports System.Text
Imports Tortalix.Standard.Data
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard.Logging


Namespace DataOperators

    ''' <summary>
    ''' The class is Public, but its constructors and members are Friend, so only code in the same
    ''' assembly can create and use it.
    ''' </summary>
    Public Class C0210DataOperator
        Inherits Tortalix.Standard.BaseClass.DataOperation.DataOperator

#Region " Constructors "

        ''' <summary>
        ''' Passes the connection name straight to the base constructor; nothing else is set up
        ''' here.
        ''' </summary>
        Friend Sub New(connectionName As String)
            MyBase.New(connectionName)

        End Sub

        ''' <summary>
        ''' Works like the other constructor but takes the connection string settings object itself.
        ''' </summary>
        Friend Sub New(config As System.Configuration.ConnectionStringSettings)
            MyBase.New(config)

        End Sub

#End Region

#Region " Methods "

#Region " FillConstructionBreakdown "

        ''' <summary>
        ''' Loads every joined header and detail row of one construction into data and returns the
        ''' row count that Fill reports. The construction is identified by the ContractId,
        ''' WorkKubun, TypeNbr and ConstructionNumber of ent. When DataTableClear is set, existing
        ''' rows in data are removed first; otherwise new rows are added to what is already there.
        ''' </summary>
        Friend Function FillConstructionBreakdown(data As DataTable, _
                                                  ent As DocumentPrintEntity) As Integer

            '   コマンド・タイプと、コマンド文字列を設定します
            SelectCommand.CommandType = CommandType.Text
            SelectCommand.CommandText = GetConstructionBreakdownCommandText(ent:=ent)

            '   検索条件を設定します.
            SetConstructionBreakdownSQLParameter(command:=SelectCommand, _
                                           ent:=ent)

            '   データがとれたかどうかを返します.
            FillConstructionBreakdown = 0

            '  データを接続より検索し，データ行数を返します.
            Try
                ' data is passed by value, so a table created here for a Nothing argument is
                ' filled and counted but never reaches the caller; only the return value reports
                ' the result.
                If (data Is Nothing) Then
                    data = New DataTable
                Else
                    If (Me.DataTableClear) Then
                        data.Clear()
                    End If
                End If

                FillConstructionBreakdown = Me.Fill(data)

            Catch ex As Exception

                ' Logging happens here, where the command is prepared, so the Count wrappers below
                ' rethrow without logging a second time.
                Logger.WriteError(ex, SelectCommand)
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' Runs the same query as FillConstructionBreakdown, but always into a fresh DataTable that
        ''' is returned, so DataTableClear plays no part and the caller takes ownership of the
        ''' table.
        ''' </summary>
        Friend Function GetConstructionBreakdownData(ent As DocumentPrintEntity) As DataTable

            '   コマンド・タイプと、コマンド文字列を設定します
            SelectCommand.CommandType = CommandType.Text
            SelectCommand.CommandText = GetConstructionBreakdownCommandText(ent:=ent)

            '   検索条件を設定します.
            SetConstructionBreakdownSQLParameter(command:=SelectCommand, _
                                           ent:=ent)

            '  データを接続より検索し，データ行数を返します.
            GetConstructionBreakdownData = New DataTable

            Try
                Me.Fill(GetConstructionBreakdownData)

            Catch ex As Exception
                Logger.WriteError(ex, SelectCommand)
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' Counts construction breakdown rows by running the full query into a throwaway table, so
        ''' it costs as much as a full fetch. For example, a construction with 12 detail rows under
        ''' its headers returns 12, and keys that match nothing return 0.
        ''' </summary>
        Friend Function GetConstructionBreakdownDataCount(ent As DocumentPrintEntity) As Integer

            '   対象データ件数を返します.
            GetConstructionBreakdownDataCount = 0

            Try
                '  データを接続より検索し，データ行数を返します.
                Dim data As New DataTable
                GetConstructionBreakdownDataCount = FillConstructionBreakdown(data:=data,
                                                                        ent:=ent)

                ' The temporary table is released once its row count has been read.
                data.Dispose()

            Catch ex As Exception
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' The inner join pairs each header in a with the detail rows in b that share all five key
        ''' columns, uchiwake_id included. The result therefore holds one row per detail row, and
        ''' headers without details drop out; for example, two headers, one with three details and
        ''' one with none, give three rows. a.suryo and a.taiwa_kumiawase are renamed tan_suryo and
        ''' hed_taiwa_kumiawase so the header values can be told apart from the columns of b.*.
        ''' </summary>
        Private Function GetConstructionBreakdownCommandText(ent As DocumentPrintEntity) As String


            Dim sql As New StringBuilder

            sql.Append(" select a.suryo as tan_suryo, a.taiwa_kumiawase as hed_taiwa_kumiawase , b.* ")
            sql.Append(" from kj_sekouchiwake_edit as a ")
            sql.Append(" inner join kj_sekouchiwake_d_edit as b ")
            sql.Append("    on a.contract_id = b.contract_id ")
            sql.Append("   and a.work_kbn = b.work_kbn ")
            sql.Append("   and a.type_nbr = b.type_nbr ")
            sql.Append("   and a.kouji_nbr = b.kouji_nbr ")
            sql.Append("   and a.uchiwake_id = b.uchiwake_id ")
            sql.Append(" where a.contract_id = ?ContractId ")
            sql.Append("   and a.work_kbn = ?WorkKubun ")
            sql.Append("   and a.type_nbr = ?TypeNbr ")
            sql.Append("   and a.kouji_nbr = ?ConstructionNumber ")


            Return sql.ToString

        End Function

        ''' <summary>
        ''' Clears leftover parameters from the previous use of the shared command, then adds one
        ''' string parameter for each of the four placeholders in the WHERE clause. Each parameter
        ''' name matches its placeholder apart from the prefix.
        ''' </summary>
        Private Sub SetConstructionBreakdownSQLParameter(ByRef command As DatabaseCommand,
                                                         ent As DocumentPrintEntity)

            command.Parameters.Clear()

            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@ContractId", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.ContractId})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@WorkKubun", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@TypeNbr", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@ConstructionNumber", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.ConstructionNumber})


        End Sub

#End Region

#Region " FillGetAtenaName "

        ''' <summary>
        ''' Loads the pr_atena rows of one AtenaKbn, optionally narrowed to a single AtenaName,
        ''' ordered by AtenaNbr, and returns the row count. A Nothing table and DataTableClear are
        ''' handled as in FillConstructionBreakdown.
        ''' </summary>
        Friend Function FillGetAtenaName(data As DataTable, pKbn As String, pAtena As String) As Integer

            '   コマンド・タイプと、コマンド文字列を設定します
            SelectCommand.CommandType = CommandType.Text
            SelectCommand.CommandText = GetGetAtenaNameCommandText(pKbn:=pKbn, pAtena:=pAtena)

            '   検索条件を設定します.
            SetGetAtenaNameSQLParameter(command:=SelectCommand, _
                                           pKbn:=pKbn, pAtena:=pAtena)

            '   データがとれたかどうかを返します.
            FillGetAtenaName = 0

            '
            '  データを接続より検索し，データ行数を返します.
            '
            Try
                If (data Is Nothing) Then
                    data = New DataTable
                Else
                    If (Me.DataTableClear) Then
                        data.Clear()
                    End If
                End If

                FillGetAtenaName = Me.Fill(data)

            Catch ex As Exception

                Logger.WriteError(ex, SelectCommand)
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' Runs the same query into a new DataTable that the caller owns.
        ''' </summary>
        Friend Function GetGetAtenaNameData(ByVal pKbn As String, ByVal pAtena As String) As DataTable

            '   コマンド・タイプと、コマンド文字列を設定します
            SelectCommand.CommandType = CommandType.Text
            SelectCommand.CommandText = GetGetAtenaNameCommandText(pKbn:=pKbn, pAtena:=pAtena)

            '   検索条件を設定します.
            SetGetAtenaNameSQLParameter(command:=SelectCommand, pKbn:=pKbn, pAtena:=pAtena)


            '
            '  データを接続より検索し，データ行数を返します.
            '
            GetGetAtenaNameData = New DataTable

            Try
                Me.Fill(GetGetAtenaNameData)

            Catch ex As Exception
                Logger.WriteError(ex, SelectCommand)
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' Counts the rows of the same query through FillGetAtenaName. With a non-empty pAtena this
        ''' counts the rows holding that exact name in the group, for example 0 when it is not yet
        ''' registered.
        ''' </summary>
        Friend Function GetGetAtenaNameDataCount(pKbn As String, pAtena As String) As Integer

            '   対象データ件数を返します.
            GetGetAtenaNameDataCount = 0

            Try
                '
                '  データを接続より検索し，データ行数を返します.
                '
                Dim data As New DataTable
                GetGetAtenaNameDataCount = FillGetAtenaName(data:=data, _
                                                        pKbn:=pKbn, pAtena:=pAtena)

                data.Dispose()

            Catch ex As Exception

                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' An empty pAtena drops the AtenaName condition, so the query lists the whole group; for
        ''' example, pKbn "1" with pAtena "" returns every row of group 1 sorted by AtenaNbr. pAtena
        ''' must not be Nothing, since Equals is called on it.
        ''' </summary>
        Private Function GetGetAtenaNameCommandText(ByVal pKbn As String, ByVal pAtena As String) As String


            Dim sql As New StringBuilder

            sql.Append("Select * ")
            sql.Append("From pr_atena ")
            sql.Append("Where AtenaKbn = ?AtenaKbn ")
            ' This test must stay identical to the one in SetGetAtenaNameSQLParameter, so the
            ' ?AtenaName placeholder and its parameter appear together or not at all.
            If Not pAtena.Equals(String.Empty) Then sql.Append("And AtenaName = ?AtenaName ")
            sql.Append("ORDER BY AtenaNbr ")

            Return sql.ToString

        End Function

        Private Sub SetGetAtenaNameSQLParameter(ByRef command As DatabaseCommand, _
                                                ByVal pKbn As String, ByVal pAtena As String)

            command.Parameters.Clear()

            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@AtenaKbn", Tortalix.Standard.Data.DbDataType.String) With {.Value = pKbn})
            ' This is added under the same empty-string test as in the command text.
            If Not pAtena.Equals(String.Empty) Then command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@AtenaName", Tortalix.Standard.Data.DbDataType.String) With {.Value = pAtena})

        End Sub

#End Region

#Region " InsertInsAtenaData "

        ''' <summary>
        ''' Adds one pr_atena row from the three given strings through InsertCommand and returns the
        ''' value from the inherited InsertData. No existing-row check is made here, so any
        ''' duplicate key handling rests with the database.
        ''' </summary>
        Friend Function InsertInsAtenaData(pKbn As String, pNumber As String, pAtena As String) As Integer

            '   コマンド・タイプと、コマンド文字列を設定します
            InsertCommand.CommandType = CommandType.Text
            InsertCommand.CommandText = GetInsertInsAtenaDataCommandText(pKbn, pNumber, pAtena)

            '   検索条件を設定します.
            SetInsertInsAtenaDataSQLParameter(InsertCommand, pKbn, pNumber, pAtena)

            '   データがとれたかどうかを返します.
            InsertInsAtenaData = 0

            Try
                InsertInsAtenaData = Me.InsertData()
            Catch ex As Exception
                Logger.WriteError(ex, InsertCommand)
                Throw ex
            End Try

        End Function

        Private Function GetInsertInsAtenaDataCommandText(pKbn As String, pNumber As String, pAtena As String) As String

            Dim sql As New StringBuilder

            sql.Append("Insert Into pr_atena (")
            sql.Append("  AtenaKbn, AtenaNbr, AtenaName ")
            sql.Append(") Values (")
            sql.Append("  ?AtenaKbn, ?AtenaNbr, ?AtenaName ")
            sql.Append(")")

            Return sql.ToString

        End Function

        ''' <summary>
        ''' pNumber becomes the AtenaNbr value and is bound as a string.
        ''' </summary>
        Private Sub SetInsertInsAtenaDataSQLParameter(ByRef command As DatabaseCommand, pKbn As String, pNumber As String, pAtena As String)

            command.Parameters.Clear()

            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@AtenaKbn", Tortalix.Standard.Data.DbDataType.String) With {.Value = pKbn})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@AtenaNbr", Tortalix.Standard.Data.DbDataType.String) With {.Value = pNumber})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@AtenaName", Tortalix.Standard.Data.DbDataType.String) With {.Value = pAtena})

        End Sub

#End Region

#Region " DeleteAtenaData "

        ''' <summary>
        ''' Removes the pr_atena rows that match both AtenaKbn and AtenaNbr through the inherited
        ''' DeleteData and returns its result. The 0 is only a starting value, because any failure
        ''' is rethrown rather than returned.
        ''' </summary>
        Friend Function DeleteAtenaData(AtenaKbn As String, AtenaNbr As String) As Integer

            '   コマンド・タイプと、コマンド文字列を設定します
            DeleteCommand.CommandType = CommandType.Text
            DeleteCommand.CommandText = GetDeleteAtenaDataCommandText(AtenaKbn:=AtenaKbn, AtenaNbr:=AtenaNbr)

            '   検索条件を設定します.
            SetDeleteAtenaDataSQLParameter(DeleteCommand, AtenaKbn, AtenaNbr)

            '   成功した行数を返します.
            DeleteAtenaData = 0

            Try
                DeleteAtenaData = Me.DeleteData()
            Catch ex As Exception
                Logger.WriteError(ex, DeleteCommand)
                Throw ex
            End Try

        End Function

        Private Function GetDeleteAtenaDataCommandText(AtenaKbn As String, AtenaNbr As String) As String

            Dim sql As New StringBuilder

            ' Both conditions are required, so one delete never spans more than one AtenaNbr of
            ' one group.
            sql.Append("DELETE From pr_atena WHERE AtenaKbn= ?AtenaKbn AND AtenaNbr= ?AtenaNbr ")

            Return sql.ToString

        End Function

        Private Sub SetDeleteAtenaDataSQLParameter(ByRef command As DatabaseCommand, AtenaKbn As String, AtenaNbr As String)

            command.Parameters.Clear()

            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@AtenaKbn", Tortalix.Standard.Data.DbDataType.String) With {.Value = AtenaKbn})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@AtenaNbr", Tortalix.Standard.Data.DbDataType.String) With {.Value = AtenaNbr})

        End Sub

#End Region

#Region " FillGetMaxAtenaNbr "

        ''' <summary>
        ''' Fills data with the single-row result of the MAX query for one AtenaKbn and returns the
        ''' row count.
        ''' </summary>
        Friend Function FillGetMaxAtenaNbr(data As DataTable, pKbn As String) As Integer

            '   コマンド・タイプと、コマンド文字列を設定します
            SelectCommand.CommandType = CommandType.Text
            SelectCommand.CommandText = GetGetMaxAtenaNbrCommandText(pKbn:=pKbn)

            '   検索条件を設定します.
            SetGetMaxAtenaNbrSQLParameter(command:=SelectCommand,
                                           pKbn:=pKbn)

            '   データがとれたかどうかを返します.
            FillGetMaxAtenaNbr = 0

            '
            '  データを接続より検索し，データ行数を返します.
            '
            Try
                If (data Is Nothing) Then
                    data = New DataTable
                Else
                    If (Me.DataTableClear) Then
                        data.Clear()
                    End If
                End If

                FillGetMaxAtenaNbr = Me.Fill(data)

            Catch ex As Exception

                Logger.WriteError(ex, SelectCommand)
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' Returns the MAX result in a new table. The MaxAtena column holds DBNull when the group
        ''' has no rows, and converting DBNull to a number fails, so it must be tested first.
        ''' </summary>
        Friend Function GetGetMaxAtenaNbrData(pKbn As String) As DataTable

            '   コマンド・タイプと、コマンド文字列を設定します
            SelectCommand.CommandType = CommandType.Text
            SelectCommand.CommandText = GetGetMaxAtenaNbrCommandText(pKbn:=pKbn)

            '   検索条件を設定します.
            SetGetMaxAtenaNbrSQLParameter(command:=SelectCommand, pKbn:=pKbn)


            '
            '  データを接続より検索し，データ行数を返します.
            '
            GetGetMaxAtenaNbrData = New DataTable

            Try
                Me.Fill(GetGetMaxAtenaNbrData)

            Catch ex As Exception
                Logger.WriteError(ex, SelectCommand)
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' An aggregate query without GROUP BY yields one row even when no rows match. This count
        ''' is therefore 1 for every successful call, empty groups included, and does not tell
        ''' whether the group has entries.
        ''' </summary>
        Friend Function GetGetMaxAtenaNbrDataCount(pKbn As String) As Integer

            '   対象データ件数を返します.
            GetGetMaxAtenaNbrDataCount = 0

            Try
                '
                '  データを接続より検索し，データ行数を返します.
                '
                Dim data As New DataTable
                GetGetMaxAtenaNbrDataCount = FillGetMaxAtenaNbr(data:=data,
                                                        pKbn:=pKbn)

                data.Dispose()

            Catch ex As Exception

                Throw ex

            End Try

        End Function

        Private Function GetGetMaxAtenaNbrCommandText(pKbn As String) As String


            Dim sql As New StringBuilder

            ' The result column is aliased MaxAtena so it can be read by name.
            sql.Append("Select MAX(AtenaNbr) AS MaxAtena ")
            sql.Append("From pr_atena ")
            sql.Append("Where AtenaKbn = ?AtenaKbn ")

            Return sql.ToString

        End Function

        ''' <summary>
        ''' Only the group key is bound, since the query has the single ?AtenaKbn placeholder.
        ''' </summary>
        Private Sub SetGetMaxAtenaNbrSQLParameter(ByRef command As DatabaseCommand,
                                                pKbn As String)

            command.Parameters.Clear()

            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@AtenaKbn", Tortalix.Standard.Data.DbDataType.String) With {.Value = pKbn})

        End Sub

#End Region

#End Region

    End Class
End Namespace
