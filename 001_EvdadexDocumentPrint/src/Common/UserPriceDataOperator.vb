Imports System.Text
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging

Namespace Global.Evdadex.Common.DataOperators

    ''' <summary>
    ''' ユーザー単価マスタ（kj_user_price）クラス
    ''' </summary>
    Friend Class UserPriceDataOperator
        Inherits DataOperator

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="connectionName">接続名</param>
        Friend Sub New(ByVal connectionName As String)
            ' The connection name is passed unchanged to the DataOperator base.
            MyBase.New(connectionName)
        End Sub

        ''' <summary>
        ''' コンストラクタ（接続・トランザクションを共有）
        ''' </summary>
        ''' <param name="source">データオペレーター</param>
        Friend Sub New(ByVal source As DataOperator)
            ' Used by the Utilities overload that takes the caller's operator, so the lookup runs
            ' on that operator's connection.
            MyBase.New(source)
        End Sub

        ''' <summary>
        ''' ユーザー単価の単価種別を取得する（ログインユーザーの契約で検索）
        ''' </summary>
        ''' <param name="workKbn">作業区分</param>
        ''' <param name="koujiNbr">工事番号</param>
        ''' <param name="commonCode">ユーザー共通コード</param>
        ''' <returns>単価種別（user_price_type の英字 T,N,S,P,Z,R,M,K から。登録がなければ None）</returns>
        Friend Function GetUserUnitPriceType(ByVal workKbn As String, ByVal koujiNbr As String, ByVal commonCode As String) As UserCommonCodeDataTypes

            Dim commandText As New StringBuilder
            commandText.Append(" Select user_price_type ")
            commandText.Append(" From kj_user_price ")
            commandText.Append(" Where contract_id = ?ContractId ")
            commandText.Append("   And work_kbn = ?WorkKbn ")
            commandText.Append("   And kouji_nbr = ?KoujiNbr ")
            commandText.Append("   And user_common_code = ?UserCommonCode ")

            ' If the current principal is not a UserPrincipal, the contract id sent is an empty
            ' string.
            Dim principal As Global.Evdadex.Systems.Updater.Security.UserPrincipal =
                TryCast(Global.Evdadex.DocumentPrint.My.User.CurrentPrincipal, Global.Evdadex.Systems.Updater.Security.UserPrincipal)

            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = commandText.ToString()
            ' Parameters are cleared first, so repeated calls on the same operator do not pile up
            ' parameters from earlier queries.
            Me.SelectCommand.Parameters.Clear()
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = If(principal Is Nothing, String.Empty, principal.ContractId)})
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = workKbn})
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = koujiNbr})
            ' Only the common code is trimmed, and Nothing is sent as an empty string; the other
            ' values are sent as given.
            Me.SelectCommand.Parameters.Add(New DatabaseParameter("@UserCommonCode", DbDataType.VarChar) With {.Value = If(commonCode, String.Empty).Trim()})

            Dim data As New DataTable()
            Try
                Me.Fill(data)
            Catch ex As Exception
                ' The failing command is logged with the exception, and the bare Throw then
                ' rethrows it with its stack trace intact.
                Logger.WriteError(ex, Me.SelectCommand)
                Throw
            End Try

            If data.Rows.Count = 0 Then
                Return UserCommonCodeDataTypes.None
            End If

            ' Only the first returned row is read. Its value is trimmed and upper-cased, so " p"
            ' maps the same as "P". A DBNull or unknown letter gives None, and the letters P, Z,
            ' R, M and K map to differently named enum members.
            Select Case data.Rows(0)("user_price_type").ToString().Trim().ToUpperInvariant()
                Case "T"
                    Return UserCommonCodeDataTypes.T
                Case "N"
                    Return UserCommonCodeDataTypes.N
                Case "S"
                    Return UserCommonCodeDataTypes.S
                Case "P"
                    Return UserCommonCodeDataTypes.AB_Cost
                Case "Z"
                    Return UserCommonCodeDataTypes.Materials
                Case "R"
                    Return UserCommonCodeDataTypes.Labor
                Case "M"
                    Return UserCommonCodeDataTypes.Machine
                Case "K"
                    Return UserCommonCodeDataTypes.Expenses
                Case Else
                    Return UserCommonCodeDataTypes.None
            End Select
        End Function

    End Class

End Namespace
