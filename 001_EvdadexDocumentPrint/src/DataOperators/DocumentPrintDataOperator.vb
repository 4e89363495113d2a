Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging

Imports System.Configuration

Imports System.Data.SqlClient
Imports System.Text
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities

Namespace DataOperators
    ''' <summary>
    ''' 工事台帳データ クラス
    ''' </summary>
    Public Class DocumentPrintDataOperator
        Inherits DataOperator

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="connectionName">接続名</param>
        Friend Sub New(ByVal connectionName As String)
            ' Hands the connection name to DataOperator. Every query in this class then runs
            ' through the Select, Insert and Delete commands that the base class exposes.
            MyBase.New(connectionName)

        End Sub

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="config">接続情報</param>
        Friend Sub New(ByVal config As ConnectionStringSettings)
            ' Works like the name-based constructor, but the caller passes the
            ' ConnectionStringSettings entry itself instead of its name.
            MyBase.New(config)
        End Sub

#Region "工種一覧"


        ''' <summary>
        ''' 工種一覧を取得する
        ''' </summary>
        ''' <param name="data"> データテーブル</param>
        ''' <param name="ent">  工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillKosyuListData(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Every query method resets CommandType and CommandText on the shared SelectCommand,
            ' because the previous call may have left different SQL there.
            Me.SelectCommand.CommandType = CommandType.Text
            ' The work-type list text is fixed. The entity only supplies the value for its single
            ' parameter.
            Me.SelectCommand.CommandText = GetKosyuListCommandText()

            ' The parameters are rebuilt after the text is set, so they always belong to this
            ' query and not to whichever query ran last on the command.
            SetKosyuListSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                ' The table is passed ByVal, so when it is Nothing a new local table receives the
                ' rows. The caller then gets only the count, not the rows.
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The returned count is whatever the base Fill reports for this load.
                count = Me.Fill(data)

            Catch ex As Exception
                ' Logs the exception together with the command that failed, then rethrows so the
                ' caller still sees the error.
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            ' This line is reached only after a successful Fill. A failure never falls through
            ' with the initial 0.
            Return count
        End Function

        ''' <summary>
        ''' 工種一覧データを取得する
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>工種一覧データ</returns>
        Friend Function GetKosyuListData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same command setup as FillKosyuListData. This variant always loads into a table it
            ' creates itself.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetKosyuListCommandText()

            SetKosyuListSQLParameter(Me.SelectCommand, ent)

            ' A fresh table on every call, so nothing from an earlier call can mix in, and
            ' DataTableClear plays no part.
            Dim data As New DataTable()

            Try

                ' The row count from Fill is discarded here. Callers that need it should use
                ' FillKosyuListData instead.
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function
        ''' <summary>
        ''' 工種一覧を取得するSQLを取得
        ''' </summary>
        ''' <returns>工種一覧SQL</returns>
        Private Function GetKosyuListCommandText() As String

            ' Reads work-type numbers and names from ma_jigyou_kubun, so the list comes back
            ' sorted by kousyu_nbr.
            Dim commandText As New StringBuilder
            commandText.Append("Select kousyu_nbr, kousyu_name ")
            commandText.Append("From ma_jigyou_kubun ")
            ' ?ReportDataKbn receives the entity's WorkKubun through the @ReportDataKbn parameter
            ' added below.
            commandText.Append("Where data_kbn = ?ReportDataKbn ")
            commandText.Append("Order by kousyu_nbr")

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 工種一覧を取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetKosyuListSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As DocumentPrintEntity)
            ' SelectCommand is shared, so clearing first stops parameters left from an earlier
            ' query from being added alongside this one.
            command.Parameters.Clear()

            ' The parameter name is the query's placeholder with an @ prefix. The same naming is
            ' used for every named placeholder in this class.
            command.Parameters.Add(New DatabaseParameter("@ReportDataKbn", DbDataType.VarChar) With {.Value = ent.WorkKubun})

        End Sub

#End Region

#Region "工事データ"

        ''' <summary>
        ''' 工事データを取得する
        ''' </summary>
        ''' <param name="data"> データテーブル</param>
        ''' <param name="ent">  工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillConstructionData(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads the single header row of one construction, identified by contract, work type
            ' and construction number, together with display names looked up from master tables.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionDataCommandText(ent)

            ' Adds every parameter the long header query refers to, including the fixed lookup
            ' values.
            SetConstructionSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                ' As in the other Fill methods, a Nothing table is replaced locally, so only the
                ' count reaches the caller.
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The header query is keyed on all three identifiers, so the count normally tells
                ' whether the header exists.
                count = Me.Fill(data)

            Catch ex As Exception
                ' The logged command carries the header SQL, which is assembled from many
                ' subqueries.
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 工事データを取得する
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>工事データ</returns>
        Friend Function GetConstructionData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same setup as FillConstructionData, but the rows are returned in a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionDataCommandText(ent)

            SetConstructionSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                ' Fill runs against the freshly built table, so DataTableClear does not matter
                ' here.
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function
        ''' <summary>
        ''' 工事データを取得するSQLを取得
        ''' </summary>
        ''' <returns>工事データSQL</returns>
        Private Function GetConstructionDataCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder

            ' a.* brings every column of kj_kouji_h_edit. The expressions that follow add computed
            ' display columns to each row.
            commandText.Append(" Select a.*, ")
            ' StrConv with mode 4 (vbWide) turns the tax rate into full-width characters, and &
            ' appends a full-width percent sign. For example, a shohi_zei of 10 becomes the
            ' full-width text for 10％.
            commandText.Append(" ( StrConv( a.shohi_zei, 4 ) & '％') as shohi_zei_e, ")
            ' Format turns the creation timestamp into year/month/day text. In this date pattern
            ' mm is the month.
            commandText.Append(" ( Format( a.sakusei, 'yyyy/mm/dd')) as sakusei_ymd, ")
            ' Area name lookup. It matches prefecture and area code and keeps only the master row
            ' whose validity range covers the unit-price date tan_tek_ymd. If no row qualifies,
            ' tiku_name is Null.
            commandText.Append(" (select b.area_name ")
            commandText.Append("  from ma_area as b ")
            commandText.Append("  where b.prefectures_code = a.prefectures_code ")
            commandText.Append("  and b.area_code = a.tiku_code ")
            commandText.Append("  and b.apply_date_start <= a.tan_tek_ymd ")
            commandText.Append("  and b.apply_date_end >= a.tan_tek_ymd ) as tiku_name, ")
            ' Each ma_code_data subquery takes name1 from one code list, chosen by code_id. It
            ' uses the fixed ?UserCode and ?UserCodeEda values and the row's own code as code_key.
            commandText.Append(" (select c.name1 ")
            commandText.Append("  from ma_code_data as c ")
            commandText.Append("  where c.user_code = ?UserCode ")
            commandText.Append("  and c.user_code_eda = ?UserCodeEda ")
            ' hatyu is resolved in list 'ZZA01009' and is valid on tan_tek_ymd, like the other
            ' code lookups.
            commandText.Append("  and c.code_id  = 'ZZA01009'")
            commandText.Append("  and c.code_key = a.hatyu")
            commandText.Append("  and c.apply_date_start <= a.tan_tek_ymd ")
            commandText.Append("  and c.apply_date_end >= a.tan_tek_ymd ) as hatyu_name, ")
            ' kurai is resolved the same way, in list 'ZZA01010'. The result is exposed as
            ' kurai_name.
            commandText.Append(" (select d.name1 ")
            commandText.Append("  from ma_code_data as d ")
            commandText.Append("  where d.user_code = ?UserCode ")
            commandText.Append("  and d.user_code_eda = ?UserCodeEda ")
            commandText.Append("  and d.code_id  = 'ZZA01010'")
            commandText.Append("  and d.code_key = a.kurai")
            commandText.Append("  and d.apply_date_start <= a.tan_tek_ymd ")
            commandText.Append("  and d.apply_date_end >= a.tan_tek_ymd ) as kurai_name, ")
            ' ma_division lookup for the area adjustment. It is scoped by the Area identity, work
            ' division and type parameters and matched on a.tiku_hosei.
            commandText.Append(" (select e.division_name ")
            commandText.Append("  from ma_division as e ")
            commandText.Append("  where e.identity_id = ?IdentityIdArea ")
            commandText.Append("  and e.work_division = ?WorkDivisionArea ")
            commandText.Append("  and e.type_number  = ?TypeNumberArea ")
            commandText.Append("  and e.division_number = a.tiku_hosei")
            ' Validity is checked against April 1 of costs_years, not against tan_tek_ymd. For a
            ' costs_years of N, CStr and & build the text 'N/04/01' for both bounds.
            commandText.Append("  and e.apply_date_start <= CStr(a.costs_years) & '/04/01' ")
            commandText.Append("  and e.apply_date_end >= CStr(a.costs_years) & '/04/01' ) as tiku_hosei_name, ")
            ' Work-type name lookup. It uses the non-Area identity with the same work division and
            ' type values, and matches a.kousyu.
            commandText.Append(" (select h.division_name ")
            commandText.Append("  From ma_division As h ")
            commandText.Append("  Where h.identity_id = ?IdentityId ")
            commandText.Append("  And h.work_division = ?WorkDivision ")
            commandText.Append("  And h.type_number  =  ?TypeNumber ")
            commandText.Append("  And h.division_number = a.kousyu ")
            'ADD 2016/09/30 【案件No50】
            commandText.Append("  And h.apply_date_start <= CStr(a.costs_years) & '/04/01'  ")
            commandText.Append("  And h.apply_date_end >= CStr(a.costs_years) & '/04/01' ) as kousyu_name,  ")
            ' image_up is resolved in list 'KJA01001' and exposed as image_up_name.
            commandText.Append(" (select f.name1 ")
            commandText.Append("  from ma_code_data as f ")
            commandText.Append("  where f.user_code = ?UserCode ")
            commandText.Append("  and f.user_code_eda = ?UserCodeEda ")
            commandText.Append("  and f.code_id  = 'KJA01001'")
            commandText.Append("  and f.code_key = a.image_up ")
            commandText.Append("  and f.apply_date_start <= a.tan_tek_ymd ")
            commandText.Append("  and f.apply_date_end >= a.tan_tek_ymd ) as image_up_name, ")
            commandText.Append(" (select g.name1 ")
            commandText.Append("  from ma_code_data as g ")
            commandText.Append("  where g.user_code = ?UserCode ")
            commandText.Append("  and g.user_code_eda = ?UserCodeEda ")
            commandText.Append("  and g.code_id  = 'KJA01003'")
            ' CStr turns hosyou into text before comparing it with code_key in list 'KJA01003'.
            commandText.Append("  and g.code_key = Cstr(a.hosyou) ")
            commandText.Append("  and g.apply_date_start <= a.tan_tek_ymd ")
            commandText.Append("  and g.apply_date_end >= a.tan_tek_ymd ) as hosyou_name, ")
            ' Reads japanese_date from v_ma_unit_cost_effective_date for the row whose years and
            ' anno_domini_date equal productivity_years and tan_tek_ymd. The result becomes
            ' j_tan_tek_ymd.
            commandText.Append("(Select vt.japanese_date ")
            commandText.Append("  from v_ma_unit_cost_effective_date As vt ")
            commandText.Append("  where vt.years = a.productivity_years ")
            commandText.Append("    And vt.anno_domini_date = a.tan_tek_ymd ) As j_tan_tek_ymd, ")

            ' Same view and the same match as above, but takes japanese_publications_date into
            ' j_kak_kan_ymd.
            commandText.Append("(Select vk.japanese_publications_date ")
            commandText.Append("  from v_ma_unit_cost_effective_date As vk ")
            commandText.Append("  where vk.years = a.productivity_years ")
            commandText.Append("    And vk.anno_domini_date = a.tan_tek_ymd ) As j_kak_kan_ymd, ")
            'ADD　2016/08/22　【不具合No.72】施工区分（ヘッダー部）
            commandText.Append(" (Select i.name1 ")
            commandText.Append("  from ma_code_data As i ")
            commandText.Append("  where i.user_code = ?UserCode ")
            commandText.Append("  And i.user_code_eda = ?UserCodeEda ")
            commandText.Append("  And i.code_id  = 'ZZA01008'")
            commandText.Append("  and i.code_key = a.kouji_kbn ")
            commandText.Append("  and i.apply_date_start <= a.tan_tek_ymd ")
            commandText.Append("  and i.apply_date_end >= a.tan_tek_ymd ) as henkou_name, ")
            'ADD　2016/09/07　【不具合No.109】 開示補正名称
            commandText.Append(" (Select j.name1 ")
            commandText.Append("  from ma_code_data As j ")
            commandText.Append("  where j.user_code = ?UserCode ")
            commandText.Append("  And j.user_code_eda = ?UserCodeEda ")
            commandText.Append("  And j.code_id  = 'KJA01005'")
            commandText.Append("  and j.code_key = a.kaijyo_hosei ")
            commandText.Append("  and j.apply_date_start <= a.tan_tek_ymd ")
            commandText.Append("  and j.apply_date_end >= a.tan_tek_ymd ) as kaijyohosei_name ")

            ' The outer rows come from kj_kouji_h_edit, narrowed by the three keys below to a
            ' single construction.
            commandText.Append(" From kj_kouji_h_edit as a")
            ' The placeholder is spelled ContactId, and its parameter in
            ' SetConstructionSQLParameter uses the same spelling.
            commandText.Append(" Where a.contract_id = ?ContactId ")
            commandText.Append("  and a.work_kbn = ?WorkKubun ")
            commandText.Append("  and a.kouji_nbr = ?ConstructionNumber ")

            Return commandText.ToString()

        End Function

        ''' <summary>
        ''' 工事データを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetConstructionSQLParameter(ByRef command As DatabaseCommand,
                                                ByVal ent As DocumentPrintEntity)
            ' ?UserCode and ?UserCodeEda occur in several subqueries but are each added only once
            ' here.
            command.Parameters.Clear()

            ' These three values pick the header row: contract, work type and construction number.
            command.Parameters.Add(New DatabaseParameter("@ContactId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKubun", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@ConstructionNumber", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            command.Parameters.Add(New DatabaseParameter("@PrefecturesCode", DbDataType.VarChar) With {.Value = EvdadexEnvironment.BasePrefecturesCode})
            ' Identities "1" and "2" separate the two ma_division lookups. The Area set feeds
            ' tiku_hosei_name and the plain set feeds kousyu_name. Both sets use WorkKubun and
            ' TypeNbr.
            command.Parameters.Add(New DatabaseParameter("@IdentityIdArea", DbDataType.VarChar) With {.Value = "1"})
            command.Parameters.Add(New DatabaseParameter("@WorkDivisionArea", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNumberArea", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@IdentityId", DbDataType.VarChar) With {.Value = "2"})
            command.Parameters.Add(New DatabaseParameter("@WorkDivision", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNumber", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@ProcessDate", DbDataType.VarChar) With {.Value = Format(Date.Now, "yyyyMMdd")})
            ' These are fixed literals, not entity values. The same pair is bound for every
            ' ma_code_data lookup in the query.
            command.Parameters.Add(New DatabaseParameter("@UserCode", DbDataType.VarChar) With {.Value = "000000000"})
            command.Parameters.Add(New DatabaseParameter("@UserCodeEda", DbDataType.VarChar) With {.Value = "00"})
        End Sub

#End Region

#Region "工事一覧"

        ''' <summary>
        ''' 工事データを取得する
        ''' </summary>
        ''' <param name="data"> データテーブル</param>
        ''' <param name="ent">  工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillConstructionDataForList(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads every construction of a contract and work type, sorted by construction number,
            ' for list display.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionDataForListCommandText(ent)

            ' Binds only the contract and work type, because the list query has no
            ' construction-number filter.
            SetConstructionDataForListSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count here is the number of constructions found for the contract and work
                ' type.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 工事データを取得する
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>工事データ</returns>
        Friend Function GetConstructionDataForList(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same list query as FillConstructionDataForList, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionDataForListCommandText(ent)

            SetConstructionDataForListSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        ''' <summary>
        ''' 工事データカウント取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>工事データカウント</returns>
        Friend Function GetConstructionDataForListCount(ByVal ent As DocumentPrintEntity) As Integer

            ' Runs the full list query into a scratch table only to get its row count. The rows
            ' themselves are then dropped.
            Dim count As Integer = 0

            Try

                Dim autoNumberData As DataTable = New DataTable()

                ' Reuses FillConstructionDataForList, so the SQL and parameters are exactly those
                ' of the list.
                count = FillConstructionDataForList(autoNumberData, ent)

                autoNumberData.Dispose()

            Catch ex As Exception
                ' Rethrows without logging again, because FillConstructionDataForList has already
                ' logged the failure.
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 工事データを取得するSQLを取得
        ''' </summary>
        ''' <returns>工事データSQL</returns>
        Private Function GetConstructionDataForListCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder

            ' Unlike the header query there is no construction number filter, so every
            ' construction of the contract and work type is returned.
            commandText.Append("Select * ")
            commandText.Append("From kj_kouji_h_edit ")
            commandText.Append("Where contract_id = ?ContractId ")
            commandText.Append("  And work_kbn = ?WorkKubun ")
            commandText.Append("Order by kouji_nbr ")

            Return commandText.ToString
        End Function

        ''' <summary>
        ''' 工事データを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetConstructionDataForListSQLParameter(ByRef command As DatabaseCommand,
                                                ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()

            ' ContractId is bound with the Integer type here, and the work type as text.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.Integer) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKubun", DbDataType.VarChar) With {.Value = ent.WorkKubun})

        End Sub

#End Region

#Region "工事台帳内訳明細"

        ''' <summary>
        ''' 工事台帳内訳明細データを取得する
        ''' </summary>
        ''' <param name="data"> データテーブル</param>
        ''' <param name="ent">  工事台帳内訳明細Entity</param>
        ''' <returns>取得数</returns>
        Friend Function FillDetailData(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads the breakdown detail lines of one construction from the table chosen by
            ' ChangeTableOfCommon.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetDetailDataCommandText(ent)

            ' Binds the four construction keys plus the fixed lookup values used in the join.
            SetDetailSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of detail lines read.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 工事台帳内訳明細データを取得する
        ''' </summary>
        ''' <param name="ent">工事台帳内訳明細Entity</param>
        ''' <returns>工事台帳内訳明細データ</returns>
        Friend Function GetDetailData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same SQL as FillDetailData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetDetailDataCommandText(ent)

            SetDetailSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        ''' <summary>
        ''' 工事台帳内訳明細データを取得するSQLを取得
        ''' </summary>
        ''' <returns>工事台帳内訳明細データSQL</returns>
        Private Function GetDetailDataCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder
            ' Each detail row gets keihi_kbn_name from code list 'ZZA01006'. The LEFT JOIN keeps
            ' detail rows whose keihi_kbn has no valid entry, and their name is Null.
            commandText.Append("   SELECT a.*, b.name1 as keihi_kbn_name ")
            ' {0} is replaced with the table name chosen below by String.Format, so this text must
            ' contain no other curly braces.
            commandText.Append("   FROM {0} as a ")
            commandText.Append("   LEFT JOIN ma_code_data as b on ")
            commandText.Append("   ( b.user_code = ?UserCode ")
            commandText.Append("   AND b.user_code_eda = ?UserCodeEda ")
            commandText.Append("   AND b.code_id =  'ZZA01006'")
            commandText.Append("   AND b.code_key = a.keihi_kbn   ")
            ' Only a code entry valid on the detail row's own tan_tek_ymd is joined.
            commandText.Append("   AND b.apply_date_start <= a.tan_tek_ymd ")
            commandText.Append("   AND b.apply_date_end >= a.tan_tek_ymd ) ")

            ' Filters on all four keys, including type_nbr, and orders the lines by nbr.
            commandText.Append("   WHERE a.contract_id = ?ContractId ")
            commandText.Append("   AND a.work_kbn = ?WorkKubun ")
            commandText.Append("   AND a.type_nbr = ?TypeNbr ")
            commandText.Append("   AND a.kouji_nbr = ?ConstructionNumber ")
            commandText.Append("   Order by a.nbr ")

            Dim table As String() = Nothing
            ' ChangeTableOfCommon 1 reads kj_uchiwake_d_edit and 2 reads kj_uchiwake_k_edit. The
            ' caller must set one of these two values, because any other leaves table as Nothing
            ' and table(0) then raises.
            Select Case ent.ChangeTableOfCommon
                Case 1
                    table = {"kj_uchiwake_d_edit"}
                Case 2
                    table = {"kj_uchiwake_k_edit"}
            End Select

            ' For example, with ChangeTableOfCommon = 2 the clause becomes FROM kj_uchiwake_k_edit
            ' as a.
            Return String.Format(commandText.ToString(), table(0))

        End Function

        ''' <summary>
        ''' 工事台帳内訳明細データを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳内訳明細Entity</param>
        Private Sub SetDetailSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            ' Binds the same four keys the header query uses, plus TypeNbr for the type_nbr
            ' filter.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKubun", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@ConstructionNumber", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            ' These are the same fixed literals as in the header query, needed here by the
            ' ma_code_data join.
            command.Parameters.Add(New DatabaseParameter("@UserCode", DbDataType.VarChar) With {.Value = "000000000"})
            command.Parameters.Add(New DatabaseParameter("@UserCodeEda", DbDataType.VarChar) With {.Value = "00"})
        End Sub

#End Region

#Region "工種マスタ"

        ''' <summary>
        ''' 工種マスタを取得する
        ''' </summary>
        ''' <param name="data"> データテーブル</param>
        ''' <param name="ent">  工事台帳Entity</param>
        ''' <returns>取得数</returns>
        Friend Function FillKousyuMasterData(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads the work-type list for one work division and type from ma_division.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetKosyuMasterCommandText()

            ' The identity is fixed, and the work division and type come from the entity.
            SetKosyuMasterSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of division rows for that work division and type.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 工種マスタを取得する
        ''' </summary>
        ''' <param name="ent">工事台帳Entity</param>
        ''' <returns>工種マスタデータテーブル</returns>
        Friend Function GetKousyuMasterData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same query as FillKousyuMasterData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetKosyuMasterCommandText()

            SetKosyuMasterSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 工種マスタを取得するSQLを取得
        ''' </summary>
        ''' <returns>工種マスタSQL</returns>
        Private Function GetKosyuMasterCommandText() As String

            Dim commandText As New StringBuilder
            ' Reads work-type numbers and names from ma_division, the table the header query also
            ' uses for kousyu_name.
            commandText.Append("Select division_number, division_name ")
            commandText.Append("From ma_division ")
            ' The placeholder names end in Area, and the type placeholder is spelled
            ' TypeNumbernArea. SetKosyuMasterSQLParameter uses the same spelling.
            commandText.Append("Where identity_id = ?IdentityIdArea ")
            commandText.Append("  and work_division = ?WorkDivisionArea ")
            commandText.Append("  and type_number = ?TypeNumbernArea ")
            ' Sorted by work division and then by division number, so the list comes out in number
            ' order.
            commandText.Append("Order by work_division, division_number")

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 工種マスタを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳Entity</param>
        Private Sub SetKosyuMasterSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            ' Identity "2" is the value the header query uses for kousyu_name, so both read the
            ' same set of division rows.
            command.Parameters.Add(New DatabaseParameter("@IdentityIdArea", DbDataType.VarChar) With {.Value = "2"})
            ' WorkKubun and TypeNbr are converted with ToString before being bound as VarChar.
            command.Parameters.Add(New DatabaseParameter("@WorkDivisionArea", DbDataType.VarChar) With {.Value = ent.WorkKubun.ToString()})
            command.Parameters.Add(New DatabaseParameter("@TypeNumbernArea", DbDataType.VarChar) With {.Value = ent.TypeNbr.ToString()})
        End Sub

#End Region

#Region "ユーザーマスタ"

        ''' <summary>
        ''' ユーザーマスタを取得する
        ''' </summary>
        ''' <param name="data"> データテーブル</param>
        ''' <param name="ent">  工事台帳Entity</param>
        ''' <returns>取得数</returns>
        Friend Function FillUserMasterData(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads the user master row for a contract and license number.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUserMasterCommandText()

            ' Binds only the contract and license number.
            SetUserMasterSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of matching user rows.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' ユーザーマスタを取得する
        ''' </summary>
        ''' <param name="ent">工事台帳Entity</param>
        ''' <returns>ユーザーマスタデータテーブル</returns>
        Friend Function GetUserMasterData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same query as FillUserMasterData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUserMasterCommandText()

            SetUserMasterSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        ''' <summary>
        ''' ユーザーマスタを取得するSQLを取得
        ''' </summary>
        ''' <returns>ユーザーマスタSQL</returns>
        Private Function GetUserMasterCommandText() As String

            Dim commandText As New StringBuilder

            ' Adds an address column by joining prefectures_name, address1 and address2 with +.
            ' With + a Null part makes the whole address Null.
            commandText.Append("Select *, prefectures_name + address1 + address2 as address ")
            commandText.Append("From ma_user ")
            ' The filter is contract plus license number.
            commandText.Append("Where contract_id = ?ContractId ")
            commandText.Append("  and license_number = ?LicenseNumber ")

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' ユーザーマスタを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳Entity</param>
        Private Sub SetUserMasterSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            ' Both values are bound as text.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@LicenseNumber", DbDataType.VarChar) With {.Value = ent.LicenseNumber})
        End Sub

#End Region

#Region "機械マスタ"

        ''' <summary>
        ''' 機械マスタを取得する
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillMachineMasterData(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads machine master rows by common code and consecutive number, from either the
            ' shared or the user-specific table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetMachineMasterCommandText(ent)

            ' Adds the extra three parameters only when the entity asks for user masters, matching
            ' the text built just above.
            SetMachineMasterSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of matching machine rows.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 機械マスタを取得する
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>機械マスタデータテーブル</returns>
        Friend Function GetMachineMasterData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same query as FillMachineMasterData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetMachineMasterCommandText(ent)

            SetMachineMasterSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 機械マスタを取得するSQLを取得
        ''' </summary>
        ''' <returns>機械マスタSQL</returns>
        Private Function GetMachineMasterCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append("Select * ")
            ' ChangeMasterOfUser picks the table set. True reads us_machine and False reads
            ' ma_machine.
            commandText.Append(String.Format("From {0}_machine ", If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append("Where common_code = ?CommonCode ")
            commandText.Append("  and consecutive_number = ?ConsecutiveNumber ")
            ' Only the us_ variant is narrowed to the current contract, work type and
            ' construction.
            If ent.ChangeMasterOfUser Then
                commandText.Append("  and contract_id = ?ConstractId ")
                commandText.Append("  and work_kbn = ?WorkKbn ")
                commandText.Append("  and kouji_nbr = ?KoujiNbr ")
            End If

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 機械マスタを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetMachineMasterSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@CommonCode", DbDataType.VarChar) With {.Value = ent.MachineCommonCode})
            ' The consecutive number is bound as Numeric and the common code as text.
            command.Parameters.Add(New DatabaseParameter("@ConsecutiveNumber", DbDataType.Numeric) With {.Value = ent.MachineConsecutiveNumber})
            ' This must test the same flag as GetMachineMasterCommandText, so that exactly the
            ' placeholders present in the text get parameters.
            If ent.ChangeMasterOfUser Then
                command.Parameters.Add(New DatabaseParameter("@ConstractId", DbDataType.VarChar) With {.Value = ent.ContractId})
                command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKubun})
                command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            End If
        End Sub

#End Region

#Region "材料マスタ"

        ''' <summary>
        ''' 材料マスタを取得する
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">材料マスタEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillMaterialMasterData(ByVal data As DataTable, ByVal ent As MaterialMasterDataEntity) As Integer

            ' Loads a material and its area unit price valid on the entity's effective date.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetMaterialMasterCommandText(ent)

            SetMaterialMasterSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of material and price pairs found.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 材料マスタを取得する
        ''' </summary>
        ''' <param name="ent">材料マスタEntity</param>
        ''' <returns>材料マスタデータテーブル</returns>
        Friend Function GetMaterialMasterData(ByVal ent As MaterialMasterDataEntity) As DataTable

            ' Same query as FillMaterialMasterData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetMaterialMasterCommandText(ent)

            SetMaterialMasterSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 材料マスタを取得するSQLを取得
        ''' </summary>
        ''' <returns>材料マスタSQL</returns>
        Private Function GetMaterialMasterCommandText(ByVal ent As MaterialMasterDataEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append("Select * ")
            ' The material table and its price table always come from the same prefix. For
            ' example, True joins us_material with us_material_unit_price.
            commandText.Append(String.Format("From {0}_material as a ", If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append(String.Format("INNER JOIN {0}_material_unit_price as b ON a.id = b.id_material ", If(ent.ChangeMasterOfUser, "us", "ma")))
            ' With INNER JOIN, a material appears only if it has a price row for the area whose
            ' validity range contains UnitPriceEffectiveDate.
            commandText.Append("Where a.common_code = ?CommonCode ")
            commandText.Append("  and b.id_area  = ?IdArea ")
            ' ?UnitPriceEffectiveDate occurs twice, once against each end of the validity range.
            ' The single parameter added below serves both.
            commandText.Append("  and b.apply_date_start  <= ?UnitPriceEffectiveDate ")
            commandText.Append("  and b.apply_date_end  >= ?UnitPriceEffectiveDate ")
            ' Only the us_ variant adds contract, work type and construction filters.
            If ent.ChangeMasterOfUser Then
                commandText.Append("  and contract_id = ?ConstractId ")
                commandText.Append("  and work_kbn = ?WorkKbn ")
                commandText.Append("  and kouji_nbr = ?KoujiNbr ")
            End If
            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 材料マスタを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">材料マスタEntity</param>
        Private Sub SetMaterialMasterSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As MaterialMasterDataEntity)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@CommonCode", DbDataType.VarChar) With {.Value = ent.MaterialCommonCode})
            command.Parameters.Add(New DatabaseParameter("@IdArea", DbDataType.VarChar) With {.Value = ent.IdArea})
            ' The effective date is bound as text and compared with both apply_date columns.
            command.Parameters.Add(New DatabaseParameter("@UnitPriceEffectiveDate", DbDataType.VarChar) With {.Value = ent.UnitPriceEffectiveDate})
            If ent.ChangeMasterOfUser Then
                command.Parameters.Add(New DatabaseParameter("@ConstractId", DbDataType.VarChar) With {.Value = ent.ContractId})
                ' WorkKbn comes from EstimateDivision on the material entity, not from a WorkKubun
                ' property.
                command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.EstimateDivision})
                command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            End If
        End Sub

#End Region

#Region "単価適用年月日を取得"

        ''' <summary>
        ''' 単価適用年月日情報を取得する
        ''' </summary>
        ''' <param name="data"> データテーブル</param>
        ''' <param name="ent">  直接工事費用登録Entity</param>
        ''' <returns>取得数</returns>
        Friend Function FillUnitCostEffectiveJapaneseData(ByVal data As DataTable, ByVal ent As DirectBaseConstructionDataEntity) As Integer

            ' Loads the unit-cost effective-date row for one applied year and one date.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUnitCostEffectiveJapaneseCommandText()

            ' Binds the year and the date from the direct-cost entity.
            SetUnitCostEffectiveJapaneseSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of matching rows for that year and date.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 単価適用年月日情報を取得する
        ''' </summary>
        ''' <param name="ent">  直接工事費用登録Entity</param>
        ''' <returns>単価適用年月日情報データテーブル</returns>
        Friend Function GetUnitCostEffectiveJapaneseData(ByVal ent As DirectBaseConstructionDataEntity) As DataTable

            ' Same query as FillUnitCostEffectiveJapaneseData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUnitCostEffectiveJapaneseCommandText()

            SetUnitCostEffectiveJapaneseSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        ''' <summary>
        ''' 単価適用年月日情報を取得するSQLを取得
        ''' </summary>
        ''' <returns>単価適用年月日情報SQL</returns>
        Private Function GetUnitCostEffectiveJapaneseCommandText() As String

            Dim commandText As New StringBuilder

            ' Reads ma_unit_cost_effective_date by years and anno_domini_date.
            commandText.Append("Select * ")
            commandText.Append("From ma_unit_cost_effective_date ")
            commandText.Append("Where years = ?Years ")
            commandText.Append("  and anno_domini_date = ?AnnoDominiDate ")

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 単価適用年月日情報を取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">直接工事費用登録Entity</param>
        Private Sub SetUnitCostEffectiveJapaneseSQLParameter(ByRef command As DatabaseCommand,
                                                            ByVal ent As DirectBaseConstructionDataEntity)
            command.Parameters.Clear()
            ' YardstickAppliedYear is bound as Numeric against years, and UnitPriceEffectiveDate
            ' as text against anno_domini_date.
            command.Parameters.Add(New DatabaseParameter("@Years", DbDataType.Numeric) With {.Value = ent.YardstickAppliedYear})
            command.Parameters.Add(New DatabaseParameter("@AnnoDominiDate", DbDataType.VarChar) With {.Value = ent.UnitPriceEffectiveDate})
        End Sub

#End Region

#Region "労務単価マスタを取得"

        ''' <summary>
        ''' 労務単価マスタを取得する
        ''' </summary>
        ''' <param name="data"> データテーブル</param>
        ''' <param name="ent">  材料マスタEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillLaborMasterData(ByVal data As DataTable, ByVal ent As MaterialMasterDataEntity) As Integer

            ' Loads labor price rows through the same material and unit-price tables as the
            ' material lookup.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetLaborMasterCommandText(ent)

            SetLaborMasterSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of labor rows found.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count

        End Function
        ''' <summary>
        ''' 労務単価マスタを取得する
        ''' </summary>
        ''' <param name="ent">  材料マスタEntity</param>
        ''' <returns>労務単価マスタデータテーブル</returns>
        Friend Function GetLaborMasterData(ByVal ent As MaterialMasterDataEntity) As DataTable
            ' Same query as FillLaborMasterData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetLaborMasterCommandText(ent)

            SetLaborMasterSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        ''' <summary>
        ''' 労務単価マスタを取得するSQLを取得
        ''' </summary>
        ''' <param name="ent">  材料マスタEntity</param>
        ''' <returns>労務単価マスタSQL</returns>
        Private Function GetLaborMasterCommandText(ByVal ent As MaterialMasterDataEntity) As String

            Dim commandText As New StringBuilder

            ' Builds text identical to GetMaterialMasterCommandText, so labor rows are found by
            ' common code, area and effective date in the material tables.
            commandText.Append("Select * ")
            commandText.Append(String.Format("From {0}_material as a ", If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append(String.Format("INNER JOIN {0}_material_unit_price as b ON a.id = b.id_material ", If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append("Where a.common_code = ?CommonCode ")
            commandText.Append("  and b.id_area  = ?IdArea ")
            commandText.Append("  and b.apply_date_start  <= ?UnitPriceEffectiveDate ")
            commandText.Append("  and b.apply_date_end  >= ?UnitPriceEffectiveDate ")
            ' As in the material query, only the us_ set is narrowed to contract, work type and
            ' construction.
            If ent.ChangeMasterOfUser Then
                commandText.Append("  and contract_id = ?ConstractId ")
                commandText.Append("  and work_kbn = ?WorkKbn ")
                commandText.Append("  and kouji_nbr = ?KoujiNbr ")
            End If
            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 労務単価マスタを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">材料マスタEntity</param>
        Private Sub SetLaborMasterSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As MaterialMasterDataEntity)
            command.Parameters.Clear()
            ' The parameters match SetMaterialMasterSQLParameter one for one, including
            ' EstimateDivision for WorkKbn.
            command.Parameters.Add(New DatabaseParameter("@CommonCode", DbDataType.VarChar) With {.Value = ent.MaterialCommonCode})
            command.Parameters.Add(New DatabaseParameter("@IdArea", DbDataType.VarChar) With {.Value = ent.IdArea})
            command.Parameters.Add(New DatabaseParameter("@UnitPriceEffectiveDate", DbDataType.VarChar) With {.Value = ent.UnitPriceEffectiveDate})
            If ent.ChangeMasterOfUser Then
                command.Parameters.Add(New DatabaseParameter("@ConstractId", DbDataType.VarChar) With {.Value = ent.ContractId})
                command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.EstimateDivision})
                command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            End If
        End Sub

#End Region

#Region "単価構成リスト情報を取得"

        ''' <summary>
        ''' 規格マスタを取得する
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">材料マスタEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillStandardMasterData(ByVal data As DataTable, ByVal ent As MaterialMasterDataEntity) As Integer

            ' Loads standard rows, again through the material and unit-price join.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetStandardMasterCommandText(ent)

            SetStandardMasterSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of rows found.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 規格マスタを取得する
        ''' </summary>
        ''' <param name="ent">材料マスタEntity</param>
        ''' <returns>規格マスタデータテーブル</returns>
        Friend Function GetStandardMasterData(ByVal ent As MaterialMasterDataEntity) As DataTable

            ' Same query as FillStandardMasterData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetStandardMasterCommandText(ent)

            SetStandardMasterSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 規格マスタを取得するSQLを取得
        ''' </summary>
        ''' <returns>規格マスタSQL</returns>
        Private Function GetStandardMasterCommandText(ByVal ent As MaterialMasterDataEntity) As String

            Dim commandText As New StringBuilder
            ' The text is the same as the material and labor queries. Only the method name
            ' differs.
            commandText.Append("Select * ")
            commandText.Append(String.Format("From {0}_material as a ", If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append(String.Format("INNER JOIN {0}_material_unit_price as b ON a.id = b.id_material ", If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append("Where a.common_code = ?CommonCode ")
            commandText.Append("  and b.id_area  = ?IdArea ")
            commandText.Append("  and b.apply_date_start  <= ?UnitPriceEffectiveDate ")
            commandText.Append("  and b.apply_date_end  >= ?UnitPriceEffectiveDate ")
            ' Only the user-specific set adds the construction filters.
            If ent.ChangeMasterOfUser Then
                commandText.Append("  and contract_id = ?ConstractId ")
                commandText.Append("  and work_kbn = ?WorkKbn ")
                commandText.Append("  and kouji_nbr = ?KoujiNbr ")
            End If

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 規格マスタを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">材料マスタEntity</param>
        Private Sub SetStandardMasterSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As MaterialMasterDataEntity)
            command.Parameters.Clear()
            ' Binds common code, area and effective date in the same order as the placeholders
            ' appear.
            command.Parameters.Add(New DatabaseParameter("@CommonCode", DbDataType.VarChar) With {.Value = ent.MaterialCommonCode})
            command.Parameters.Add(New DatabaseParameter("@IdArea", DbDataType.VarChar) With {.Value = ent.IdArea})
            command.Parameters.Add(New DatabaseParameter("@UnitPriceEffectiveDate", DbDataType.VarChar) With {.Value = ent.UnitPriceEffectiveDate})
            If ent.ChangeMasterOfUser Then
                command.Parameters.Add(New DatabaseParameter("@ConstractId", DbDataType.VarChar) With {.Value = ent.ContractId})
                command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.EstimateDivision})
                command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            End If
        End Sub

#End Region

#Region "施工パッケージマスタを取得"

        ''' <summary>
        ''' 施工パッケージマスタを取得する
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillSPackMasterData(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads a construction package and its configuration rows, looked up by common code.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetSPackMasterCommandText(ent)

            SetSPackMasterSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of configuration rows, because each package row is
                ' repeated once per configuration entry.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 施工パッケージマスタを取得する
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>施工パッケージマスタデータテーブル</returns>
        Friend Function GetSPackMasterData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same query as FillSPackMasterData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetSPackMasterCommandText(ent)

            SetSPackMasterSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 施工パッケージマスタを取得するSQLを取得
        ''' </summary>
        ''' <returns>施工パッケージマスタSQL</returns>
        Private Function GetSPackMasterCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append("Select * ")
            ' Joins each package to its configuration rows from the same prefix. For example,
            ' False joins ma_construction_package with ma_construction_package_config.
            commandText.Append(String.Format("From {0}_construction_package as a ",
                                             If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append(String.Format("inner join {0}_construction_package_config As b ON a.id = b.id_construction_package ",
                                             If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append("Where common_code = ?CommonCode ")
            ' Only the us_ set is narrowed to the current contract, work type and construction.
            If ent.ChangeMasterOfUser Then
                commandText.Append("  and contract_id = ?ConstractId ")
                commandText.Append("  and work_kbn = ?WorkKbn ")
                commandText.Append("  and kouji_nbr = ?KoujiNbr ")
            End If

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 施工パッケージマスタを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetSPackMasterSQLParameter(ByRef command As DatabaseCommand,
                                             ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            ' The package common code is taken from MachineCommonCode, the same entity property
            ' the machine lookup binds.
            command.Parameters.Add(New DatabaseParameter("@CommonCode", DbDataType.VarChar) With {.Value = ent.MachineCommonCode})
            If ent.ChangeMasterOfUser Then
                command.Parameters.Add(New DatabaseParameter("@ConstractId", DbDataType.VarChar) With {.Value = ent.ContractId})
                command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKubun})
                command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            End If
        End Sub

#End Region

#Region "東京積算単価規格、労務マスタを取得"
        ''' <summary>
        ''' 東京積算単価規格、労務マスタを取得する
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">申請データEntity</param>
        ''' <param name="baseEnt">工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillSpackStandardData(ByVal data As DataTable,
                                              ByVal ent As ConstractionPackageDataEntity,
                                              ByVal baseEnt As DocumentPrintEntity) As Integer

            ' Loads machine rows linked to the Tokyo package rows with a given configuration unit
            ' name.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetSpackStandardCommandText(ent)

            ' Two entities are needed: the package entity supplies the name and the flag, and the
            ' header entity supplies the construction keys.
            SetSpackStandardSQLParameter(Me.SelectCommand, ent, baseEnt)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of machine rows matched.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 東京積算単価規格、労務マスタを取得する
        ''' </summary>
        ''' <param name="ent">申請データEntity</param>
        ''' <param name="docEnt">工事台帳ヘッダーEntity</param>
        ''' <returns>機械マスタデータテーブル</returns>
        Friend Function GetSpackStandardData(ByVal ent As ConstractionPackageDataEntity,
                                             ByVal docEnt As DocumentPrintEntity) As DataTable

            ' Same query as FillSpackStandardData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetSpackStandardCommandText(ent)

            SetSpackStandardSQLParameter(Me.SelectCommand, ent, docEnt)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 東京積算単価規格、労務マスタを取得するSQLを取得
        ''' </summary>
        ''' <returns>東京積算単価規格、労務マスタSQL</returns>
        Private Function GetSpackStandardCommandText(ByVal ent As ConstractionPackageDataEntity) As String

            Dim commandText As New StringBuilder
            ' Only the machine columns (b.*) are returned, one row per matching package and
            ' machine pair.
            commandText.Append("Select b.* ")
            commandText.Append(String.Format("From {0}_construction_package_tokyo as a ",
                                             If(ent.ChangeMasterOfUser, "us", "ma")))
            ' Machines are matched by common_code within the same ma_ or us_ set, chosen by the
            ' package entity's ChangeMasterOfUser.
            commandText.Append(String.Format("INNER JOIN {0}_machine as b ",
                                             If(ent.ChangeMasterOfUser, "us", "ma")))
            commandText.Append(" ON (a.common_code = b.common_code) ")
            commandText.Append("Where a.package_config_unit_name = ?PackageConfigUnitName ")
            ' The construction filters apply to the machine table b in the user-specific case.
            If ent.ChangeMasterOfUser Then
                commandText.Append("  and b.contract_id = ?ConstractId ")
                commandText.Append("  and b.work_kbn = ?WorkKbn ")
                commandText.Append("  and b.kouji_nbr = ?KoujiNbr ")
            End If

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 東京積算単価規格、労務マスタを取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">申請データEntity</param>
        ''' <param name="docEnt">工事台帳ヘッダーEntity</param>
        Private Sub SetSpackStandardSQLParameter(ByRef command As DatabaseCommand,
                                                 ByVal ent As ConstractionPackageDataEntity,
                                                 ByVal docEnt As DocumentPrintEntity)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@PackageConfigUnitName", DbDataType.VarChar) With {.Value = ent.PackageConfigUnitName})
            ' The flag is read from the package entity, but the contract, work type and
            ' construction values come from docEnt. The two entities must describe the same
            ' construction.
            If ent.ChangeMasterOfUser Then
                command.Parameters.Add(New DatabaseParameter("@ConstractId", DbDataType.VarChar) With {.Value = docEnt.ContractId})
                command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = docEnt.WorkKubun})
                command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = docEnt.ConstructionNumber})
            End If
        End Sub

#End Region

#Region "工事台帳（内訳部）用"

#Region "工事内訳データ取得"

        ''' <summary>
        ''' 工事内訳データ取得
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_edit)テーブルEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillConstructionBreakdown(ByVal data As DataTable, ByVal ent As KjSekouchiwakeEditEntity) As Integer

            ' Loads the breakdown rows of one construction for a single uchiwake_id.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionBreakdownCommandText(ent)

            ' The breakdown entity uses WorkKbn and KoujiNbr as property names, unlike
            ' DocumentPrintEntity.
            SetConstructionBreakdownSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of breakdown rows for that id.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count

        End Function

        ''' <summary>
        ''' 工事内訳データ取得
        ''' </summary>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_edit)テーブルEntity</param>
        ''' <returns>工事内訳データ</returns>
        Friend Function GetConstructionBreakdownData(ByVal ent As KjSekouchiwakeEditEntity) As DataTable

            ' Same query as FillConstructionBreakdown, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionBreakdownCommandText(ent)

            SetConstructionBreakdownSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()
            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function


        ''' <summary>
        ''' 工事内訳データ総数取得
        ''' </summary>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_edit)テーブルEntity</param>
        ''' <returns>工事内訳データ総数</returns>
        Friend Function GetConstructionBreakdownDataCount(ByVal ent As KjSekouchiwakeEditEntity) As Integer

            ' Runs FillConstructionBreakdown into a scratch table only to count the rows. The
            ' table is disposed afterwards.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillConstructionBreakdown(data, ent)

                data.Dispose()

            Catch ex As Exception
                ' Rethrown unlogged, because the Fill call has already logged it.
                Throw ex
            End Try
            Return count
        End Function


        ''' <summary>
        ''' 工事内訳データ取得SQL文
        ''' </summary>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_edit)テーブルEntity</param>
        ''' <returns>工事内訳データ取得SQL文</returns>
        Private Function GetConstructionBreakdownCommandText(ByVal ent As KjSekouchiwakeEditEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append(" select a.* ")
            ' No ORDER BY is given, so row order is left to the database.
            commandText.Append(" from kj_sekouchiwake_edit as a ")
            commandText.Append(" where a.contract_id = ?ContractId ")
            commandText.Append(" and   a.work_kbn = ?WorkKbn ")
            commandText.Append(" and   a.type_nbr = ?TypeNbr ")
            commandText.Append(" and   a.kouji_nbr = ?KoujiNbr ")
            commandText.Append(" and   a.uchiwake_id = ?UchiwakeId ")

            Return commandText.ToString

        End Function

        ''' <summary>
        ''' 工事内訳データ取得SQLパラメータ設定
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_edit)テーブルEntity</param>
        Private Sub SetConstructionBreakdownSQLParameter(ByRef command As DatabaseCommand, ByVal ent As KjSekouchiwakeEditEntity)
            command.Parameters.Clear()
            ' The five values match the five filters in the same order.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKbn})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNbr})
            command.Parameters.Add(New DatabaseParameter("@UchiwakeId", DbDataType.VarChar) With {.Value = ent.UchiwakeId})
        End Sub

#End Region

#Region "工事内訳明細データ取得"

        ''' <summary>
        ''' 工事内訳明細データ取得
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_d_edit)テーブルEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillBreakDownDetail(ByVal data As DataTable, ByVal ent As KjSekouchiwakeDEditEntity) As Integer

            ' Loads the detail lines under one breakdown id, in their detail sequence.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetBreakDownDetailCommandText(ent)

            SetBreakDownDetailSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of detail lines under the breakdown.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count

        End Function

        ''' <summary>
        ''' 工事内訳明細データ取得
        ''' </summary>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_d_edit)テーブルEntity</param>
        ''' <returns>工事内訳明細データ</returns>
        Friend Function GetBreakDownDetailData(ByVal ent As KjSekouchiwakeDEditEntity) As DataTable

            ' Same query as FillBreakDownDetail, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetBreakDownDetailCommandText(ent)

            SetBreakDownDetailSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()
            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function


        ''' <summary>
        ''' 工事内訳明細データ総数取得
        ''' </summary>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_d_edit)テーブルEntity</param>
        ''' <returns>工事内訳明細データ総数</returns>
        Friend Function GetBreakDownDetailDataCount(ByVal ent As KjSekouchiwakeDEditEntity) As Integer

            ' Counts detail lines by filling and discarding a scratch table.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillBreakDownDetail(data, ent)

                data.Dispose()

            Catch ex As Exception
                Throw ex
            End Try
            Return count
        End Function


        ''' <summary>
        ''' 工事内訳明細データ取得SQL文
        ''' </summary>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_d_edit)テーブルEntity</param>
        ''' <returns>工事内訳明細データ取得SQL文</returns>
        Private Function GetBreakDownDetailCommandText(ByVal ent As KjSekouchiwakeDEditEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append(" select a.* ")
            commandText.Append(" from kj_sekouchiwake_d_edit as a ")
            commandText.Append(" where a.contract_id = ?ContractId ")
            commandText.Append(" and   a.work_kbn = ?WorkKbn ")
            commandText.Append(" and   a.type_nbr = ?TypeNbr ")
            commandText.Append(" and   a.kouji_nbr = ?KoujiNbr ")
            commandText.Append(" and   a.uchiwake_id = ?UchiwakeId ")
            ' Ordering by uchiwake_shosai_id returns the lines in their sequence within the
            ' breakdown.
            commandText.Append(" order by uchiwake_shosai_id ")

            Return commandText.ToString

        End Function

        ''' <summary>
        ''' 工事内訳明細データ取得SQLパラメータ設定
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事内訳明細(kj_sekouchiwake_d_edit)テーブルEntity</param>
        Private Sub SetBreakDownDetailSQLParameter(ByRef command As DatabaseCommand, ByVal ent As KjSekouchiwakeDEditEntity)
            command.Parameters.Clear()
            ' Binds the same five keys as the breakdown query, but for the detail table.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKbn})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNbr})
            command.Parameters.Add(New DatabaseParameter("@UchiwakeId", DbDataType.VarChar) With {.Value = ent.UchiwakeId})
        End Sub

#End Region

#Region "内訳明細を取得"

#Region "工事内訳明細取得"

        ''' <summary>
        ''' 工事内訳明細取得
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <returns>取得数</returns>
        Friend Function FillBreakdownDetails(ByVal data As DataTable) As Integer

            ' Lists every pr_kouji_h record's number and name. No filter input is needed.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetBreakdownDetailsCommandText()

            ' Called only to clear the parameter list, because this query has no placeholders.
            SetBreakdownDetailsSQLParameter(Me.SelectCommand)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the total number of pr_kouji_h rows.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count

        End Function

        ''' <summary>
        ''' 工事内訳明細取得
        ''' </summary>
        ''' <returns>工事内訳明細</returns>
        Friend Function GetBreakdownDetailsData() As DataTable

            ' Same unfiltered list, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetBreakdownDetailsCommandText()

            SetBreakdownDetailsSQLParameter(Me.SelectCommand)

            Dim data As New DataTable()
            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function


        ''' <summary>
        ''' 工事内訳明細総数取得
        ''' </summary>
        ''' <returns>工事内訳明細総数</returns>
        Friend Function GetBreakdownDetailsDataCount() As Integer

            ' Counts all pr_kouji_h rows by filling a scratch table.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillBreakdownDetails(data)

                data.Dispose()

            Catch ex As Exception
                Throw ex
            End Try
            Return count
        End Function


        ''' <summary>
        ''' 工事内訳明細取得SQL文
        ''' </summary>
        ''' <returns>工事内訳明細取得SQL文</returns>
        Private Function GetBreakdownDetailsCommandText() As String

            Dim commandText As New StringBuilder
            ' There is no WHERE clause, so every record comes back, sorted by KoujiNbr.
            commandText.Append("Select KoujiNbr, KoujiName ")
            commandText.Append("From pr_kouji_h ")
            commandText.Append("Order by KoujiNbr ")

            Return commandText.ToString
        End Function

        ''' <summary>
        ''' 工事内訳明細データ取得SQLパラメータ設定
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        Private Sub SetBreakdownDetailsSQLParameter(ByRef command As DatabaseCommand)
            ' Nothing is added, but clearing still removes parameters left on the shared command
            ' by an earlier query.
            command.Parameters.Clear()
        End Sub

#End Region

#Region "一般土木工事を取得"

        ''' <summary>
        ''' 一般土木工事取得
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent"></param>
        ''' <returns>取得数</returns>
        Friend Function FillGeneralCivilEngineering(ByVal data As DataTable, ByVal ent As BreakdownDetailsEntity) As Integer

            ' Reads the pr_kouji_h record for one KoujiNbr.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetGeneralCivilEngineeringCommandText(ent)

            SetGeneralCivilEngineeringSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of pr_kouji_h rows with that number.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count

        End Function

        ''' <summary>
        ''' 一般土木工事取得
        ''' </summary>
        ''' <param name="ent"></param>
        ''' <returns>一般土木工事</returns>
        Friend Function GetGeneralCivilEngineeringData(ByVal ent As BreakdownDetailsEntity) As DataTable

            ' Same query as FillGeneralCivilEngineering, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetGeneralCivilEngineeringCommandText(ent)

            SetGeneralCivilEngineeringSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()
            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function


        ''' <summary>
        ''' 一般土木工事データ総数取得
        ''' </summary>
        ''' <param name="ent"></param>
        ''' <returns>一般土木工事データ総数</returns>
        Friend Function GetGeneralCivilEngineeringDataCount(ByVal ent As BreakdownDetailsEntity) As Integer

            ' Counts the pr_kouji_h rows for a KoujiNbr by filling a scratch table.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillGeneralCivilEngineering(data, ent)

                data.Dispose()

            Catch ex As Exception
                Throw ex
            End Try
            Return count
        End Function

        ''' <summary>
        ''' 一般土木工事取得SQL文
        ''' </summary>
        ''' <param name="ent"></param>
        ''' <returns>一般土木工事取得SQL文</returns>
        Private Function GetGeneralCivilEngineeringCommandText(ent As BreakdownDetailsEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append("Select * ")
            commandText.Append("From pr_kouji_h ")
            ' Returns all columns of the pr_kouji_h rows whose KoujiNbr matches.
            commandText.Append("Where KoujiNbr = ?KoujiNbr ")

            Return commandText.ToString

        End Function

        ''' <summary>
        ''' 一般土木工事取得SQLパラメータ設定
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent"></param>
        Private Sub SetGeneralCivilEngineeringSQLParameter(ByRef command As DatabaseCommand, ByVal ent As BreakdownDetailsEntity)
            command.Parameters.Clear()
            ' KoujiNumber is the key shared with the delete and insert methods for pr_kouji_h.
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNumber})
        End Sub

#End Region

#Region "ユーザー単価データ取得"

        ''' <summary>
        ''' ユーザー単価データ取得
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillUserTankaData(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads the user price detail lines of one construction for one user common code.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUserTankaDataCommandText(ent)

            SetUserTankaSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of price lines for that code.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' ユーザー単価データ取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>ユーザー単価データ</returns>
        Friend Function GetUserTankaData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same query as FillUserTankaData, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUserTankaDataCommandText(ent)

            SetUserTankaSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' ユーザー単価データ取得SQL文
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>ユーザー単価データ取得SQL文</returns>
        Private Function GetUserTankaDataCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append("   SELECT * ")
            ' Reads kj_user_price_detail by the four construction keys and the user common code,
            ' ordered by nbr.
            commandText.Append("   FROM kj_user_price_detail  ")
            commandText.Append("   WHERE contract_id = ?ContractId ")
            commandText.Append("   AND work_kbn = ?WorkKubun ")
            commandText.Append("   AND type_nbr = ?TypeNbr ")
            commandText.Append("   AND kouji_nbr = ?ConstructionNumber ")
            commandText.Append("   AND user_common_code = ?UserCommonCode ")
            commandText.Append("   Order by nbr ")

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' ユーザー単価データ取得SQLパラメータ設定
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetUserTankaSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKubun", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@ConstructionNumber", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            ' UserCommonCode selects which user price set is read.
            command.Parameters.Add(New DatabaseParameter("@UserCommonCode", DbDataType.VarChar) With {.Value = ent.UserCommonCode})
        End Sub

#End Region

#Region "一般土木工事（工事明細）を削除"

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を削除
        ''' </summary>
        ''' <param name="ent">工事台帳編集Entity</param>
        ''' <returns>削除数</returns>
        Friend Function DeleteGeneralCivilEngineering(ByVal ent As BreakdownDetailsEntity) As Integer

            ' Uses DeleteCommand rather than SelectCommand, so its text and parameters are kept
            ' apart from the select queries.
            Me.DeleteCommand.CommandType = CommandType.Text
            Me.DeleteCommand.CommandText = GetDeleteGeneralCivilEngineeringCommandText(ent)

            ' Binds the one key that decides which rows are removed.
            SetDeleteGeneralCivilEngineeringSQLParameter(Me.DeleteCommand, ent)

            Dim count As Integer = 0

            Try
                ' DeleteData's result is passed back as the number of rows removed.
                count = Me.DeleteData()

            Catch ex As Exception
                ' Logs against DeleteCommand, the command that actually failed.
                Logger.WriteError(ex, Me.DeleteCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を削除するSQL文を取得
        ''' </summary>
        ''' <param name="ent">工事台帳編集Entity</param>
        ''' <returns>内訳明細テーブル（工事明細部分）削除SQL文</returns>
        Private Function GetDeleteGeneralCivilEngineeringCommandText(ByVal ent As BreakdownDetailsEntity) As String

            Dim commandText As New StringBuilder

            ' Removes every pr_kouji_h row with the given KoujiNbr, however many match.
            commandText.Append("Delete From pr_kouji_h ")
            commandText.Append("Where KoujiNbr = ?KoujiNbr ")

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を削除するSQL文のパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetDeleteGeneralCivilEngineeringSQLParameter(ByRef command As DatabaseCommand,
                                                                                                  ByVal ent As BreakdownDetailsEntity)
            command.Parameters.Clear()
            ' If KoujiNumber matches no row, nothing is deleted and the count is 0, provided
            ' DeleteData returns the affected rows.
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNumber})
        End Sub

#End Region

#Region "内訳明細テーブル（工事明細部分）を登録"

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を登録
        ''' </summary>
        ''' <param name="ent">工事台帳編集Entity</param>
        ''' <returns>登録数</returns>
        Friend Function InsertGeneralCivilEngineering(ByVal ent As BreakdownDetailsEntity) As Integer

            ' Uses InsertCommand, which is separate from the select and delete commands.
            Me.InsertCommand.CommandType = CommandType.Text
            Me.InsertCommand.CommandText = GetInsertGeneralCivilEngineeringCommandText(ent)

            ' Binds one value for each column of the insert.
            SetInsertGeneralCivilEngineeringSQLParameter(Me.InsertCommand, ent)

            Dim count As Integer = 0

            Try
                ' InsertData's result is passed back as the number of rows added.
                count = Me.InsertData()

            Catch ex As Exception
                ' Logs the failing InsertCommand with the exception before rethrowing.
                Logger.WriteError(ex, Me.InsertCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）登録するSQLを取得
        ''' </summary>
        ''' <param name="ent">工事台帳編集Entity</param>
        ''' <returns>内訳明細テーブル（工事明細部分）登録SQL</returns>
        Private Function GetInsertGeneralCivilEngineeringCommandText(ByVal ent As BreakdownDetailsEntity) As String

            Dim commandText As New StringBuilder

            ' The column list and the Values list are paired by position. The n-th column receives
            ' the n-th placeholder, so adding or removing a column means editing both lists at the
            ' same place.
            commandText.Append("Insert Into pr_kouji_h (")
            commandText.Append("   KoujiNbr, KoujiName, KoujiBasyo, Hatyu, KousyuNbr, KeihiRitsu, Ipankoutu, Sekotiku, ")
            commandText.Append("   Tikuhosei, ImageUp, Jikihosei, Takasa, KaijyoHosei, Maebarai, Hosyou, KoujiKbn, TikuCode,")
            commandText.Append("   Tax, Ketasu, TanTekYmd, TanTekYmd2, KouSu, KyoHosei, ImgHosei, GenHosei, IpnHosei, Koujikakaku, ")
            commandText.Append("   KyoHosei2, ImgHosei2, GenHosei2, IpnHosei2, Koujikakaku2, Syukyuflg, Syukyuflg2, TypeNbr, Chokkohi, ")
            commandText.Append("   Syobunhi1, Kasetugai, Genbagai, Ippangai, Keihigai1, Kanzaihi, Mushotaiyo, Shikyuhin1, Shikyuhin2, ")
            commandText.Append("   Shikyuhin3, Gigyosonshitu, Genbaippangai, Keihigai2, Shikyuhin4, Unpanhi, Junbihi, Gijyutuhi, ")
            commandText.Append("   Ekimuhi, Anzenhi, Eizenhi, Genbakaizen, Syobunhi2, GenbaKanrigai, Keihigai3, Shikyuhin5, Ikkatukeijyo, MotoKoujiNbr, ")
            commandText.Append("   IctFlg, IctFlg2, HotsummerRate, HotsummerRate2 ")
            commandText.Append(") Values (")

            ' The placeholders are lower-case forms of the column names, and
            ' SetInsertGeneralCivilEngineeringSQLParameter adds them in the same order.
            commandText.Append("   ?koujinbr, ?koujiname, ?koujibasyo, ?hatyu, ?kousyunbr, ?keihiritsu, ?ipankoutu, ?sekotiku, ")
            commandText.Append("   ?tikuhosei, ?imageup, ?jikihosei, ?takasa, ?kaijyohosei, ?maebarai, ?hosyou, ?koujikbn, ?tikucode, ")
            commandText.Append("   ?tax, ?ketasu, ?tantekymd, ?tantekymd2, ?kousu, ?kyohosei, ?imghosei, ?genhosei, ?ipnhosei, ?koujikakaku, ")
            commandText.Append("   ?kyohosei2, ?imghosei2, ?genhosei2, ?ipnhosei2, ?koujikakaku2, ?syukyuflg, ?syukyuflg2, ?typenbr, ?chokkohi, ")
            commandText.Append("   ?syobunhi1, ?kasetugai, ?genbagai, ?ippangai, ?keihigai1, ?kanzaihi, ?mushotaiyo, ?shikyuhin1, ?shikyuhin2, ")
            commandText.Append("   ?shikyuhin3, ?gigyosonshitu, ?genbaippangai, ?keihigai2, ?shikyuhin4, ?unpanhi, ?junbihi, ?gijyutuhi, ")
            commandText.Append("   ?ekimuhi, ?anzenhi, ?eizenhi, ?genbakaizen, ?syobunhi2, ?genbakanrigai, ?keihigai3, ?shikyuhin5, ?ikkatukeijyo, ?motokoujinbr, ")
            commandText.Append("   ?ictflg, ?ictflg2, ?hotsummerrate, ?hotsummerrate2 ")
            commandText.Append(")")

            Return commandText.ToString
        End Function

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を登録するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetInsertGeneralCivilEngineeringSQLParameter(ByRef command As DatabaseCommand,
                                                          ByVal ent As BreakdownDetailsEntity)
            command.Parameters.Clear()
            ' Parameters are added in the same order as the Values list, starting with the
            ' KoujiNbr key that the delete and select methods filter on.
            command.Parameters.Add(New DatabaseParameter("@koujinbr", DbDataType.VarChar) With {.Value = ent.KoujiNumber})
            command.Parameters.Add(New DatabaseParameter("@koujiname", DbDataType.VarChar) With {.Value = ent.KoujiName})
            command.Parameters.Add(New DatabaseParameter("@koujibasyo", DbDataType.VarChar) With {.Value = ent.KoujiBasyo})
            command.Parameters.Add(New DatabaseParameter("@hatyu", DbDataType.VarChar) With {.Value = ent.Hatyu})
            command.Parameters.Add(New DatabaseParameter("@kousyunbr", DbDataType.VarChar) With {.Value = ent.KosyuNumber})
            ' Rates and measures such as KeihiRitsu, JikiHosei, Takasa, Maebarai and Tax are bound
            ' as Numeric. Most other non-money fields are text.
            command.Parameters.Add(New DatabaseParameter("@keihiritsu", DbDataType.Numeric) With {.Value = ent.KeihiRitsu})
            command.Parameters.Add(New DatabaseParameter("@ipankoutu", DbDataType.VarChar) With {.Value = ent.IpanKoutu})
            command.Parameters.Add(New DatabaseParameter("@sekotiku", DbDataType.VarChar) With {.Value = ent.SekoTiku})
            command.Parameters.Add(New DatabaseParameter("@tikuhosei", DbDataType.VarChar) With {.Value = ent.TikuHosei})
            command.Parameters.Add(New DatabaseParameter("@imageup", DbDataType.VarChar) With {.Value = ent.ImageUp})
            command.Parameters.Add(New DatabaseParameter("@jikihosei", DbDataType.Numeric) With {.Value = ent.JikiHosei})
            command.Parameters.Add(New DatabaseParameter("@takasa", DbDataType.Numeric) With {.Value = ent.Takasa})
            command.Parameters.Add(New DatabaseParameter("@kaijyohosei", DbDataType.VarChar) With {.Value = ent.KaijyoHosei})
            command.Parameters.Add(New DatabaseParameter("@maebarai", DbDataType.Numeric) With {.Value = ent.Maebarai})
            command.Parameters.Add(New DatabaseParameter("@hosyou", DbDataType.VarChar) With {.Value = ent.Hosyou})
            command.Parameters.Add(New DatabaseParameter("@koujikbn", DbDataType.VarChar) With {.Value = ent.KoujiKbn})
            command.Parameters.Add(New DatabaseParameter("@tikucode", DbDataType.VarChar) With {.Value = ent.TikuCode})
            command.Parameters.Add(New DatabaseParameter("@tax", DbDataType.Numeric) With {.Value = ent.Tax})
            command.Parameters.Add(New DatabaseParameter("@ketasu", DbDataType.VarChar) With {.Value = ent.Ketasu})
            command.Parameters.Add(New DatabaseParameter("@tantekymd", DbDataType.VarChar) With {.Value = ent.TanTekYmd})
            command.Parameters.Add(New DatabaseParameter("@tantekymd2", DbDataType.VarChar) With {.Value = ent.TanTekYmd2})
            command.Parameters.Add(New DatabaseParameter("@kousu", DbDataType.VarChar) With {.Value = ent.Kousu})
            command.Parameters.Add(New DatabaseParameter("@kyohosei", DbDataType.VarChar) With {.Value = ent.KyoHosei})
            command.Parameters.Add(New DatabaseParameter("@imghosei", DbDataType.VarChar) With {.Value = ent.ImgHosei})
            command.Parameters.Add(New DatabaseParameter("@genhosei", DbDataType.VarChar) With {.Value = ent.GenHosei})
            command.Parameters.Add(New DatabaseParameter("@ipnhosei", DbDataType.VarChar) With {.Value = ent.IpnHosei})
            command.Parameters.Add(New DatabaseParameter("@koujikakaku", DbDataType.VarChar) With {.Value = ent.KoujiKakaku})
            command.Parameters.Add(New DatabaseParameter("@kyohosei2", DbDataType.VarChar) With {.Value = ent.KyoHosei2})
            command.Parameters.Add(New DatabaseParameter("@imghosei2", DbDataType.VarChar) With {.Value = ent.ImgHosei2})
            command.Parameters.Add(New DatabaseParameter("@genhosei2", DbDataType.VarChar) With {.Value = ent.GenHosei2})
            command.Parameters.Add(New DatabaseParameter("@ipnhosei2", DbDataType.VarChar) With {.Value = ent.IpnHosei2})
            command.Parameters.Add(New DatabaseParameter("@koujikakaku2", DbDataType.VarChar) With {.Value = ent.KoujiKakaku2})
            command.Parameters.Add(New DatabaseParameter("@syukyuflg", DbDataType.VarChar) With {.Value = ent.SyukyuFlg})
            command.Parameters.Add(New DatabaseParameter("@syukyuflg2", DbDataType.VarChar) With {.Value = ent.SyukyuFlg2})
            command.Parameters.Add(New DatabaseParameter("@typenbr", DbDataType.VarChar) With {.Value = ent.TypeNumber})
            ' From Chokkohi through IkkatuKeijyo the cost amounts are bound as Currency.
            command.Parameters.Add(New DatabaseParameter("@chokkohi", DbDataType.Currency) With {.Value = ent.Chokkohi})
            command.Parameters.Add(New DatabaseParameter("@syobunhi1", DbDataType.Currency) With {.Value = ent.Syobunhi1})
            command.Parameters.Add(New DatabaseParameter("@kasetugai", DbDataType.Currency) With {.Value = ent.KasetuGai})
            command.Parameters.Add(New DatabaseParameter("@genbagai", DbDataType.Currency) With {.Value = ent.GenbaGai})
            command.Parameters.Add(New DatabaseParameter("@ippangai", DbDataType.Currency) With {.Value = ent.IppanGai})
            command.Parameters.Add(New DatabaseParameter("@keihigai1", DbDataType.Currency) With {.Value = ent.KeihiGai1})
            command.Parameters.Add(New DatabaseParameter("@kanzaihi", DbDataType.Currency) With {.Value = ent.Kanzaihi})
            command.Parameters.Add(New DatabaseParameter("@mushotaiyo", DbDataType.Currency) With {.Value = ent.MushoTaiyo})
            command.Parameters.Add(New DatabaseParameter("@shikyuhin1", DbDataType.Currency) With {.Value = ent.Shikyuhin1})
            command.Parameters.Add(New DatabaseParameter("@shikyuhin2", DbDataType.Currency) With {.Value = ent.Shikyuhin2})
            command.Parameters.Add(New DatabaseParameter("@shikyuhin3", DbDataType.Currency) With {.Value = ent.Shikyuhin3})
            command.Parameters.Add(New DatabaseParameter("@gigyosonshitu", DbDataType.Currency) With {.Value = ent.GigyoSonshitu})
            command.Parameters.Add(New DatabaseParameter("@genbaippangai", DbDataType.Currency) With {.Value = ent.GenbaIppanGai})
            command.Parameters.Add(New DatabaseParameter("@keihigai2", DbDataType.Currency) With {.Value = ent.KeihiGai2})
            command.Parameters.Add(New DatabaseParameter("@shikyuhin4", DbDataType.Currency) With {.Value = ent.Shikyuhin4})
            command.Parameters.Add(New DatabaseParameter("@unpanhi", DbDataType.Currency) With {.Value = ent.Unpanhi})
            command.Parameters.Add(New DatabaseParameter("@junbihi", DbDataType.Currency) With {.Value = ent.Junbihi})
            command.Parameters.Add(New DatabaseParameter("@gijyutuhi", DbDataType.Currency) With {.Value = ent.Gijyutuhi})
            command.Parameters.Add(New DatabaseParameter("@ekimuhi", DbDataType.Currency) With {.Value = ent.Ekimuhi})
            command.Parameters.Add(New DatabaseParameter("@anzenhi", DbDataType.Currency) With {.Value = ent.Anzenhi})
            command.Parameters.Add(New DatabaseParameter("@eizenhi", DbDataType.Currency) With {.Value = ent.Eizenhi})
            command.Parameters.Add(New DatabaseParameter("@genbakaizen", DbDataType.Currency) With {.Value = ent.GenbaKaizen})
            command.Parameters.Add(New DatabaseParameter("@syobunhi2", DbDataType.Currency) With {.Value = ent.Syobunhi2})
            command.Parameters.Add(New DatabaseParameter("@genbakanrigai", DbDataType.Currency) With {.Value = ent.GenbaKanriGai})
            command.Parameters.Add(New DatabaseParameter("@keihigai3", DbDataType.Currency) With {.Value = ent.KeihiGai3})
            command.Parameters.Add(New DatabaseParameter("@shikyuhin5", DbDataType.Currency) With {.Value = ent.Shikyuhin5})
            command.Parameters.Add(New DatabaseParameter("@ikkatukeijyo", DbDataType.Currency) With {.Value = ent.IkkatuKeijyo})
            command.Parameters.Add(New DatabaseParameter("@motokoujinbr", DbDataType.VarChar) With {.Value = ent.MotoKoujiNumber})
            ' The ICT flags and the two HotsummerRate values are bound as text.
            command.Parameters.Add(New DatabaseParameter("@ictflg", DbDataType.VarChar) With {.Value = ent.IctFlg})
            command.Parameters.Add(New DatabaseParameter("@ictflg2", DbDataType.VarChar) With {.Value = ent.IctFlg2})

            command.Parameters.Add(New DatabaseParameter("@hotsummerrate", DbDataType.VarChar) With {.Value = ent.HotsummerRate})
            command.Parameters.Add(New DatabaseParameter("@hotsummerrate2", DbDataType.VarChar) With {.Value = ent.HotsummerRate2})
        End Sub

#End Region

#End Region

#Region "一般土木工事（内訳明細部分）"

#Region "一般土木工事内訳明細部分を取得"

        ''' <summary>
        ''' 一般土木工事内訳明細部分取得
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">一般土木工事内訳明細部分Entity</param>
        ''' <returns>取得数</returns>
        Friend Function FillGeneralCivilEngineeringDetails(ByVal data As DataTable, ByVal ent As GeneralCivilEngineeringDetailsEntity) As Integer

            ' Reads the breakdown amount lines of one KoujiNbr from pr_uchiwakeT.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetGeneralCivilEngineeringDetailsCommandText(ent)

            SetGeneralCivilEngineeringDetailsSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of lines for that number.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 一般土木工事内訳明細部分取得
        ''' </summary>
        ''' <param name="ent">一般土木工事内訳明細部分Entity</param>
        ''' <returns>一般土木工事内訳明細部分</returns>
        Friend Function GetGeneralCivilEngineeringDetailsData(ByVal ent As GeneralCivilEngineeringDetailsEntity) As DataTable

            ' Same query as FillGeneralCivilEngineeringDetails, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetGeneralCivilEngineeringDetailsCommandText(ent)

            SetGeneralCivilEngineeringDetailsSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()
            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function


        ''' <summary>
        ''' 一般土木工事内訳明細部分データ総数取得
        ''' </summary>
        ''' <param name="ent">一般土木工事内訳明細部分Entity</param>
        ''' <returns>一般土木工事内訳明細部分データ総数</returns>
        Friend Function GetGeneralCivilEngineeringDetailsDataCount(ByVal ent As GeneralCivilEngineeringDetailsEntity) As Integer

            ' Counts pr_uchiwakeT lines for a KoujiNbr by filling a scratch table.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillGeneralCivilEngineeringDetails(data, ent)

                data.Dispose()

            Catch ex As Exception
                Throw ex
            End Try
            Return count
        End Function

        ''' <summary>
        ''' 一般土木工事内訳明細部分取得SQL文
        ''' </summary>
        ''' <param name="ent">一般土木工事内訳明細部分Entity</param>
        ''' <returns>一般土木工事内訳明細部分取得SQL文</returns>
        Private Function GetGeneralCivilEngineeringDetailsCommandText(ent As GeneralCivilEngineeringDetailsEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append("Select * ")
            ' Lines are returned in Nbr order.
            commandText.Append("From pr_uchiwakeT ")
            commandText.Append("Where KoujiNbr = ?KoujiNbr ")
            commandText.Append("Order by Nbr ")

            Return commandText.ToString

        End Function

        ''' <summary>
        ''' 一般土木工事内訳明細部分取得SQLパラメータ設定
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">一般土木工事内訳明細部分Entity</param>
        Private Sub SetGeneralCivilEngineeringDetailsSQLParameter(ByRef command As DatabaseCommand, ByVal ent As GeneralCivilEngineeringDetailsEntity)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNumber})
        End Sub

#End Region

#Region "一般土木工事（内訳明細部分）を削除"

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を削除
        ''' </summary>
        ''' <param name="ent">工事台帳編集Entity</param>
        ''' <returns>削除数</returns>
        Friend Function DeleteGeneralCivilEngineeringDetails(ByVal ent As GeneralCivilEngineeringDetailsEntity) As Integer

            ' Uses DeleteCommand to clear the breakdown amount lines of one construction.
            Me.DeleteCommand.CommandType = CommandType.Text
            Me.DeleteCommand.CommandText = GetDeleteGeneralCivilEngineeringDetailsCommandText(ent)

            SetDeleteGeneralCivilEngineeringDetailsSQLParameter(Me.DeleteCommand, ent)

            Dim count As Integer = 0

            Try
                ' The count is what DeleteData reports for pr_uchiwakeT.
                count = Me.DeleteData()

            Catch ex As Exception
                Logger.WriteError(ex, Me.DeleteCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を削除するSQL文を取得
        ''' </summary>
        ''' <param name="ent">工事台帳編集Entity</param>
        ''' <returns>内訳明細テーブル（工事明細部分）削除SQL文</returns>
        Private Function GetDeleteGeneralCivilEngineeringDetailsCommandText(ByVal ent As GeneralCivilEngineeringDetailsEntity) As String

            Dim commandText As New StringBuilder

            ' Removes every pr_uchiwakeT line for the given KoujiNbr.
            commandText.Append("Delete From pr_uchiwakeT ")
            commandText.Append("Where KoujiNbr = ?KoujiNbr ")

            Return commandText.ToString()
        End Function

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を削除するSQL文のパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetDeleteGeneralCivilEngineeringDetailsSQLParameter(ByRef command As DatabaseCommand,
                                                                                                  ByVal ent As GeneralCivilEngineeringDetailsEntity)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.KoujiNumber})
        End Sub

#End Region

#Region "内訳明細テーブル（工事明細部分）を登録"

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を登録
        ''' </summary>
        ''' <param name="ent">工事台帳編集Entity</param>
        ''' <returns>登録数</returns>
        Friend Function InsertGeneralCivilEngineeringDetails(ByVal ent As GeneralCivilEngineeringDetailsEntity) As Integer

            ' Adds one pr_uchiwakeT line per call, so several lines need one call each.
            Me.InsertCommand.CommandType = CommandType.Text
            Me.InsertCommand.CommandText = GetInsertGeneralCivilEngineeringDetailsCommandText(ent)

            SetInsertGeneralCivilEngineeringDetailsSQLParameter(Me.InsertCommand, ent)

            Dim count As Integer = 0

            Try
                ' The count is what InsertData reports for this single-row insert.
                count = Me.InsertData()

            Catch ex As Exception
                Logger.WriteError(ex, Me.InsertCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）登録するSQLを取得
        ''' </summary>
        ''' <param name="ent">工事台帳編集Entity</param>
        ''' <returns>内訳明細テーブル（工事明細部分）登録SQL</returns>
        Private Function GetInsertGeneralCivilEngineeringDetailsCommandText(ByVal ent As GeneralCivilEngineeringDetailsEntity) As String

            Dim commandText As New StringBuilder

            commandText.Append("Insert Into pr_uchiwakeT (")
            ' [Level] is bracketed so the column name Level is read as an identifier.
            commandText.Append("  KoujiNbr, Nbr, [Level], Koshu, Kingaku ")
            commandText.Append(") Values (")

            ' The five placeholders are paired by position with the five columns above.
            commandText.Append("  ?koujinbr, ?nbr, ?level, ?koshu, ?kingaku ")
            commandText.Append(")")

            Return commandText.ToString
        End Function

        ''' <summary>
        ''' 内訳明細テーブル（工事明細部分）を登録するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetInsertGeneralCivilEngineeringDetailsSQLParameter(ByRef command As DatabaseCommand,
                                                          ByVal ent As GeneralCivilEngineeringDetailsEntity)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@koujinbr", DbDataType.VarChar) With {.Value = ent.KoujiNumber})
            ' Nbr and Level are bound as Numeric, and Kingaku as Currency.
            command.Parameters.Add(New DatabaseParameter("@nbr", DbDataType.Numeric) With {.Value = ent.Number})
            command.Parameters.Add(New DatabaseParameter("@level", DbDataType.Numeric) With {.Value = ent.Level})
            command.Parameters.Add(New DatabaseParameter("@koshu", DbDataType.VarChar) With {.Value = ent.Koshu})
            command.Parameters.Add(New DatabaseParameter("@kingaku", DbDataType.Currency) With {.Value = ent.Kingaku})
        End Sub

#End Region

#End Region

#Region "工事台帳データ取得"

#Region "タイトル行"

        ''' <summary>
        ''' タイトル行取得
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillConstructionBreakdownTitle(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            ' Loads every breakdown title row of one construction, sorted by uchiwake_id.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionBreakdownTitleCommandText(ent)

            SetConstructionBreakdownTitleSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of title rows.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' タイトル行取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>タイトル行</returns>
        Friend Function GetConstructionBreakdownTitleData(ByVal ent As DocumentPrintEntity) As DataTable
            ' Same query as FillConstructionBreakdownTitle, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionBreakdownTitleCommandText(ent)

            SetConstructionBreakdownTitleSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()
            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        ''' <summary>
        ''' タイトル行総数取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>タイトル行総数</returns>
        Friend Function GetConstructionBreakdownTitleDataCount(ByVal ent As DocumentPrintEntity) As Integer

            ' Counts the title rows by filling a scratch table.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillConstructionBreakdownTitle(data, ent)

                data.Dispose()

            Catch ex As Exception
                Throw ex
            End Try
            Return count
        End Function


        ''' <summary>
        ''' タイトル行取得SQL文
        ''' </summary>
        ''' <returns>タイトル行取得SQL文</returns>
        Private Function GetConstructionBreakdownTitleCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append(" select a.* ")
            ' Reads kj_sekouchiwake_edit by the four construction keys. Unlike
            ' GetConstructionBreakdownCommandText there is no uchiwake_id filter, so every title
            ' of the construction is returned.
            commandText.Append(" from kj_sekouchiwake_edit as a ")
            commandText.Append(" where a.contract_id = ?ContractId ")
            commandText.Append(" and   a.work_kbn = ?WorkKbn ")
            commandText.Append(" and   a.type_nbr = ?TypeNbr ")
            commandText.Append(" and   a.kouji_nbr = ?KoujiNbr ")
            commandText.Append(" order by uchiwake_id ")

            Return commandText.ToString
        End Function

        ''' <summary>
        ''' タイトル行取得SQLパラメータ設定
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetConstructionBreakdownTitleSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            ' ContractId, WorkKubun, TypeNbr and ConstructionNumber map to the four placeholders.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
        End Sub

#End Region

#Region "明細行"

        ''' <summary>
        ''' 明細行取得
        ''' </summary>
        ''' <param name="data">データテーブル</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function FillConstructionBreakDownDetail(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer


            ' Loads every detail line of one construction, across all breakdown ids.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionBreakDownDetailCommandText(ent)

            SetConstructionBreakDownDetailSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of detail lines for the whole construction.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count
        End Function

        ''' <summary>
        ''' 明細行取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>明細行</returns>
        Friend Function GetConstructionBreakDownDetailData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same query as FillConstructionBreakDownDetail, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionBreakDownDetailCommandText(ent)

            SetConstructionBreakDownDetailSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()
            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function


        ''' <summary>
        ''' 明細行総数取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>明細行総数</returns>
        Friend Function GetConstructionBreakDownDetailDataCount(ByVal ent As DocumentPrintEntity) As Integer

            ' Counts all detail lines of the construction by filling a scratch table.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillConstructionBreakDownDetail(data, ent)

                data.Dispose()

            Catch ex As Exception
                Throw ex
            End Try
            Return count
        End Function


        ''' <summary>
        ''' 明細行取得SQL文
        ''' </summary>
        ''' <returns>明細行取得SQL文</returns>
        Private Function GetConstructionBreakDownDetailCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder
            commandText.Append(" select a.* ")
            commandText.Append(" from kj_sekouchiwake_d_edit as a ")
            commandText.Append(" where a.contract_id = ?ContractId ")
            commandText.Append(" and   a.work_kbn = ?WorkKbn ")
            commandText.Append(" and   a.type_nbr = ?TypeNbr ")
            commandText.Append(" and   a.kouji_nbr = ?KoujiNbr ")
            ' Sorting by uchiwake_id and then uchiwake_shosai_id groups the lines per title, in
            ' the same order the title query returns the titles.
            commandText.Append(" order by a.uchiwake_id, a.uchiwake_shosai_id ")

            Return commandText.ToString
        End Function

        ''' <summary>
        ''' 明細行取得SQLパラメータ設定
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        Private Sub SetConstructionBreakDownDetailSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            ' Binds the same four keys as the title query.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
        End Sub

#End Region

#End Region

#Region "工種台帳データ分類取得"

        ''' <summary>
        ''' 直接工事費総括表(kj_sekouchiwake_edit)を取得する
        ''' </summary>
        ''' <param name="kbn">種別 </param>
        ''' <param name="ent">直接工事費用登録Entity</param>
        ''' <returns>直接工事費総括表データテーブル</returns>
        Friend Function GetKjSekouchiwakeData(ByVal kbn As String, ByVal ent As DocumentPrintEntity) As DataTable

            ' kbn is used twice: it chooses which tables and conditions the SQL contains, and it
            ' is bound as the keihi_kbn filter value.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetGetKjSekouchiwakeDataCommandText(ent, kbn)

            ' kbn must be passed to the parameter setter as well, because it fills the last
            ' placeholder.
            SetGetKjSekouchiwakeDataSQLParameter(Me.SelectCommand, ent, kbn)

            Dim data As New DataTable()

            Try

                ' Fills a new table, so the result holds only this query's rows.
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function

        ''' <summary>
        ''' 直接工事費総括表(kj_sekouchiwake_edit)を取得するSQLを取得
        ''' </summary>
        ''' <param name="ent">直接工事費用登録Entity</param>
        ''' <returns>直接工事費総括表SQL</returns>
        Private Function GetGetKjSekouchiwakeDataCommandText(ByVal ent As DocumentPrintEntity, kbn As String) As String

            Dim commandText As New StringBuilder

            commandText.Append(" SELECT ")
            ' Key columns of a, b, c and d are selected side by side, and each of those tables
            ' contributes its own bikou2.
            commandText.Append(" a.contract_id, a.work_kbn, a.type_nbr, a.uchiwake_nbr, a.kouji_nbr, a.uchiwake_id, ")
            commandText.Append(" b.contract_id, b.work_kbn, b.type_nbr, b.uchiwake_nbr, b.kouji_nbr, b.uchiwake_id, b.keihi_kbn, b.bikou2, ")
            commandText.Append(" c.kouji_nbr, c.uchiwake_nbr, c.bikou2, ")
            commandText.Append(" d.kouji_nbr, d.bikou2, ")
            commandText.Append(" b.meisyo AS meisyo, b.kikaku AS kikaku, b.tekiyo AS tekiyo, ")
            ' Quantities from three sources get separate names: tani_suryo from the title a,
            ' mei_suryo from detail b, and hyodai_suryo from d's suryo1.
            commandText.Append(" a.suryo AS tani_suryo, b.suryo AS mei_suryo, d.suryo1 AS hyodai_suryo, b.tanka AS tanka")
            ' The two opening brackets are closed by the first two LEFT JOINs, which nests the
            ' joins as a with d, then with c, then with b.
            commandText.Append(" FROM (( kj_sekouchiwake_edit AS a ")
            ' For kbn "20000000" or "50000101", d is kj_uchiwake_d. For "20100000", d is
            ' kj_uchiwake_k.
            If kbn = "20000000" Or kbn = "50000101" Then
                commandText.Append(" LEFT JOIN kj_uchiwake_d AS d ON ( d.kouji_nbr = a.kouji_nbr )) ")
            ElseIf kbn = "20100000" Then
                commandText.Append(" LEFT JOIN kj_uchiwake_k AS d ON ( d.kouji_nbr = a.kouji_nbr )) ")
            End If
            ' c is matched on construction number and on its bikou2 equal to the title's
            ' uchiwake_nbr.
            commandText.Append(" LEFT JOIN kj_sekouchiwake_d AS c ON (c.kouji_nbr = a.kouji_nbr AND c.bikou2 = a.uchiwake_nbr )) ")
            ' b is the detail of the same title, matched on all five keys including uchiwake_id.
            commandText.Append(" LEFT JOIN kj_sekouchiwake_d_edit as b ON (a.contract_id = b.contract_id ")
            commandText.Append(" AND a.work_kbn = b.work_kbn AND a.type_nbr = b.type_nbr AND a.kouji_nbr = b.kouji_nbr AND a.uchiwake_id = b.uchiwake_id ) ")
            ' These ? placeholders have no names, so the five parameters fill them in the order
            ' they are added: contract, work type, type, construction number, then keihi_kbn.
            commandText.Append(" WHERE a.contract_id = ? ")
            commandText.Append(" AND a.work_kbn = ? ")
            commandText.Append(" AND a.type_nbr = ? ")
            commandText.Append(" AND a.kouji_nbr = ? ")
            ' Because b.keihi_kbn is tested in WHERE, titles with no matching detail row drop out,
            ' since their b columns are Null.
            commandText.Append(" AND b.keihi_kbn = ? ")
            ' For "20000000" or "50000101", a row of d qualifies when its bikou2 matches either
            ' the title's or c's uchiwake_nbr.
            If kbn = "20000000" Or kbn = "50000101" Then
                commandText.Append(" AND (d.bikou2 = a.uchiwake_nbr OR d.bikou2 = c.uchiwake_nbr )")
            ElseIf kbn = "20000000" Or kbn = "20100000" Then
                commandText.Append(" AND d.bikou2 = a.uchiwake_nbr ")
            End If
            ' Rows are ordered by the detail's uchiwake_id.
            commandText.Append(" Order by b.uchiwake_id  ")

            Return commandText.ToString()

        End Function

        ''' <summary>
        ''' 直接工事費総括表(kj_sekouchiwake_edit)を取得するSQLのパラメータを更新
        ''' </summary>
        ''' <param name="command">Databaseコマンド</param>
        ''' <param name="ent">直接工事費用登録Entity</param>
        Private Sub SetGetKjSekouchiwakeDataSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity, kubun As String)
            command.Parameters.Clear()
            ' The addition order matters here because the placeholders are positional.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            ' kubun is the same value that chose the joins in GetGetKjSekouchiwakeDataCommandText.
            command.Parameters.Add(New DatabaseParameter("@keihiKbn", DbDataType.VarChar) With {.Value = kubun})
        End Sub

#End Region

#Region "տ庞ԐÕïÄÞ°À"

        ''' <summary>
        ''' Reads the detail lines of one construction whose kousyu_nbr is 6, each joined with its
        ''' user price entry, from the table chosen by ChangeTableOfCommon.
        ''' </summary>
        Friend Function GetUserPriceData(ByVal ent As DocumentPrintEntity) As DataTable

            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUserPriceDataCommandText(ent)

            ' Binds the four construction keys for the four positional placeholders.
            SetGetUserPriceDataSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()
            Try
                ' Fills a new table with the combined detail and price rows.
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        Private Function GetUserPriceDataCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder

            ' a.* keeps the whole detail row. The price entry's quantity, unit price and keihi_kbn
            ' are renamed with an up_ prefix so they do not clash with a's own columns.
            commandText.Append(" SELECT a.*,  ")
            commandText.Append(" b.common_code_master_kbn, b.meisai_common_code_kbn, b.meisyo AS meisyo, ")
            commandText.Append(" b.kikaku AS kikaku, b.suryo AS up_suryo, b.tanka AS up_tanka, b.keihi_kbn AS up_keihi_kbn ")
            ' {0} is replaced with the detail table name by String.Format, so no other curly
            ' braces may appear in this text.
            commandText.Append(" FROM {0} AS a ")
            commandText.Append(" LEFT JOIN kj_user_price_detail AS b ")
            commandText.Append(" ON (a.contract_id = b.contract_id ")
            commandText.Append(" AND a.work_kbn = b.work_kbn ")
            commandText.Append(" AND a.type_nbr = b.type_nbr ")
            commandText.Append(" AND a.kouji_nbr = b.kouji_nbr ")
            ' A detail line is linked to its price entry when syubetsu_nbr equals user_common_code
            ' within the same construction keys.
            commandText.Append(" AND a.syubetsu_nbr = b.user_common_code ) ")
            ' Unnamed placeholders, filled in the order the four parameters are added in
            ' SetGetUserPriceDataSQLParameter.
            commandText.Append(" WHERE a.contract_id =? ")
            commandText.Append(" AND a.work_kbn =? ")
            commandText.Append(" AND a.type_nbr =? ")
            commandText.Append(" AND a.kouji_nbr =? ")
            ' Only detail lines with kousyu_nbr 6 are considered.
            commandText.Append(" AND a.kousyu_nbr =6 ")
            ' These IN tests on b drop detail lines that have no price entry, since their b
            ' columns are Null. They keep entries whose two kbn columns are U, T or Z.
            commandText.Append(" AND b.common_code_master_kbn IN('U', 'T', 'Z') ")
            commandText.Append(" AND b.meisai_common_code_kbn IN('U', 'T', 'Z') ")

            Dim table As String() = Nothing
            ' This is the same table switch as GetDetailDataCommandText, with the same need for
            ' ChangeTableOfCommon to be 1 or 2.
            Select Case ent.ChangeTableOfCommon
                Case 1
                    table = {"kj_uchiwake_d_edit"}
                Case 2
                    table = {"kj_uchiwake_k_edit"}
            End Select

            ' For example, ChangeTableOfCommon = 1 gives FROM kj_uchiwake_d_edit AS a.
            Return String.Format(commandText.ToString(), table(0))

        End Function

        Private Sub SetGetUserPriceDataSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity)
            command.Parameters.Clear()
            ' Order here follows the placeholder order: contract, work type, type, construction
            ' number.
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
        End Sub


        ''' <summary>
        ''' Reads the price detail entries of one construction whose meisai_common_code equals
        ''' comm_code.
        ''' </summary>
        Friend Function GetUserPriceKeihiKbn(ByVal ent As DocumentPrintEntity, comm_code As String) As DataTable

            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUserPriceKeihiKbnCommandText(ent)

            ' comm_code is passed on so it fills the fifth placeholder.
            SetGetUserPriceKeihiKbnSQLParameter(Me.SelectCommand, ent, comm_code)

            Dim data As New DataTable()
            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        Private Function GetUserPriceKeihiKbnCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder

            ' Reads the full kj_user_price_detail row, including its keihi_kbn.
            commandText.Append(" SELECT *  ")
            commandText.Append(" FROM kj_user_price_detail AS a ")
            commandText.Append(" WHERE a.contract_id =? ")
            commandText.Append(" AND a.work_kbn =? ")
            commandText.Append(" AND a.type_nbr =? ")
            commandText.Append(" AND a.kouji_nbr =? ")
            ' This placeholder is matched by the fifth parameter added, whatever that parameter is
            ' named.
            commandText.Append(" AND a.meisai_common_code =? ")
            ' Unlike GetUserPriceDataCommandText, only U and T are accepted here, not Z.
            commandText.Append(" AND a.common_code_master_kbn IN('U', 'T' ) ")
            commandText.Append(" AND a.meisai_common_code_kbn IN('U', 'T' ) ")

            Return commandText.ToString()

        End Function

        Private Sub SetGetUserPriceKeihiKbnSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity, comm_code As String)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKbn", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@TypeNbr", DbDataType.VarChar) With {.Value = ent.TypeNbr})
            command.Parameters.Add(New DatabaseParameter("@KoujiNbr", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
            ' Added last so that it lines up with the meisai_common_code test, the last
            ' placeholder.
            command.Parameters.Add(New DatabaseParameter("@user_common_code", DbDataType.VarChar) With {.Value = comm_code})
        End Sub


#End Region

#Region "工事台帳データ(内訳明細一覧）"

#Region "工事台帳内訳明細を取得"

        ''' <summary>
        ''' 工事台帳内訳明細を取得する
        ''' </summary>
        ''' <param name="data">データテーブル	</param>
        ''' <param name="ent">工事台帳ヘッダーEntity	</param>
        ''' <returns>取得数</returns>
        Friend Function FillConstructionDetail(ByVal data As DataTable, ByVal ent As DocumentPrintEntity, ByVal tableName As String) As Integer

            ' tableName decides which detail table is read, and the entity supplies the three
            ' filter keys.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionDetailCommandText(ent, tableName)

            ' tableName does not change the parameters. The same three keys are bound for every
            ' table.
            SetConstructionDetailSQLParameter(Me.SelectCommand, ent, tableName)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of lines read from the named table.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count

        End Function

        ''' <summary>
        ''' 工事台帳内訳明細を取得
        ''' </summary>
        ''' <returns>工事台帳内訳明細	</returns>
        Friend Function GetConstructionDetailData(ByVal ent As DocumentPrintEntity, ByVal tableName As String) As DataTable

            ' Same query as FillConstructionDetail, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetConstructionDetailCommandText(ent, tableName)

            SetConstructionDetailSQLParameter(Me.SelectCommand, ent, tableName)

            Dim data As New DataTable()

            Try
                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data
        End Function

        ''' <summary>
        ''' 工事台帳内訳明細総数取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>工事台帳内訳明細総数</returns>
        Friend Function GetConstructionDetailDataCount(ByVal ent As DocumentPrintEntity, ByVal tableName As String) As Integer

            ' Counts the lines of the named table by filling a scratch table.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillConstructionDetail(data, ent, tableName)

                data.Dispose()

            Catch ex As Exception
                Throw ex
            End Try
            Return count
        End Function


        ''' <summary>
        ''' tableName is placed into the FROM clause as given, so it must name a table that has
        ''' contract_id, work_kbn, kouji_nbr and nbr. For example, "kj_uchiwake_d_edit" gives From
        ''' kj_uchiwake_d_edit kju.
        ''' </summary>
        Private Function GetConstructionDetailCommandText(ByVal ent As DocumentPrintEntity, ByVal tableName As String) As String

            Dim commandText As New StringBuilder

            commandText.Append("Select kju.* ")
            ' String.Format inserts the name, and kju is the alias used in every condition below.
            commandText.Append(String.Format("From {0} kju ", tableName))
            commandText.Append("Where kju.contract_id = ?ContractId ")
            commandText.Append("  And kju.work_kbn = ?WorkKubun ")
            commandText.Append("  And kju.kouji_nbr = ?ConstructionNumber ")
            commandText.Append("Order by kju.nbr ")

            Return commandText.ToString
        End Function

        ''' <summary>
        ''' Only contract, work type and construction number are bound, because type_nbr is not part
        ''' of this filter.
        ''' </summary>
        Private Sub SetConstructionDetailSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity, ByVal tableName As String)
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKubun", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@ConstructionNumber", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})
        End Sub

#End Region

#End Region

#Region "單Event挛߽ऑϽг"

#Region "单݂ॹϼгނ긼擾"

        ''' <summary>
        ''' Loads the unit-price structure rows, which pair a title with each of its detail lines,
        ''' and returns the count.
        ''' </summary>
        Friend Function FillUnitPriceStrcutureList(ByVal data As DataTable, ByVal ent As DocumentPrintEntity) As Integer

            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUnitPriceStrcutureListCommandText(ent)

            ' Binds the three keys the structure query filters on.
            SetUnitPriceStrcutureListSQLParameter(Me.SelectCommand, ent)

            Dim count As Integer = 0

            Try
                If data Is Nothing Then
                    data = New DataTable()
                ElseIf Me.DataTableClear Then
                    data.Clear()
                End If

                ' The count is the number of title and detail pairs.
                count = Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return count

        End Function


        ''' <summary>
        ''' 単価構成リスト取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>単価構成リスト</returns>
        Friend Function GetUnitPriceStrcutureListData(ByVal ent As DocumentPrintEntity) As DataTable

            ' Same query as FillUnitPriceStrcutureList, returned as a new table.
            Me.SelectCommand.CommandType = CommandType.Text
            Me.SelectCommand.CommandText = GetUnitPriceStrcutureListCommandText(ent)

            SetUnitPriceStrcutureListSQLParameter(Me.SelectCommand, ent)

            Dim data As New DataTable()

            Try

                Me.Fill(data)

            Catch ex As Exception
                Logger.WriteError(ex, Me.SelectCommand)
                Throw ex
            End Try

            Return data

        End Function


        ''' <summary>
        ''' 単価構成リスト総数取得
        ''' </summary>
        ''' <param name="ent">工事台帳ヘッダーEntity</param>
        ''' <returns>取得数</returns>
        Friend Function GetUnitPriceStrcutureListDataCount(ByVal ent As DocumentPrintEntity) As Integer
            ' Counts the title and detail pairs by filling a scratch table.
            Dim count As Integer = 0
            Try

                Dim data As DataTable = New DataTable()

                count = FillUnitPriceStrcutureList(data, ent)

                data.Dispose()

            Catch ex As Exception
                Throw ex
            End Try
            Return count
        End Function

        ''' <summary>
        ''' 単価構成リスト取得SQL文
        ''' </summary>
        ''' <returns>単価構成リスト取得SQL文</returns>
        Private Function GetUnitPriceStrcutureListCommandText(ByVal ent As DocumentPrintEntity) As String

            Dim commandText As New StringBuilder


            ' Each result row pairs a title t with one of its detail lines d. The two
            ' taiwa_kumiawase columns are renamed title_kumiawase and detail_kumiawase so both fit
            ' in one row.
            commandText.Append("Select ")
            ' The vbTab characters only indent the SQL text. The database reads them as
            ' whitespace.
            commandText.Append(vbTab & "t.kouji_nbr, t.uchiwake_id, t.common_code, t.uchiwake_nbr, t.taiwa_kumiawase As title_kumiawase, ")
            commandText.Append(" " & vbTab & "d.uchiwake_shosai_id, d.meisai_common_code, d.bikou2, d.taiwa_kumiawase As detail_kumiawase ")
            commandText.Append("From kj_sekouchiwake_edit As t ")
            ' The INNER JOIN keeps only titles that have at least one detail line.
            commandText.Append(vbTab & "Inner join kj_sekouchiwake_d_edit As d On ( ")
            ' The join uses contract, work type, construction number and uchiwake_id.
            commandText.Append(vbTab & vbTab & vbTab & "t.contract_id = d.contract_id ")
            commandText.Append(vbTab & vbTab & "And t.work_kbn = d.work_kbn ")
            commandText.Append(vbTab & vbTab & "And t.kouji_nbr = d.kouji_nbr ")
            commandText.Append(vbTab & vbTab & "And t.uchiwake_id = d.uchiwake_id ")
            commandText.Append(vbTab & ") ")
            commandText.Append("Where t.contract_id = ?ContractId ")
            commandText.Append("  And t.work_kbn = ?WorkKubun ")
            commandText.Append("  And t.kouji_nbr = ?ConstructionNumber ")
            ' Left(common_code, 2) keeps titles whose code starts with UB or UC. For example, a
            ' code beginning "UB" is kept and one beginning "MA" is not.
            commandText.Append("  And Left(t.common_code, 2) In ('UB', 'UC') ")
            ' Titles whose tokyo_tanka_flag is anything other than 0 are left out.
            commandText.Append("  And t.tokyo_tanka_flag = 0 ")
            ' Sorted by the detail's uchiwake_id and uchiwake_shosai_id, so the lines come out
            ' grouped per title in sequence.
            commandText.Append("Order by d.uchiwake_id, d.uchiwake_shosai_id ")

            Return commandText.ToString
        End Function

        Private Sub SetUnitPriceStrcutureListSQLParameter(ByRef command As DatabaseCommand, ByVal ent As DocumentPrintEntity)

            ' Clearing first keeps the shared command limited to these three parameters.
            command.Parameters.Clear()
            command.Parameters.Add(New DatabaseParameter("@ContractId", DbDataType.VarChar) With {.Value = ent.ContractId})
            command.Parameters.Add(New DatabaseParameter("@WorkKubun", DbDataType.VarChar) With {.Value = ent.WorkKubun})
            command.Parameters.Add(New DatabaseParameter("@ConstructionNumber", DbDataType.VarChar) With {.Value = ent.ConstructionNumber})

        End Sub


#End Region

#End Region

#End Region

    End Class

End Namespace
