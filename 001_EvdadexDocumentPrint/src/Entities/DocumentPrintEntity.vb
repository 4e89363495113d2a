Imports Tortalix.Standard.BaseClass.Entities
Imports Evdadex.Systems.Updater.Security

Namespace Entities

    ''' <summary>
    ''' 見積書印刷 登録内容クラス
    ''' </summary>
    <Serializable()>
    Public Class DocumentPrintEntity
        Inherits ApplicationEntity(Of DocumentPrintEntity)

#Region "Config用プロパティ"
        ''' <summary>
        ''' 出力エリア名称
        ''' </summary>
        Property BaseArea As String

        ''' <summary>
        ''' データフォルダ
        ''' </summary>
        Friend Property DataBaseFolder As String = String.Empty

        ''' <summary>
        ''' 帳票の仕様書ファイル格納フォルダ
        ''' </summary>
        Friend Property ReportInputFolder As String = String.Empty

        ''' <summary>
        ''' 帳票の出力ファイル格納フォルダ
        ''' </summary>
        Friend Property ReportOutputFolder As String = String.Empty

        ''' <summary>
        ''' アプリケーション用 消費税
        ''' </summary>
        Friend Property ShohiZei As Integer = 0

        ''' <summary>
        ''' データベース接続先（設定値）
        ''' </summary>
        Friend Property DatabaseConnectionName As String = String.Empty

        ''' <summary>
        ''' ログインしたユーザーの契約IDを返却するプロパティです
        ''' </summary>
        Friend ReadOnly Property ContractId As String
            Get
                ' The contract ID is not stored on the entity, so it is not serialized with it. It
                ' is read from the current principal each time the property is read. The principal
                ' must be a UserPrincipal, or DirectCast throws InvalidCastException. If no
                ' principal is set, DirectCast yields Nothing and reading ContractId raises
                ' NullReferenceException.
                Return DirectCast(My.User.CurrentPrincipal, UserPrincipal).ContractId
            End Get
        End Property
#End Region

#Region "COMMON用プロパティ"
#Region "Parameterプロパティ"
        ''' <summary>
        ''' ライセンスNO
        ''' </summary>
        Public Property LicenseNumber As String

        ''' <summary>
        ''' 利用者ID
        ''' </summary>
        Public Property AccountId As String

        ''' <summary>
        ''' 作業区分
        ''' </summary>
        Public Property WorkKubun As String

        ''' <summary>
        ''' 機能ID
        ''' </summary>
        Public Property TypeNbr As String

        ''' <summary>
        ''' 工事No
        ''' </summary>
        Public Property ConstructionNumber As String

        ''' <summary>
        ''' 単価データ（C0250(TxtC0250TransData)）
        ''' </summary>
        Friend Property C0250TransData As String = String.Empty

        ''' <summary>
        ''' 書類識別ID
        ''' </summary>
        Friend Property DocumentId As String = String.Empty

        ''' <summary>
        ''' 工事名称
        ''' </summary>
        Friend Property KojiName As String = String.Empty

        ''' <summary>
        ''' 工事場所
        ''' </summary>
        Friend Property KojiPlace As String = String.Empty

        ''' <summary>
        ''' 発注元
        ''' </summary>
        Friend Property OrderOrgan As String = String.Empty

        ''' <summary>
        ''' 区画
        ''' </summary>
        Friend Property Kurai As String = String.Empty

        ''' <summary>
        ''' 工事種別
        ''' </summary>
        Friend Property Kousyu As String = String.Empty

        ''' <summary>
        ''' 経費補正率選択
        ''' </summary>
        Public Property ExpensesCorrectionRate As Integer

        ''' <summary>
        ''' 地区補正
        ''' </summary>
        Public Property AreaCorrection As String = String.Empty

        ''' <summary>
        ''' 歩掛り補正
        ''' </summary>
        Public Property ImageUp As String = String.Empty

        ''' <summary>
        ''' 時期混雑度
        ''' </summary>
        Friend Property JikiHosei As Integer = 0

        ''' <summary>
        ''' 停調査 高さ
        ''' </summary>
        Friend Property TeichoHeight As Integer = 0

        ''' <summary>
        ''' 海上補正
        ''' </summary>
        Public Property SeaCorrection As String = String.Empty

        ''' <summary>
        ''' 指定法定福利費率
        ''' </summary>
        Friend Property BeforPayRate As Integer = 0

        ''' <summary>
        ''' 保証
        ''' </summary>
        Friend Property Hosyo As String = String.Empty

        ''' <summary>
        ''' 初版か変更か（前工程）
        ''' </summary>
        Friend Property PFirstOrChange As String = String.Empty

        ''' <summary>
        ''' 初版か変更か
        ''' </summary>
        Friend Property FirstOrChange As String = String.Empty

        ''' <summary>
        ''' 地区コード
        ''' </summary>
        Public Property AreaCode As String = String.Empty

        ''' <summary>
        ''' 地区名称
        ''' </summary>
        Public Property AreaName As String = String.Empty

        ''' <summary>
        ''' 単価適用年月日
        ''' </summary>
        Friend Property TanTekYmd As String = String.Empty

        ''' <summary>
        ''' 物価資料
        ''' </summary>
        Public Property PricePublications As String = String.Empty

        ''' <summary>
        ''' マスタの最新作成日2〜（旧作成日）
        ''' </summary>
        Public Property MakeDate As String = String.Empty

        ''' <summary>
        ''' 消費税率(×100)
        ''' </summary>
        Friend Property Consumption As Integer = 0

        ''' <summary>
        ''' 共通仮設費(現場作成)（初版）
        ''' </summary>
        Public Property CommonTemporaryCostsFirst As String = String.Empty

        ''' <summary>
        ''' 画像補正（初版）
        ''' </summary>
        Public Property ImageCorrectionFirst As String = String.Empty

        ''' <summary>
        ''' 現場管理費(実際)
        ''' </summary>
        Public Property SiteManagementCosts As String = String.Empty

        ''' <summary>
        ''' 一般管理費(実際)（初版）
        ''' </summary>
        Public Property GeneralManagementCosts As String = String.Empty

        ''' <summary>
        ''' 諸経費（一式）（初版）
        ''' </summary>
        Public Property ConstractionCostsFirst As String = String.Empty

        ''' <summary>
        ''' 共通仮設費(現場作成)（変更）
        ''' </summary>
        Public Property CommonTemporaryCostsChange As String = String.Empty

        ''' <summary>
        ''' 画像補正（変更）
        ''' </summary>
        Public Property ImageCorrectionChange As String = String.Empty

        ''' <summary>
        ''' 現場事務所設置費（一式）(実際)（変更）
        ''' </summary>
        Public Property SiteManagementCostsChange As String = String.Empty

        ''' <summary>
        ''' 一般管理費(変更)
        ''' </summary>
        Public Property GeneralManagementCostsChange As String = String.Empty

        ''' <summary>
        ''' 諸経費(一式)(変更)
        ''' </summary>
        Public Property ConstractionCostsChange As String = String.Empty

        ''' <summary>
        ''' 暑中補正（初版）
        ''' </summary>
        Public Property HotsummerRateFirst As String = String.Empty

        ''' <summary>
        ''' 暑中補正（変更）
        ''' </summary>
        Public Property HotsummerRateChange As String = String.Empty

        ''' <summary>
        ''' 予定価格１
        ''' </summary>
        Public Property PlanedMoney1 As Decimal

        ''' <summary>
        ''' 請負金額１
        ''' </summary>
        Public Property ContractPrice1 As Decimal

        ''' <summary>
        ''' 備考
        ''' </summary>
        Public Property Remarks As String = String.Empty

        ''' <summary>
        ''' 土曜補正（初版）
        ''' </summary>
        Friend Property WeekCorrectionFirst As String = String.Empty

        ''' <summary>
        ''' 土曜補正（変更）
        ''' </summary>
        Friend Property WeekCorrectionChange As String = String.Empty

        ''' <summary>
        ''' 適用開始年度
        ''' </summary>
        Public Property ProductivityYears As Integer

        ''' <summary>
        ''' 経費の適用年度
        ''' </summary>
        Public Property ExpensesAppliedYears As Integer

        ''' <summary>
        ''' 機械経費の適用年度
        ''' </summary>
        Public Property MachineAppliedYears As Integer

        ''' <summary>
        ''' 都道府県コード
        ''' </summary>
        Friend Property PrefecturesCode As String = String.Empty

        ''' <summary>
        ''' ICT活用工事（初版）
        ''' </summary>
        Public Property IctFlagFirst As String = String.Empty

        ''' <summary>
        ''' ICT活用工事（変更）
        ''' </summary>
        Public Property IctFlagChange As String = String.Empty
#End Region

#Region "取得項目プロパティ"
        ''' <summary>
        ''' 発注機関名称
        ''' </summary>
        Friend Property OrderOrganName As String = String.Empty

        ''' <summary>
        ''' 工種
        ''' </summary>
        Friend Property KousyuName As String = String.Empty

        ''' <summary>
        ''' 地区補正名称
        ''' </summary>
        Friend Property TikuHoseiName As String = String.Empty

        ''' <summary>
        ''' 画像調整名称
        ''' </summary>
        Friend Property ImageUpName As String = String.Empty

        ''' <summary>
        ''' 補償方法名称
        ''' </summary>
        Friend Property HosyouName As String = String.Empty

        ''' <summary>
        ''' 価格表示先頭丸め(表示フラグ)
        ''' </summary>
        Friend Property PriceRoundUp As Boolean

        ''' <summary>
        ''' 海上補正名称
        ''' </summary>
        Friend Property SeaCorrectionName As String = String.Empty

        ''' <summary>
        ''' 暑中補正
        ''' </summary>
        Friend Property HotSummerName As String = String.Empty

        ''' <summary>
        ''' 土曜補正名称
        ''' </summary>
        Friend Property WeekCorrectionName As String = String.Empty

        ''' <summary>
        ''' ICT活用工事名称
        ''' </summary>
        Friend Property IctFlagName As String = String.Empty

        ''' <summary>
        ''' 経費率 直工
        ''' </summary>
        Friend Property KeihiRitsuI As Integer = 0

        ''' <summary>
        ''' 経費率 間接
        ''' </summary>
        Friend Property KeihiRitsuK As Integer = 0

        ''' <summary>
        ''' New Decimal(4) {} gives the upper bound, not the count, so the array holds five elements
        ''' (0 to 4). These match the five week-correction kinds listed on KeihiRitsuW. Every rate
        ''' starts at 0 until it is set. Adding a sixth kind means raising this bound as well.
        ''' </summary>
        Private _keihiRitsuW As Decimal() = New Decimal(4) {}

        ''' <summary>
        ''' 経費率 土日・休明補正(0:補正なし、1:微小、2:小、3:中小、4:中)
        ''' </summary>
        Default Friend Property KeihiRitsuW(weekCorrectionKind As Integer) As Decimal
            Get
                ' This is the class's default property, so entity(2) reads the rate for kind 2
                ' (小). A kind below 0 or above 4 throws IndexOutOfRangeException rather than
                ' returning 0.
                Return _keihiRitsuW(weekCorrectionKind)
            End Get
            Set(value As Decimal)
                ' Each kind holds one rate. Setting the same kind twice keeps only the last value.
                ' An index outside 0 to 4 throws before anything is stored.
                _keihiRitsuW(weekCorrectionKind) = value
            End Set
        End Property

        ''' <summary>
        ''' New Decimal(2) {} holds three elements (0 to 2), one per ICT kind in the summary below.
        ''' Kind 2 (該当なし) also starts at 0 unless a caller sets it.
        ''' </summary>
        Private _keihiRitsuIct As Decimal() = New Decimal(2) {}

        ''' <summary>
        ''' 経費率 ICT施工(0:施工経費100%・営繕費85%、１:施工経費50%・営繕費42.5%、2:該当なし)
        ''' </summary>
        Friend Property KeihiRitsuIct(ictCorrectionKind As Integer) As Decimal
            Get
                ' This property is not the default property, so callers must name
                ' KeihiRitsuIct(kind) explicitly. An index outside 0 to 2 throws
                ' IndexOutOfRangeException.
                Return _keihiRitsuIct(ictCorrectionKind)
            End Get
            Set(value As Decimal)
                ' The array belongs to this entity instance. A copy made by serialization carries
                ' its own array, so later writes here do not reach that copy.
                _keihiRitsuIct(ictCorrectionKind) = value
            End Set
        End Property

        ''' <summary>
        ''' 地区補正前共通仮設費 直接工事費
        ''' </summary>
        Friend Property Choku As Decimal = 0

        ''' <summary>
        ''' 地区補正間接工事費 Kasetu
        ''' </summary>
        Friend Property Kasetu As Decimal = 0

        ''' <summary>
        ''' 地区補正後現場管理費
        ''' </summary>
        Friend Property Genba As Decimal = 0

        ''' <summary>
        ''' 地区補正後一般管理費
        ''' </summary>
        Friend Property Ippan As Decimal = 0

        ''' <summary>
        ''' 地区補正後共通仮設費(積み上げ)
        ''' </summary>
        Friend Property Ikkatu As Decimal = 0

        ''' <summary>
        ''' 地区補正後経済調査費
        ''' </summary>
        Friend Property Economy As Decimal = 0

        ''' <summary>
        ''' 帳票区分
        ''' </summary>
        Friend Property ReportCategory As Integer = 0

        ''' <summary>
        ''' 査定フラグ
        ''' </summary>
        Friend Property SanteiFlag As Integer = 0

        ''' <summary>
        ''' 変更回数
        ''' </summary>
        Friend Property NumberOfChange As Integer = 0

        ''' <summary>
        ''' 書式（見積書、内訳書など）
        ''' </summary>
        Friend Property Format As Integer = 0

        ''' <summary>
        ''' 宛名テキスト0
        ''' </summary>
        Friend Property AtenaText0 As String = String.Empty

        ''' <summary>
        ''' 宛名テキスト1
        ''' </summary>
        Friend Property AtenaText1 As String = String.Empty

        ''' <summary>
        ''' 敬称
        ''' </summary>
        Friend Property Keisyo As String = String.Empty

        ''' <summary>
        ''' 取引元会社名
        ''' </summary>
        Friend Property TraderName As String = String.Empty

        ''' <summary>
        ''' 取引先会社住所
        ''' </summary>
        Friend Property TraderAdrs As String = String.Empty

        ''' <summary>
        ''' 肩書名
        ''' </summary>
        Friend Property KatagakiName As String = String.Empty

        ''' <summary>
        ''' 個人名
        ''' </summary>
        Friend Property OwnerName As String = String.Empty

        ''' <summary>
        ''' 経済調査費区分
        ''' </summary>
        Friend Property DispKurai As String = String.Empty

        ''' <summary>
        ''' 単価比率
        ''' </summary>
        Friend Property TankaHiritsu As Double = 1.0

        ''' <summary>
        ''' 工種数
        ''' </summary>
        Friend Property KosyuSu As Integer = 0

        ''' <summary>
        ''' 工種名称
        ''' </summary>
        Friend Property KosyuSuName As String = String.Empty

        ''' <summary>
        ''' 内訳書の摘要を出力しない場合：True / 出力する場合 ： False
        ''' </summary>
        Friend Property OutputTekiyo As Boolean = False

        ''' <summary>
        ''' 端数処理をするか(true)  しない(false)
        ''' </summary>
        Friend Property HasuAdjustment As Boolean = False

        ''' <summary>
        ''' 端数処理区分( 1:直接工事 2:間接工事 3:現場管理費 4:一般管理費 5:全体 )
        ''' </summary>
        Friend Property HasuAdjustmentLevel As Integer = 0

        ''' <summary>
        ''' 丸め区分 一式 End_DATESHIKI.YA_Marume
        ''' </summary>
        Friend Property Marume As String = String.Empty

        ''' <summary>
        ''' 項目行データ
        ''' </summary>
        Friend Property HimokuData As List(Of DocumentPrintEntity) = Nothing

        ''' <summary>
        ''' ユーザーマスター区分
        ''' </summary>
        ''' <remarks>マスタ選択画面の OneMaster.txtChangeMasterOfUser</remarks>
        Friend Property ChangeMasterOfUser As Boolean = False

        ''' <summary>
        ''' This defaults to 1, unlike the integer settings above that default to 0. An entity that
        ''' never assigns it carries 1.
        ''' </summary>
        Friend Property ChangeTableOfCommon As Integer = 1
#End Region
#End Region
#Region "工事損料請求書（B06-010-06）用プロパティ"
#Region "取得項目プロパティ"

        ''' <summary>
        ''' 機械共通コード
        ''' </summary>
        Friend Property MachineCommonCode As String = String.Empty

        ''' <summary>
        ''' 機械連番
        ''' </summary>
        Friend Property MachineConsecutiveNumber As String
            Get
                ' The backing field is an Integer, so the value is converted to text on every
                ' read. A new entity reads back "0", never an empty string.
                Return _machineConsecutiveNumber
            End Get
            Set(value As String)
                ' The text is converted to Integer when it is stored. Numeric text is accepted,
                ' but text that is not a whole number raises InvalidCastException, and nothing is
                ' stored.
                _machineConsecutiveNumber = value
            End Set
        End Property
        ''' <summary>
        ''' Only the numeric value survives the round trip through this property. For example,
        ''' setting "007" stores 7 and reads back "7", so any leading zeros in a machine number are
        ''' lost.
        ''' </summary>
        Private _machineConsecutiveNumber As Integer = 0

        ''' <summary>
        ''' ソート番号
        ''' </summary>
        Friend Property ReportD0003SortNo As String

        ''' <summary>
        ''' データ区分
        ''' </summary>
        Friend Property ReportD0003DKbn As String

        ''' <summary>
        ''' インデント
        ''' </summary>
        Friend Property ReportD0003Indent As Integer

        ''' <summary>
        ''' データ連番　2019/05/17 連番は数値で参照されている為、型変更
        ''' </summary>
        Friend Property ReportD0003Nbr As Integer

        ''' <summary>
        ''' 工種連番
        ''' </summary>
        Friend Property ReportD0003KousyuNbr As Integer = 0

        ''' <summary>
        ''' 適用1
        ''' </summary>
        Friend Property ReportD0003ItemName1 As String

        ''' <summary>
        ''' 適用2
        ''' </summary>
        Friend Property ReportD0003ItemName2 As String

        ''' <summary>
        ''' 適用3
        ''' </summary>
        Friend Property ReportD0003ItemName3 As String

        ''' <summary>
        ''' 損料見積数量
        ''' </summary>
        Friend Property ReportD0003Volume As String

        ''' <summary>
        ''' 損料見積単位
        ''' </summary>
        Friend Property ReportD0003Unit As String

        ''' <summary>
        ''' 損料見積単価
        ''' </summary>
        Friend Property ReportD0003Tanka As String

        ''' <summary>
        ''' 損料見積金額
        ''' </summary>
        Friend Property ReportD0003Kingaku As String

        ''' <summary>
        ''' 摘要項目１
        ''' </summary>
        Friend Property ReportD0003Tekiyo1 As String

        ''' <summary>
        ''' 摘要項目２
        ''' </summary>
        Friend Property ReportD0003Tekiyo2 As String

        ''' <summary>
        ''' 摘要項目３
        ''' </summary>
        Friend Property ReportD0003Tekiyo3 As String

        ''' <summary>
        ''' 共通コード
        ''' </summary>
        Friend Property ReportD0003CommonCode As String

        ''' <summary>
        ''' 損料数量合計
        ''' </summary>
        Friend Property ReportD0003SumVolume As Decimal

        ''' <summary>
        ''' 損料金額合計
        ''' </summary>
        Friend Property ReportD0003SumKingaku As Decimal

        ''' <summary>
        '''労務区分
        ''' </summary>
        Friend Property ReportD0003Roumu As Decimal = 0

        ''' <summary>
        ''' 償還割合
        ''' </summary>
        Friend Property ReportD0003KadouKbn1 As Decimal = 0

        ''' <summary>
        ''' 償還区分2
        ''' </summary>
        Friend Property ReportD0003KadouKbn2 As Integer = 0

        ''' <summary>
        ''' 償還区分3
        ''' </summary>
        Friend Property ReportD0003KadouKbn3 As Integer = 0

        ''' <summary>
        ''' 償還区分4 ' End_TAIKEI.YA_RyouGroupBi
        ''' </summary>
        Friend Property ReportD0003KadouKbn4 As Integer = 0

        ''' <summary>
        ''' 提供元コード
        ''' </summary>
        Friend Property ReportD0003TeikyomotoCode As String = String.Empty
#End Region

        Friend Property SPackCommonCode As String = String.Empty

#End Region

#Region "廃棄物処理費の按分対象額を共通仮設費から項目単独の値を抽出する為のプロパティ"


#Region "Paramterプロパティ"
        ''' <summary>
        ''' 按分対象額（率分）
        ''' </summary>
        Friend Property TargetAmountForRate As Decimal = 0

        ''' <summary>
        ''' 按分対象額（金額分）
        ''' </summary>
        Friend Property TargetAmountForMoney As Decimal = 0

        ''' <summary>
        ''' 率計上経費額
        ''' </summary>
        Friend Property CostRate As Decimal = 0

        ''' <summary>
        ''' 地区補正
        ''' </summary>
        Friend Property DistrictCorrection As Decimal = 1

        ''' <summary>
        ''' 網輸送補正
        ''' </summary>
        Friend Property MarinTransportCorrection As Decimal = 0

        ''' <summary>
        ''' 割掛額
        ''' </summary>
        Friend Property RateAssignment As Decimal = 0

        ''' <summary>
        ''' 計上経費額
        ''' </summary>
        Friend Property Costs As Decimal = 0

        ''' <summary>
        ''' 画像補正[水道土木]
        ''' </summary>
        Friend Property ImageUpForWaterAndSewage As Integer = 0

        ''' <summary>
        ''' 廃棄物処理費の按分対象額(TK801からの移送分)
        ''' </summary>
        Friend Property DisposalCostsTargerAmount As Boolean = False
#End Region

#End Region


#Region "タブ型積算書用プロパティ"
        ''' <summary>
        ''' 工種名称
        ''' </summary>
        Friend Property TabKousyuName As String = String.Empty

        ''' <summary>
        ''' 地区補正
        ''' </summary>
        Friend Property TabTikuHosei As String = String.Empty

        ''' <summary>
        ''' 現場環境改善費
        ''' </summary>
        Friend Property TabGenbaKankyoKaizenHi As String = String.Empty

        ''' <summary>
        ''' 直工計
        ''' </summary>
        Friend Property ChokuKouHi As Decimal = 0

        ''' <summary>
        ''' 処分費小計
        ''' </summary>
        Friend Property Shobun As Decimal = 0

        ''' <summary>
        ''' 共通仮設費内訳のその他を除く経費計
        ''' </summary>
        Friend Property KyotuKasetuGai As Decimal = 0

        ''' <summary>
        ''' 現場管理費内訳のその他を除く経費
        ''' </summary>
        Friend Property KyotuGenbaGai As Decimal = 0

        ''' <summary>
        ''' 経費計上額－（適用単価書.管理費計上額＆適用単価書.ｿ-ﾄﾕ_COM_CODE = 0210100）
        ''' </summary>
        Friend Property KeihiGai As Decimal = 0

        ''' <summary>
        ''' 間接工事費の償却費
        ''' </summary>
        Friend Property KanzaiHi As Decimal = 0

        ''' <summary>
        ''' 仮設補助機械（現場事務所再リース等）　TK801.ＳＰACK_COM_CODE ＝ 0350311の値を取得
        ''' </summary>
        Friend Property MushoKashiKikaiHyouka As Decimal = 0

        ''' <summary>
        ''' 事業管理（現場事務所直接使用分）　TK801.ＳＰACK_COM_CODE ＝ 0500331の値を取得
        ''' </summary>
        Friend Property ShikyuhinHi As Decimal = 0

        ''' <summary>
        ''' 現場事務所備消耗品（購入費）　TK801.ＳＰACK_COM_CODE ＝ 0500311の値を取得
        ''' </summary>
        Friend Property ShikyuhinHiKounyu As Decimal = 0

        ''' <summary>
        ''' 現場事務所備消耗品（電力・用水費）　TK801.ＳＰACK_COM_CODE ＝ 0500321の値を取得
        ''' </summary>
        Friend Property ShikyuhinHiDenryoku As Decimal = 0

        ''' <summary>
        ''' 現場事務所備消耗品（間接材料）　TK801.ＳＰACK_COM_CODE ＝ 0500330の値を取得
        ''' </summary>
        Friend Property ShikyuhinHiKanzai As Decimal = 0

        ''' <summary>
        ''' 事業損失防止施設設置費　TK801.ＳＰACK_COM_CODE ＝ 0400100の値を取得
        ''' </summary>
        Friend Property JigyoSonshituBoushiShisetuHi As Decimal = 0

        ''' <summary>
        ''' 現場経費－間接材料費
        ''' </summary>
        Friend Property KeihiGaiJigyoSonsitu As Decimal = 0

        ''' <summary>
        ''' 現場事務所備消耗品（間接材料）
        ''' </summary>
        Friend Property ShikyuhinHiJigyosonsitu As Decimal = 0

        ''' <summary>
        ''' その他経費（500-000300 + 500-000301）
        ''' </summary>
        Friend Property Other As Decimal = 0

        ''' <summary>
        ''' 9.処分費小計（A+B+C+D+E）
        ''' </summary>
        Friend Property ShobunHi As Decimal = 0

        ''' <summary>
        ''' その他経費を除く経費計
        ''' </summary>
        Friend Property GenbaKanriHi As Decimal = 0

        ''' <summary>
        ''' （11-A-B-C-D+E）
        ''' </summary>
        Friend Property KeihiGai1 As Decimal = 0

        ''' <summary>
        ''' その他経費
        ''' </summary>
        Friend Property ShikyuHinHiOther As Decimal = 0

        ''' <summary>
        ''' 一括計上額（共通仮設費内訳 ヘッダ部[0000-000000]「３.一括計上額」に表示される金額）
        ''' </summary>
        Friend Property IkkatuKeijyo As Decimal = 0

        ''' <summary>
        ''' 当初拡賠適用率
        ''' </summary>
        Friend Property TouRakusatsuRate As String = String.Empty

        ''' <summary>
        ''' 直接拡賠適用率
        ''' </summary>
        Friend Property TyokkinRakusatsuRate As String = String.Empty

        ''' <summary>
        ''' ユーザーコード
        ''' </summary>
        Friend Property UserCommonCode As String = String.Empty


#Region "タブ全体"

        ''' <summary>
        ''' 単一表示枠Titleテキスト
        ''' </summary>
        Friend Property Title As String = String.Empty

#End Region

#Region "直工計"
        ''' <summary>
        ''' 対象額1
        ''' </summary>
        Friend Property Taisyogaku1 As String = String.Empty


        ''' <summary>
        ''' 単位1
        ''' </summary>
        Friend Property Tani1 As String = String.Empty


        ''' <summary>
        ''' 項目1
        ''' </summary>
        Friend Property Himoku1 As String = String.Empty


        ''' <summary>
        ''' 項目2
        ''' </summary>
        Friend Property Himoku2 As String = String.Empty


        ''' <summary>
        ''' 項目1値
        ''' </summary>
        Friend Property HimokuV1 As String = String.Empty


        ''' <summary>
        ''' 項目2値
        ''' </summary>
        Friend Property HimokuV2 As String = String.Empty


        ''' <summary>
        ''' 計算結果1
        ''' </summary>
        Friend Property CalcValue1 As String = String.Empty


        ''' <summary>
        ''' 数式1
        ''' </summary>
        Friend Property CalcFomula1 As String = String.Empty

#End Region

#Region "処分費小計"
        ''' <summary>
        ''' 対象額2
        ''' </summary>
        Friend Property Taisyogaku2 As String = String.Empty


        ''' <summary>
        ''' 単位2
        ''' </summary>
        Friend Property Tani2 As String = String.Empty


        ''' <summary>
        ''' 項目3
        ''' </summary>
        Friend Property Himoku3 As String = String.Empty


        ''' <summary>
        ''' 項目4
        ''' </summary>
        Friend Property Himoku4 As String = String.Empty


        ''' <summary>
        ''' 項目5
        ''' </summary>
        Friend Property Himoku5 As String = String.Empty


        ''' <summary>
        ''' 項目3値
        ''' </summary>
        Friend Property HimokuV3 As String = String.Empty


        ''' <summary>
        ''' 項目4値
        ''' </summary>
        Friend Property HimokuV4 As String = String.Empty


        ''' <summary>
        ''' 項目5値
        ''' </summary>
        Friend Property HimokuV5 As String = String.Empty


        ''' <summary>
        ''' 計算結果2
        ''' </summary>
        Friend Property CalcValue2 As String = String.Empty


        ''' <summary>
        ''' 数式2
        ''' </summary>
        Friend Property CalcFomula2 As String = String.Empty

#End Region

#Region "一式部(A+B+C+D+E)"
        ''' <summary>
        ''' 項目6
        ''' </summary>
        Friend Property Himoku6 As String = String.Empty


        ''' <summary>
        ''' 項目7
        ''' </summary>
        Friend Property Himoku7 As String = String.Empty


        ''' <summary>
        ''' 項目6値
        ''' </summary>
        Friend Property HimokuV6 As String = String.Empty


        ''' <summary>
        ''' 項目7値
        ''' </summary>
        Friend Property HimokuV7 As String = String.Empty


        ''' <summary>
        ''' 計算結果3
        ''' </summary>
        Friend Property CalcValue3 As String = String.Empty


        ''' <summary>
        ''' 数式3
        ''' </summary>
        Friend Property CalcFomula3 As String = String.Empty

#End Region

#End Region
    End Class
End Namespace
