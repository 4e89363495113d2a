' Checks and counts breakdown entries for one construction, identified by the ContractId,
' WorkKubun, TypeNbr and ConstructionNumber of a DocumentPrintEntity. Each public method writes
' SQL text and parameters onto the inherited SelectCommand, runs Fill into a local table and
' returns only the row count. Failures are logged with the command and rethrown. Both queries
' restrict kousyu_nbr to 1.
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

    Public Class C0230DataOperator
        Inherits Tortalix.Standard.BaseClass.DataOperation.DataOperator

#Region " Constructors "

        Friend Sub New(connectionName As String)
            MyBase.New(connectionName)

        End Sub

        Friend Sub New(config As System.Configuration.ConnectionStringSettings)
            MyBase.New(config)

        End Sub

#End Region


#Region " Methods "

#Region " GetKjuchiwakeData "

        ''' <summary>
        ''' Counts the kj_uchiwake_k_edit rows of the construction whose kousyu_nbr is 1 and whose
        ''' meisyo is one of two fixed labels. The rows are discarded with the local table, so only
        ''' the count leaves the method; for example, it is 1 when one label is present once and 0
        ''' when neither is.
        ''' </summary>
        Friend Function GetKjuchiwakeData(ByVal ent As DocumentPrintEntity) As Integer

            ' 対象データ件数を返します.
            GetKjuchiwakeData = 0

            SelectCommand.CommandType = CommandType.Text
            SelectCommand.CommandText = GetKjuchiwakeDataCommandText(ent)

            '   検索条件を設定します.
            SetGetKjuchiwakeDataSQLParameter(SelectCommand, ent)

            Dim data As New DataTable

            Try

                GetKjuchiwakeData = Me.Fill(data)

            Catch ex As Exception

                Logger.WriteError(ex, SelectCommand)
                Throw ex

            End Try

        End Function

        Private Function GetKjuchiwakeDataCommandText(ByVal ent As DocumentPrintEntity) As String


            Dim sql As New StringBuilder

            sql.Append(" SELECT meisyo ")
            sql.Append(" FROM kj_uchiwake_k_edit ")
            ' The placeholders here are unnamed, so the parameters are added in the order they
            ' appear: contract_id, work_kbn, type_nbr, kouji_nbr.
            sql.Append(" WHERE contract_id = ? AND work_kbn = ? AND type_nbr = ? AND kouji_nbr = ? AND kousyu_nbr = 1 AND ( meisyo = '一括計上価格' or meisyo = '業務委託料' )")

            Return sql.ToString

        End Function

        Private Sub SetGetKjuchiwakeDataSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity)

            command.Parameters.Clear()

            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@ContractId", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.ContractId})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@WorkKbn", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@TypeNbr", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@KoujiNbr", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.ConstructionNumber})

        End Sub

#End Region

#Region " FillGetKjuchiwakeLevel1 "

        ''' <summary>
        ''' Counts the kousyu_nbr 1 detail rows of kj_uchiwake_d_edit for the construction. Return
        ''' inside the Try hands back Fill's count directly, and any failure is logged with the
        ''' command and rethrown.
        ''' </summary>
        Friend Function GetKjuchiwakeLevel1(ent As DocumentPrintEntity) As Integer

            '   コマンド・タイプと、コマンド文字列を設定します
            SelectCommand.CommandType = CommandType.Text
            SelectCommand.CommandText = GetKjuchiwakeLevel1CommandText(ent:=ent)

            '   検索条件を設定します.
            SetGetKjuchiwakeLevel1SQLParameter(command:=SelectCommand,
                                           ent:=ent)

            '  データを接続より検索し，データ行数を返します.
            Dim data As New DataTable

            Try

                Return Me.Fill(data)

            Catch ex As Exception

                Logger.WriteError(ex, SelectCommand)
                Throw ex

            End Try

        End Function

        Private Function GetKjuchiwakeLevel1CommandText(ByVal ent As DocumentPrintEntity) As String

            Dim sql As New StringBuilder

            sql.Append(" SELECT * ")
            sql.Append(" FROM kj_uchiwake_d_edit ")
            ' These named placeholders match the parameter names added by
            ' SetGetKjuchiwakeLevel1SQLParameter.
            sql.Append(" WHERE contract_id = ?ContractId AND work_kbn = ?WorkKbn AND type_nbr = ?TypeNbr AND kouji_nbr = ?KoujiNbr AND kousyu_nbr = 1 ")

            Return sql.ToString

        End Function

        ''' <summary>
        ''' Clears the previous call's parameters from the shared command before binding the four
        ''' keys.
        ''' </summary>
        Private Sub SetGetKjuchiwakeLevel1SQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity)

            command.Parameters.Clear()

            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@ContractId", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.ContractId})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@WorkKbn", Tortalix.Standard.Data.DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@TypeNbr", Tortalix.Standard.Data.DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New Tortalix.Standard.Data.DatabaseParameter("@KoujiNbr", Tortalix.Standard.Data.DbDataType.String) With {.Value = ent.ConstructionNumber})

        End Sub


#End Region


#End Region

    End Class
End Namespace
