' Holds the constants, enumerations and small lookup tables that the document-printing code
' shares. They cover database column names, report cell and field names, expense and category
' codes, message and title texts, output file names and combo-box entries. Everything is nested
' inside DocumentPrintDefinition, so callers write qualified names such as
' DocumentPrintDefinition.KeihiCode.Standard. The Const values are fixed at compile time.
' AreaList, KeihiList, CalcKeihiList and Himoku are the only members that build objects: each
' creates a fresh Dictionary whenever it is instantiated. Several tables mirror each other by key,
' such as WorkArea with AreaList, the first KeihiCode block with KeihiList, CalcKeihiCode with
' CalcKeihiList and HimokuCode with Himoku, so a change on one side needs the same change on the
' other.
Namespace Definition

''' <summary>
''' A pure container: it declares only nested enums, structures and classes, with no fields or
''' methods of its own. Reading a constant or enum member never needs an instance; only the nested
''' classes that hold dictionaries must be created with New before use.
''' </summary>
Public Class DocumentPrintDefinition

    ''' <summary>
    ''' コンボボックス名種類列挙体
    ''' </summary>
    Friend Enum ComboboxKinds
        ''' <summary>当初種別</summary>
        Tousyo = 0
        ''' <summary>金額表示場所</summary>
        KingakuDispPlace
        ''' <summary>イメージアップ</summary>
        ImageUp
        ''' <summary>地区補正</summary>
        AreaCorrect
        ''' <summary>発注機関</summary>
        OrderOrgan
        ''' <summary>回復工法</summary>
        RecoveryMethod
        ''' <summary>検査員 職種</summary>
        Title
        ''' <summary>検査員 敬称</summary>
        Honorific
        ''' <summary>地区名称</summary>
        Address0
        ''' <summary>地区名称(市区町村名)(+)(市町村地区)(年 度)(工  事  名)</summary>
        Address1
        ''' <summary>簡易入力休日日</summary>
        DayOffTou
        ''' <summary>簡易入力変更休日日</summary>
        DayOffHen
        ''' <summary>発注者</summary>
        Hattyu
        ''' <summary>地区補正（コード対照）</summary>
        TikuHosei
    End Enum
    ''' <summary>
    ''' 工区
    ''' </summary>
    Friend Structure WorkArea
        ''' <summary>
        ''' Codes are two-character, zero-padded strings, so their text order equals their numeric
        ''' order: in an ordinal comparison "09" sorts before "10", whereas an unpadded "9" would
        ''' sort after "10". The eleven values "00" to "10" are also the keys of AreaList.Area, so
        ''' AreaList.Area(WorkArea.Area3) yields "３工区", and "00" is the key labelled "合計".
        ''' </summary>
        Public Const Area0 As String = "00"
        ''' <summary>
        ''' The Mitumorifield cell names Area1 to Area10 carry no zero padding, so these codes
        ''' cannot be appended to a prefix as they are. For example, "03" has to become the Integer
        ''' 3 before it yields the cell name "Area3".
        ''' </summary>
        Public Const Area1 As String = "01"
        Public Const Area2 As String = "02"
        Public Const Area3 As String = "03"
        Public Const Area4 As String = "04"
        Public Const Area5 As String = "05"
        Public Const Area6 As String = "06"
        Public Const Area7 As String = "07"
        Public Const Area8 As String = "08"
        Public Const Area9 As String = "09"
        ''' <summary>
        ''' "10" is the highest code here and the highest key in AreaList.Area. A lookup with "11"
        ''' through the dictionary indexer throws KeyNotFoundException, while TryGetValue returns
        ''' False and leaves the output empty.
        ''' </summary>
        Public Const Area10 As String = "10"
    End Structure
    ''' <summary>
    ''' 補正率（施工パッケージ）
    ''' </summary>
    Friend Enum KijyunHosei
        ''' <summary>
        ''' Values are plain Integers, because VB enums default to Integer as their underlying type,
        ''' so no fractional factor can be stored in a member. No member equals 0, so a KijyunHosei
        ''' variable that was never assigned holds 0, which matches no name; ToString then returns
        ''' "0" and [Enum].IsDefined returns False.
        ''' </summary>
        Choku = 97
        ''' <summary>
        ''' Kasetu and Genba both equal 90. An equality test or a Select Case on the value therefore
        ''' cannot tell them apart, and converting 90 back to text yields a single name for both
        ''' members.
        ''' </summary>
        Kasetu = 90
        Genba = 90
        IppanG = 75
        ''' <summary>
        ''' IppanG and IppanN have distinct values, 75 and 68, so unlike Kasetu and Genba the two
        ''' stay distinguishable after a round trip through their Integer values.
        ''' </summary>
        IppanN = 68
        ''' <summary>
        ''' Economy is 1, well outside the range 68 to 97 that the other members occupy. A range
        ''' check on the other members' values would exclude it.
        ''' </summary>
        Economy = 1
    End Enum

    ''' <summary>
    ''' イメージアップ
    ''' </summary>
    Friend Enum EnImageUP
        ''' <summary>
        ''' イメージアップなし
        ''' </summary>
        ImageUp0 = 0
        ''' <summary>
        ''' イメージアップ対象
        ''' </summary>
        ImageUp1 = 1
    End Enum

    ''' <summary>
    ''' 工種（表示単位）
    ''' </summary>
    Friend Enum EnKousyu
        ''' <summary>標準_総計</summary>
        DataKbn0 = 0
        ''' <summary>標準_１００円以内</summary>
        DataKbn1 = 1
    End Enum

    ''' <summary>
    ''' 工種単位
    ''' </summary>
    Friend Enum EnKousyuLevel
        ''' <summary>１円</summary>
        KousyuKurai1 = 0
        ''' <summary>１００円</summary>
        KousyuKurai100 = 1
        ''' <summary>１０００円</summary>
        KousyuKurai1000 = 2
    End Enum

    ''' <summary>
    ''' 工種橘数
    ''' </summary>
    Friend Enum EnHasu
        ''' <summary>１工種</summary>
        Kousyu1 = 1
        ''' <summary>２工種</summary>
        Kousyu2 = 2
        ''' <summary>３工種</summary>
        Kousyu3 = 3
    End Enum

    ''' <summary>
    ''' 工種レベル
    ''' </summary>
    Friend Enum KousyuLevelNumber
        ''' <summary>
        ''' Each member's value equals the digit in its name. CType(3, KousyuLevelNumber) is
        ''' therefore Level3, and a stored Integer level can be cast straight to the enum without a
        ''' lookup table.
        ''' </summary>
        Level0 = 0
        Level1 = 1
        Level2 = 2
        Level3 = 3
        Level4 = 4
        Level5 = 5
        Level6 = 6
        ''' <summary>
        ''' After Level7 the sequence jumps to 9, and no member has the value 8. CType(8,
        ''' KousyuLevelNumber) still compiles and runs, but the result is an unnamed value:
        ''' [Enum].IsDefined returns False and ToString returns "8".
        ''' </summary>
        Level7 = 7
        ''' <summary>
        ''' The explicit "= 9" is what sets this value. Without it, the implicit rule (previous
        ''' member plus one) would make Level9 equal 8, which would change every stored or compared
        ''' level that relies on 9.
        ''' </summary>
        Level9 = 9
    End Enum

    ''' <summary>
    ''' ICT補正フラグ
    ''' </summary>
    Friend Enum IctCorrectionFlag
        ''' <summary>ICTなし</summary>
        IctOff = 0
        ''' <summary>ICTあり</summary>
        IctOn = 1
    End Enum

    ''' <summary>
    ''' 工事区分
    ''' </summary>
    Friend Enum KoujiKbn
        '''<summary>当初</summary>
        first = 1
        '''<summary>第1回変更</summary>
        change = 2
    End Enum

    ''' <summary>
    ''' 対象区分
    ''' </summary>
    Friend Enum RequestHanbetu
        ''' <summary>国申請用</summary>
        country = 0
        ''' <summary>県申請用</summary>
        prefecture = 1
    End Enum

    ''' <summary>
    ''' 工事区分コード
    ''' </summary>
    Friend Enum WorkKbn
        ''' <summary>なし</summary>
        None = 0
        ''' <summary>一般土木</summary>
        EngineeringWorks = 1
        ''' <summary>治山・林道</summary>
        Forestry = 2
        ''' <summary>土地改良</summary>
        LandImprovement = 3
        ''' <summary>上水道</summary>
        WaterAndSewage = 4
        ''' <summary>1:端数調整なし</summary>
        Sei = 1
        ''' <summary>2:端数調整あり</summary>
        Chumon = 2
        ''' <summary>3:端数調整・丸めあり</summary>
        Han = 3
        ''' <summary>4:水道（イメージアップ）</summary>
        Kaikel = 4
        ''' <summary>1:端数調整なし</summary>
        FillingUp = 1
        ''' <summary>2:端数調整あり</summary>
        CivilEngineeringWorks = 2
        ''' <summary>3:端数調整あり</summary>
        Parking = 3
    End Enum

    ''' <summary>
    ''' 帳票区分（内訳書）
    ''' </summary>
    Friend Enum ReportDiv
        ''' <summary>1:積算書</summary>
        AFK = 1
        ''' <summary>3:内訳書（国）</summary>
        ALK = 3
    End Enum


    ''' <summary>
    ''' 工事区分名称
    ''' </summary>
    Friend Structure JigyoKubunName
        ''' <summary>1:一般土木</summary>
        Public Const EngineeringWorks As String = "一般土木"
        ''' <summary>2:治山・林道</summary>
        Public Const Forestry As String = "治山・林道"
        ''' <summary>3:土地改良</summary>
        Public Const LandImprovement As String = "土地改良"

        ''' <summary>4:上水道</summary>
        Public Const WaterAndSewage As String = "上水道"

    End Structure

    ''' <summary>
    ''' 統合種別
    ''' </summary>
    Friend Structure IntegratedType
        ''' <summary>一般土木</summary>
        Public Const EngineeringWorks As String = "1"
        ''' <summary>港湾</summary>
        Public Const Harbor As String = "5"
        ''' <summary>建築</summary>
        Public Const Architecture As String = "6"
    End Structure

    ''' <summary>
    ''' 識別
    ''' </summary>
    Friend Structure Identifier
        ''' <summary>
        ''' Codes are one or two upper-case letters compared as whole strings. EscimateSheet and
        ''' Shizai both use "M", so a test against "M" matches either of them, and the value alone
        ''' cannot show which of the two a row meant.
        ''' </summary>
        Public Const EscimateSheet As String = "M"      '見積書
        ''' <summary>
        ''' "KU" and "KK" share their first letter with Machine, whose code is the single letter
        ''' "K". A prefix test such as StartsWith("K") would match all three, whereas whole-string
        ''' equality keeps them apart.
        ''' </summary>
        Public Const DirectConstruction As String = "KU"        '直接工事費
        Public Const CommonConstruction As String = "KK"        '共通仮設費
        ''' <summary>
        ''' DetailSheet's "U" is the only code here starting with U. "KU" ends in U but does not
        ''' start with it, so a prefix test on "U" selects DetailSheet alone.
        ''' </summary>
        Public Const DetailSheet As String = "U"    '内訳書明細
        ''' <summary>
        ''' These letters belong to Identifier only. DataKbn and CommonCategory use "M" for machines
        ''' where Identifier uses "K", and in Identifier "M" means EscimateSheet or Shizai. A code
        ''' must therefore never be passed from one of these structures to another without mapping.
        ''' </summary>
        Public Const Zairyo As String = "Z"         '材料
        ''' <summary>
        ''' Market prices are "SJ" here, but "D" or "S" in DataKbn and "S" in CommonCategory. A
        ''' value taken from data tagged with one scheme will not compare equal to the constant of
        ''' another.
        ''' </summary>
        Public Const SijyoTanka As String = "SJ"    '市場単価
        Public Const Roumu As String = "R"          '労務
        ''' <summary>
        ''' Machine is "K" in this structure, but DataKbn.Machine and CommonCategory.Machine are
        ''' both "M". A machine row identified with one set of codes has to be translated before it
        ''' is checked against the other.
        ''' </summary>
        Public Const Machine As String = "K"        '機械
        ''' <summary>
        ''' Supply uses "SK", the same string as DataKbn.PaidGoods. This is one of the few letters
        ''' the two code sets share, so supplied goods compare equal across both structures.
        ''' </summary>
        Public Const Supply As String = "SK"        '支給品
        ''' <summary>
        ''' SkouP is "SP" here, whereas DataKbn.SPack and CommonCategory.Packege use the single
        ''' letter "P".
        ''' </summary>
        Public Const SkouP As String = "SP"         '施工パッケージ
        Public Const Shizai As String = "M"         '資材
        ''' <summary>
        ''' Hyojyun's "H" equals DataKbn.StandardPrice, but CommonCategory.Standard is "N". Code
        ''' that reads from both schemes must therefore treat standard rows differently.
        ''' </summary>
        Public Const Hyojyun As String = "H"        '標準


    End Structure

    ''' <summary>
    ''' 諸経費
    ''' </summary>
    Friend Structure ExpenseCategory


        ''' <summary>
        ''' Codes are three-character strings compared as text, so "700" does not equal "0700" or
        ''' the Integer 700 without conversion. BusinessLoss shares "700" with
        ''' OtherSiteEnvironmental, so a lookup by code alone finds both names.
        ''' </summary>
        Public Const BusinessLoss As String = "700"     '事業損失防止費

        ''' <summary>
        ''' BusinessLoss06, BusinessLoss04 and BusinessLoss08 keep the "70" prefix of BusinessLoss
        ''' and differ only in the last character, which repeats the final digit of the member name.
        ''' BusinessLoss06 is therefore "706".
        ''' </summary>
        Public Const BusinessLoss06 As String = "706"            '事業損失防止費
        Public Const BusinessLoss04 As String = "704"            '事業損失防止費
        Public Const BusinessLoss08 As String = "708"            '事業損失防止費

        ''' <summary>
        ''' Stored as a string, "000" keeps its three-character width. Converting it to Integer
        ''' gives 0 and loses the fixed width that lets these codes sort and compare uniformly as
        ''' text.
        ''' </summary>
        Public Const OtherTransport As String = "000"                       '運搬費
        ''' <summary>
        ''' From OtherTransport to OtherUpkeep the codes rise by 100 in declaration order, from
        ''' "000" to "500". The next Other code, OtherSiteEnvironmental, is "700", and no constant
        ''' in this structure uses "600".
        ''' </summary>
        Public Const OtherPrepare As String = "100"                         '準備費
        Public Const OtherTechnicalManagement As String = "200"             '技術管理費
        Public Const OtherServices As String = "300"                        '役務費
        Public Const OtherSafety As String = "400"                          '安全費
        Public Const OtherUpkeep As String = "500"                          '営繕費
        Public Const OtherSiteEnvironmental As String = "700"           '現場環境改善費

        ''' <summary>
        ''' The codes from 900 upward are "901", "906", "904" and "999". "906" and "904" end in the
        ''' same digits as BusinessLoss06 and BusinessLoss04 but start with a different character,
        ''' so the two groups never compare equal.
        ''' </summary>
        Public Const OtherDisposal As String = "901"                '処分費
        Public Const OtherFieldManagementFeeExempt As String = "906"  '現場管理費対象外
        Public Const OtherExcludedFromExpenses As String = "904"        '経費対象外
        ''' <summary>
        ''' "800" is used by OtherSuppliesCosts alone. In a text sort of this structure's codes it
        ''' lands between the 700 group and the 900 group.
        ''' </summary>
        Public Const OtherSuppliesCosts As String = "800"               '支給品費
        ''' <summary>
        ''' "999" is the largest code in the structure, so an ordinal sort of these three-character
        ''' codes always places OtherColleciveAccount last.
        ''' </summary>
        Public Const OtherColleciveAccount As String = "999"            '一括計上価格

    End Structure

    ''' <summary>
    ''' 積算法項目コード
    ''' </summary>
    Friend Structure ExpensesCode
        '直接工事費（全体）
        Public Const DirectAllChoku As String = "10000000"
        '直接工事費（標準）
        Public Const DirectStandard As String = "10000000"
        '直接工事費（処分費等）
        Public Const DirectDisposalCosts As String = "20000000"
        '直接工事費（共通仮設費対象外）
        Public Const DirectCommonTemporaryCostEx As String = "41110000"
        '直接工事費（ｲﾒｰｼﾞｱｯﾌﾟ対象外）
        Public Const DirectImageUpEx As String = "41110000"
        '直接工事費（共通仮設・現場管理費対象外）
        Public Const DirectLossCommonTemporaryConstructionFieldManagementFeeEx As String = "42111000"
        '直接工事費（現場管理費・一般管理費対象外）
        Public Const DirectFieldManagementGenenalManagementCostsNotCoveredEx As String = "42001100"
        '直接工事費（経費対象外）
        Public Const DirectExcludedFromExpenses As String = "43111100"
        '直接工事費（現場発生品）
        Public Const DirectFieldGeneratedProduct As String = "44000000"
        '直接工事費（管材費）
        Public Const DirectPipeMaterialsCosts As String = "30000010"
        '直接工事費（無償貸付機械評価額）
        Public Const DirectFreeLoanMachineValuation As String = "50000101"
        '直接工事費（支給品費）
        Public Const DirectSuppliesCosts As String = "65000101"
        '直接工事費（支給品費（桁等購入費・光ｹｰﾌﾞﾙ））
        Public Const DirectSuppliesCosts_PurchaseCostsSuchAsFigures As String = "70110101"
        '直接工事費（支給品費（管材））
        Public Const DirectSuppliesCosts_PipeMaterialsCosts As String = "66000111"

        ''' <summary>
        ''' All codes in this structure are eight-character strings. LossStandard through
        ''' LossSuppliesCosts repeat the values of the Direct constants of the same name except
        ''' LossImageUpEx. An eight-digit code found in data therefore cannot show by itself whether
        ''' it came from the direct group or the loss group.
        ''' </summary>
        Public Const LossStandard As String = "10000000"            '事業損失防止費（標準）
        Public Const LossDisposalCosts As String = "20000000"       '事業損失防止費（処分費等）
        Public Const LossCommonTemporaryCostEx As String = "41110000"       '事業損失防止費（共通仮設費対象外）
        ''' <summary>
        ''' At "41010000", LossImageUpEx differs from DirectImageUpEx ("41110000") in the fourth
        ''' character, so the two never compare equal. Its last six characters, "010000", are the
        ''' ones Loss2ImageUpEx carries after its "70" prefix.
        ''' </summary>
        Public Const LossImageUpEx As String = "41010000"           '事業地損失防止費（イメージアップ対象外）
        Public Const LossCommonTemporaryConstructionFieldManagementFeeEx As String = "42111000"         '事業損失防止費（共通仮設・現場管理費対象外）
        Public Const LossFieldManagementGenenalManagementCostsNotCoveredEx As String = "42001100"     '事業損失防止費（現場管理費・一般管理費対象外）
        Public Const LossExcludedFromExpenses As String = "43111100"                                    '事業損失防止費（経費対象外）
        ''' <summary>
        ''' "44000000" is shared with DirectFieldGeneratedProduct and OtherFieldGeneratedProductEx.
        ''' No constant in the "70" group carries the ending "000000" on behalf of a field-generated
        ''' product, so only the plain code identifies it.
        ''' </summary>
        Public Const LossFieldGeneratedProductEx As String = "44000000"             '事業損失防止費（現場発生品）
        Public Const LossPipeMaterialsCosts As String = "30000010"              '事業損失防止費（管材費）
        Public Const LossFreeLoanMachineValuation As String = "50000101"    '事業損失防止費（無償貸付機械）
        ''' <summary>
        ''' "65000101" equals DirectSuppliesCosts. Its last six characters reappear in
        ''' Loss2SuppliesCosts as "70000101", which is also the value of
        ''' Loss2FreeLoanMachineValuation.
        ''' </summary>
        Public Const LossSuppliesCosts As String = "65000101"                '事業損失防止費（支給品費）

        ''' <summary>
        ''' OtherStandardRef, OtherDisposalCosts, OtherFreeLoanMachineValuation and
        ''' OtherSuppliesCosts differ from their Direct namesakes; for example "10110000" against
        ''' DirectStandard's "10000000". The remaining Other constants repeat the Direct values
        ''' character for character.
        ''' </summary>
        Public Const OtherStandardRef As String = "10110000"                '諸経費改（標準）
        Public Const OtherDisposalCosts As String = "20100000"              '諸経費改（処分費等）
        ''' <summary>
        ''' OtherCommonTemporaryCostEx and OtherImageUpEx both hold "41110000". A comparison against
        ''' this value matches both names, and DirectCommonTemporaryCostEx, DirectImageUpEx and
        ''' LossCommonTemporaryCostEx share it too.
        ''' </summary>
        Public Const OtherCommonTemporaryCostEx As String = "41110000"      '諸経費改（共通仮設費対象外）
        Public Const OtherImageUpEx As String = "41110000"          '諸経費改（イメージアップ対象外）
        Public Const OtherFieldManagementFeeEx As String = "42111000"   '諸経費改（共通仮設・現場管理費対象外）
        Public Const OtherFieldManagementGenenalManagementCostsNotCoveredEx As String = "42001100"    '諸経費改（現場管理費・一般管理費対象外）
        Public Const OtherExcludedFromExpensesEx As String = "43111100"        '諸経費改（経費対象外）    
        Public Const OtherFieldGeneratedProductEx As String = "44000000"    '諸経費改（現場発生品）
        ''' <summary>
        ''' "50110101" differs from DirectFreeLoanMachineValuation's "50000101" in the third and
        ''' fourth characters. Code that treats free-loan machine codes as one value would miss this
        ''' one.
        ''' </summary>
        Public Const OtherFreeLoanMachineValuation As String = "50110101"  '諸経費改（無償貸付機械）
        Public Const OtherSuppliesCosts As String = "65110101"             '諸経費改（支給品費）

        ''' <summary>
        ''' Every constant from here through Other2SuppliesCosts starts with "70". For each Direct2
        ''' and Loss2 constant that has a Direct or Loss namesake, the remaining six characters
        ''' equal that namesake's last six. DirectPipeMaterialsCosts "30000010" keeps "000010",
        ''' which gives Direct2PipeMaterialsCosts "70000010".
        ''' </summary>
        Public Const Direct2AllChoku As String = "70000000"                 '直接工事費・全体（計算式)
        ''' <summary>
        ''' Direct2AllChoku, Direct2Standard and Loss2Standard all equal "70000000". A value match
        ''' cannot tell whether the whole direct cost, the standard part or the loss-group standard
        ''' was meant.
        ''' </summary>
        Public Const Direct2Standard As String = "70000000"                 '直接工事費・標準  （計算式）
        Public Const Direct2CommonTemporaryCostEx As String = "70110000"  '直接工事費・共通仮設費対象外   （計算式）
        ''' <summary>
        ''' "70110000" is shared by Direct2CommonTemporaryCostEx, Direct2ImageUpEx,
        ''' Loss2CommonTemporaryCostEx, Other2StandardRef and Other2CommonTemporaryCostEx. That
        ''' makes five names for a single code, so a reverse lookup from value to name is ambiguous.
        ''' </summary>
        Public Const Direct2ImageUpEx As String = "70110000"                                    '直接工事費・イメージアップ対象外（計算式）
        Public Const Direct2LossCommonTemporaryConstructionFieldManagementFeeEx As String = "70111000"                          '直接工事費・ 共通仮設・現場管理費・一般管理費対象外(計算式）
        Public Const Direct2FieldManagementGenenalManagementCostsNotCoveredEx As String = "70001100"                            '直接工事費・現場管理費・一般管理費対象外(計算式）
        Public Const Direct2ExcludedFromExpenses As String = "70111100"                         '直接工事費・共通仮設・現場管理費・一般管理費・経費対象外(計算式）
        Public Const Direct2PipeMaterialsCosts As String = "70000010"                           '直接工事費・管材費(計算式）
        ''' <summary>
        ''' "70000101" is shared by Direct2FreeLoanMachineValuation, Direct2SuppliesCosts,
        ''' Loss2FreeLoanMachineValuation, Loss2SuppliesCosts and Other2FreeLoanMachineValuation. It
        ''' follows both "50000101" and "65000101", because those two end in the same six
        ''' characters.
        ''' </summary>
        Public Const Direct2FreeLoanMachineValuation As String = "70000101"                     '直接工事費・無償貸付機械評価額（計算式）
        Public Const Direct2SuppliesCosts As String = "70000101"                                            '直接工事費・支給品費（計算式）
        ''' <summary>
        ''' The value equals DirectSuppliesCosts_PurchaseCostsSuchAsFigures, which is the only
        ''' Direct code that already starts with "70". Applying the six-character rule leaves it
        ''' unchanged. Other2SuppliesCosts holds the same "70110101".
        ''' </summary>
        Public Const Direct2SuppliesCosts_PurchaseCostsSuchAsFigures As String = "70110101"  '直接工事費・支給品費（桁等購入費）
        ''' <summary>
        ''' "70111101" has no Direct or Loss namesake and no other constant in this structure uses
        ''' it. It is the only code here for the special supplied-goods case.
        ''' </summary>
        Public Const Direct2SuppliesCosts_Special As String = "70111101"                                    '直接工事費・支給品費（特殊）
        ''' <summary>
        ''' "70000111" follows DirectSuppliesCosts_PipeMaterialsCosts "66000111" under the
        ''' six-character rule.
        ''' </summary>
        Public Const Direct2SuppliesCosts_PipeMaterialsCosts As String = "70000111"  '直接工事費・支給品費（管材費）
        ''' <summary>
        ''' The Loss2 constants follow the same rule as the Direct2 ones. For example,
        ''' LossExcludedFromExpenses "43111100" becomes Loss2ExcludedFromExpenses "70111100", and
        ''' LossStandard "10000000" becomes "70000000".
        ''' </summary>
        Public Const Loss2Standard As String = "70000000"                   '事業損失防止費・標準　　（計算式)
        Public Const Loss2CommonTemporaryCostEx As String = "70110000"    '事業損失防止費・共通仮設費対象外   （計算式）
        ''' <summary>
        ''' "70010000" follows LossImageUpEx's ending "010000", not DirectImageUpEx's "110000". It
        ''' therefore differs from Direct2ImageUpEx ("70110000").
        ''' </summary>
        Public Const Loss2ImageUpEx As String = "70010000"                                            '事業損失防止費・イメージアップ対象外（計算式）
        Public Const Loss2CommonTemporaryConstructionFieldManagementFeeEx As String = "70111000"             '事業損失防止費・共通仮設・現場管理・一般管理費対象外
        Public Const Loss2FieldManagementGenenalManagementCostsNotCoveredEx As String = "70001100"                            '事業損失防止費・現場管理・一般管理費対象外
        Public Const Loss2ExcludedFromExpenses As String = "70111100"               '事業損失防止費・共通仮設・現場管理・一般管理費・経費対象外（計算式）
        Public Const Loss2PipeMaterialsCosts As String = "70000010"                  '事業損失防止費・管材費（計算式）
        Public Const Loss2FreeLoanMachineValuation As String = "70000101"                '事業損失防止費・無償貸付機械評価額（計算式）
        Public Const Loss2SuppliesCosts As String = "70000101"                                    '事業損失防止費・支給品費（計算式）
        ''' <summary>
        ''' Among the Other2 constants the six-character rule holds for StandardRef,
        ''' CommonTemporaryCostEx, FieldManagementGenenalManagementCostsNotCoveredEx and
        ''' SuppliesCosts. It does not hold for Other2ImageUpEx or Other2FreeLoanMachineValuation,
        ''' so those two values cannot be rebuilt from the Other constants by replacing the first
        ''' two characters.
        ''' </summary>
        Public Const Other2StandardRef As String = "70110000"                                   '諸経費改・標準(運搬費）（計算式）
        Public Const Other2CommonTemporaryCostEx As String = "70110000"                         '諸経費改・共通仮設費対象外（計算式）
        ''' <summary>
        ''' "70010000" ends in "010000", while OtherImageUpEx is "41110000". Its value matches
        ''' Loss2ImageUpEx instead.
        ''' </summary>
        Public Const Other2ImageUpEx As String = "70010000"                                    '諸経費改・イメージアップ対象外（計算式）
        Public Const Other2FieldManagementGenenalManagementCostsNotCoveredEx As String = "70001100"                             '諸経費改・現場管理・一般管理費対象外（計算式）
        ''' <summary>
        ''' "70000101" ends in "000101", while OtherFreeLoanMachineValuation is "50110101". The
        ''' value equals Direct2FreeLoanMachineValuation and Loss2FreeLoanMachineValuation rather
        ''' than following its Other namesake.
        ''' </summary>
        Public Const Other2FreeLoanMachineValuation As String = "70000101"                     '諸経費改・無償貸付機械評価額（計算式）
        Public Const Other2SuppliesCosts As String = "70110101"                                     '諸経費改・支給品費（（計算式）
        ''' <summary>
        ''' "47000000" does not start with "70", and no other constant in the structure has this
        ''' value. A test that splits codes by a "70" prefix therefore places it with the plain
        ''' codes.
        ''' </summary>
        Public Const SaleCostAndScrap As String = "47000000"                                                    '売上原価及び損料（共通仮設費）


    End Structure

    ''' <summary>
    ''' 積算法項目コード(通常変更計)
    ''' </summary>
    Friend Structure ExpensesCulcCategory
        ''' <summary>当初</summary>
        Public Const D11 As String = "D11"
        ''' <summary>
        ''' These codes are not fixed width, so text order differs from numeric order. In an ordinal
        ''' comparison "D1" is a prefix of "D11" and sorts before it, giving the order D1, D11, D2 …
        ''' D8 even though D11 is declared first.
        ''' </summary>
        Public Const D1 As String = "D1"
        Public Const D2 As String = "D2"
        Public Const D3 As String = "D3"
        Public Const D4 As String = "D4"
        Public Const D5 As String = "D5"
        Public Const D6 As String = "D6"
        Public Const D7 As String = "D7"
        ''' <summary>
        ''' D8 is the last code. Nothing here is numbered D9 or D10, so a loop that builds "D" &amp;
        ''' n for n from 1 to 8 reaches every code except D11.
        ''' </summary>
        Public Const D8 As String = "D8"
    End Structure

    ''' <summary>
    ''' 積算法 積算項目コード
    ''' </summary>
    Friend Structure CalcKeihiCode
        ''' <summary>標準</summary>
        Public Const Standard As String = "1"
        ''' <summary>処分費</summary>
        Public Const DisposalCosts As String = "2"
        ''' <summary>共通仮設費対象外</summary>
        Public Const CommonTemporaryEx As String = "3"
        ''' <summary>現場環境改善費対象外</summary>
        Public Const ImageUpEx As String = "4"
        ''' <summary>現場管理費対象外</summary>
        Public Const FieldManagementEx As String = "5"
        ''' <summary>一般管理費対象外</summary>
        Public Const GeneralManagementEx As String = "6"
        ''' <summary>管材費</summary>
        Public Const PipeMaterial As String = "7"
        ''' <summary>工種に金額を加算しない</summary>
        Public Const NotAdd As String = "8"
        ''' <summary>計</summary>
        Public Const TotalCosts As String = "11"
    End Structure

    ''' <summary>
    ''' 標準書式
    ''' </summary>
    Friend Structure PrintFormat
        ''' <summary>横１</summary>
        Public Const A4HorizontalStandard As String = "1"
        ''' <summary>横２</summary>
        Public Const A4HorizontalSpaceNotes As String = "2"
        ''' <summary>横３</summary>
        Public Const A4HorizontalSpaceMoney As String = "3"
        ''' <summary>縦１</summary>
        Public Const A4VerticalStandard As String = "4"
        ''' <summary>縦２</summary>
        Public Const A4VerticalSpaceMoney As String = "5"
    End Structure

    ''' <summary>
    ''' 発注機関
    ''' </summary>
    Friend Structure Hatyu
        ''' <summary>国</summary>
        Public Const Nation As String = "01"
        ''' <summary>林野庁</summary>
        Public Const WoodAndForest As String = "02"
        ''' <summary>農水省</summary>
        Public Const Agriculture As String = "03"

        ''' <summary>都道府県</summary>
        Public Const Prefectures As String = "11"
        ''' <summary>都道府県　林野</summary>
        Public Const Forest As String = "12"
        ''' <summary>都道府県　土地改良</summary>
        Public Const Land As String = "13"

    End Structure
    ''' <summary>
    ''' イメージアップ（リスト）
    ''' </summary>
    Friend Structure ImageUpCombo
        ''' <summary>
        ''' These are the two display texts for EnImageUP. Their declaration order matches the enum
        ''' values, ImageUp0 = 0 then ImageUp1 = 1. If a combo box is filled in this order, its
        ''' SelectedIndex equals the EnImageUP value.
        ''' </summary>
        Public Const ImageUp0 As String = "イメージアップなし"
        ''' <summary>
        ''' The text is compared as a whole string. A selected item equal to this constant
        ''' corresponds to EnImageUP.ImageUp1, and anything else, including an empty selection, does
        ''' not.
        ''' </summary>
        Public Const ImageUp1 As String = "イメージアップ有"
    End Structure
    ''' <summary>
    ''' イメージアップ
    ''' </summary>
    Friend Structure ImageUp
        ''' <summary>
        ''' EnImageUP has only the values 0 and 1, but this structure defines three string codes.
        ''' "2" (RecordedOtherCity) therefore has no EnImageUP counterpart, and converting it to
        ''' that enum gives an unnamed value.
        ''' </summary>
        Public Const NonReported As String = "0"
        Public Const RecordedCity As String = "1"
        ''' <summary>
        ''' "2" is the highest code, and the codes are single characters, so their text order "0",
        ''' "1", "2" equals their numeric order.
        ''' </summary>
        Public Const RecordedOtherCity As String = "2"
    End Structure
    ''' <summary>
    ''' イメージアップ（上水道）
    ''' </summary>
    Friend Enum ImageUpForWaterAndSewage
        ''' <summary>
        ''' HarfOfKanzai is 0, which makes it the value that any new or unassigned variable or field
        ''' of this enum holds until code sets it.
        ''' </summary>
        HarfOfKanzai = 0
        ''' <summary>
        ''' AllOfKanzai is the only other member. Any Integer other than 0 or 1 cast to this type
        ''' yields an unnamed value.
        ''' </summary>
        AllOfKanzai = 1
    End Enum

    ''' <summary>
    ''' 積算法項目コード(通常変更用）
    ''' </summary>
    Friend Structure KeihiName
        ''' <summary>標準</summary>
        Public Const Type1 As String = "1"
        ''' <summary>調査基準</summary>
        Public Const Type2 As String = "2"
    End Structure

    ''' <summary>
    ''' 積算法項目コード
    ''' </summary>
    Friend Structure KeihiCode
        ''' <summary>
        ''' Codes form three blocks with identical layout: 00 to 15, 20 to 35 (Jigyo) and 40 to 55
        ''' (Other). The categories appear in the same order in each block, so the Jigyo and Other
        ''' codes for a category are its first-block code plus 20 and plus 40. Supply "09" becomes
        ''' JigyoSupply "29" and OtherSupply "49".
        ''' </summary>
        Public Const Total As String = "00"
        ''' <summary>
        ''' The first block's codes and labels match the keys of KeihiList.Keihi, from "00" 合計 to
        ''' "15" 支給品費（特殊）, so any code from this block can be looked up there directly. A Jigyo or
        ''' Other code such as "21" has no key in that dictionary.
        ''' </summary>
        Public Const Standard As String = "01" '標準
        Public Const DisposalEtc As String = "02" '処分費等
        Public Const CommonTemporaryEx As String = "03" '共通仮設費対象外
        Public Const CommonTemporaryFieldManagementEx As String = "04" '共通仮設・現場管理費対象外
        Public Const ExpensesEx As String = "05" '経費対象外
        ''' <summary>
        ''' PipeMaterial is "06" here, but CalcKeihiCode.PipeMaterial is "7". The two structures
        ''' number their categories independently, so a code from one must never be compared with
        ''' constants of the other.
        ''' </summary>
        Public Const PipeMaterial As String = "06" '管材費
        Public Const FieldManagementGeneralManagementEx As String = "07" '現場管理・一般管理費対象外
        Public Const FreeLoanMachineValuation As String = "08" '無償貸付機械評価額
        ''' <summary>
        ''' Supply, Supply2, Supply3 and Supply4 are "09", "10", "11" and "15". They are not
        ''' consecutive, because FieldGeneratedProduct, FieldManagementEx and LumpSum occupy "12" to
        ''' "14" between them.
        ''' </summary>
        Public Const Supply As String = "09" '支給品費
        Public Const Supply2 As String = "10" '支給品費（桁等・光ケーブル購入費）
        Public Const Supply3 As String = "11" '支給品費（管材費）
        Public Const FieldGeneratedProduct As String = "12" '現場発生品
        ''' <summary>
        ''' FieldManagementEx ("13") and FieldManagementGeneralManagementEx ("07") are separate
        ''' codes. Matching on a shared name prefix would merge two categories the codes keep apart.
        ''' </summary>
        Public Const FieldManagementEx As String = "13" '現場管理費対象外
        Public Const LumpSum As String = "14" '一括計上価格
        ''' <summary>
        ''' "15" closes the first block. The codes "16" to "19" are unused before JigyoTotal starts
        ''' the next block at "20".
        ''' </summary>
        Public Const Supply4 As String = "15" '支給品費（特殊）
        ''' <summary>
        ''' JigyoTotal plays the role in the Jigyo block that Total "00" plays in the first block,
        ''' and OtherTotal "40" plays it in the Other block.
        ''' </summary>
        Public Const JigyoTotal As String = "20" '事業損失防止費計
        ''' <summary>
        ''' The codes are text, so applying the +20 offset means converting to Integer and
        ''' formatting back to two digits. For example, (CInt(Standard) + 20).ToString("00") gives
        ''' "21", which equals JigyoStandard.
        ''' </summary>
        Public Const JigyoStandard As String = "21" '標準
        Public Const JigyoDisposalEtc As String = "22" '処分費等
        Public Const JigyoCommonTemporaryEx As String = "23" '共通仮設費対象外
        Public Const JigyoCommonTemporaryFieldManagementEx As String = "24" '共通仮設・現場管理費対象外
        Public Const JigyoExpensesEx As String = "25" '経費対象外
        ''' <summary>
        ''' "26" is "06" plus 20, the Jigyo code for the same pipe-material category. Its Other
        ''' counterpart is "46".
        ''' </summary>
        Public Const JigyoPipeMaterial As String = "26" '管材費
        Public Const JigyoFieldManagementGeneralManagementEx As String = "27" '現場管理・一般管理費対象外
        Public Const JigyoFreeLoanMachineValuation As String = "28" '無償貸付機械評価額
        Public Const JigyoSupply As String = "29" '支給品費
        Public Const JigyoSupply2 As String = "30" '支給品費（桁等・光ケーブル購入費）
        Public Const JigyoSupply3 As String = "31" '支給品費（管材費）
        Public Const JigyoFieldGeneratedProduct As String = "32" '現場発生品
        Public Const JigyoFieldManagementEx As String = "33" '現場管理費対象外
        Public Const JigyoLumpSum As String = "34" '一括計上価格
        ''' <summary>
        ''' "35" closes the Jigyo block, leaving "36" to "39" unused before OtherTotal.
        ''' </summary>
        Public Const JigyoSupply4 As String = "35" '支給品費（特殊）
        ''' <summary>
        ''' "40" starts the Other block with its own total. Every Other code is its first-block code
        ''' plus 40, for example "09" + 40 = "49".
        ''' </summary>
        Public Const OtherTotal As String = "40" 'その他（運搬費～現場環境改善費）計
        ''' <summary>
        ''' OtherStandard "41" is "01" plus 40. The label KeihiList gives to "01" fits only the
        ''' first block, because the dictionary holds no key above "15".
        ''' </summary>
        Public Const OtherStandard As String = "41" '標準
        Public Const OtherDisposalEtc As String = "42" '処分費等
        Public Const OtherCommonTemporaryEx As String = "43" '共通仮設費対象外
        Public Const OtherCommonTemporaryFieldManagementEx As String = "44" '共通仮設・現場管理費対象外
        Public Const OtherExpensesEx As String = "45" '経費対象外
        Public Const OtherPipeMaterial As String = "46" '管材費
        Public Const OtherFieldManagementGeneralManagementEx As String = "47" '現場管理・一般管理費対象外
        Public Const OtherFreeLoanMachineValuation As String = "48" '無償貸付機械評価額
        Public Const OtherSupply As String = "49" '支給品費
        Public Const OtherSupply2 As String = "50" '支給品費（桁等・光ケーブル購入費）
        Public Const OtherSupply3 As String = "51" '支給品費（管材費）
        Public Const OtherFieldGeneratedProduct As String = "52" '現場発生品
        Public Const OtherFieldManagementEx As String = "53" '現場管理費対象外
        Public Const OtherLumpSum As String = "54" '一括計上価格
        ''' <summary>
        ''' "55" is the highest code in the structure. Every code is exactly two characters, so a
        ''' text sort of all the codes gives the same order as a numeric sort.
        ''' </summary>
        Public Const OtherSupply4 As String = "55" '支給品費（特殊）

    End Structure

    ''' <summary>
    ''' 工事内訳明細編集テーブル項目名
    ''' </summary>
    Friend Structure KjSekouchiwakeDEdit

        ''' <summary>契約ID</summary>
        Public Const ContractId As String = "contract_id"
        ''' <summary>工事区分</summary>
        Public Const WorkKbn As String = "work_kbn"
        ''' <summary>種別番号</summary>
        Public Const TypeNbr As String = "type_nbr"
        ''' <summary>工事番号</summary>
        Public Const KoujiNbr As String = "kouji_nbr"
        ''' <summary>内訳ID</summary>
        Public Const UchiwakeId As String = "uchiwake_id"
        ''' <summary>内訳詳細ID</summary>
        Public Const UchiwakeShosaiId As String = "uchiwake_shosai_id"
        ''' <summary>共通コード</summary>
        Public Const CommonCode As String = "common_code"
        ''' <summary>共通コードマスター区分</summary>
        Public Const CommonCodeMasterKbn As String = "common_code_master_kbn"
        ''' <summary>構成費区分</summary>
        Public Const KouseiKbn As String = "kousei_kbn"
        ''' <summary>構成費区分ID</summary>
        Public Const KouseiKbnId As String = "kousei_kbn_id"
        ''' <summary>内訳番号</summary>
        Public Const UchiwakeNbr As String = "uchiwake_nbr"
        ''' <summary>明細共通コード</summary>
        Public Const MeisaiCommonCode As String = "meisai_common_code"
        ''' <summary>明細共通コード区分</summary>
        Public Const MeisaiCommonCodeKbn As String = "meisai_common_code_kbn"
        ''' <summary>明細ローカルコード</summary>
        Public Const MeisaiLocalCode As String = "meisai_local_code"
        ''' <summary>明細名称</summary>
        Public Const Meisyo As String = "meisyo"
        ''' <summary>規格</summary>
        Public Const Kikaku As String = "kikaku"
        ''' <summary>摘要</summary>
        Public Const Tekiyo As String = "tekiyo"
        ''' <summary>数量</summary>
        Public Const Suryo As String = "suryo"
        ''' <summary>単位コード</summary>
        Public Const TaniCode As String = "tani_code"
        ''' <summary>単位名称</summary>
        Public Const TaniName As String = "tani_name"
        ''' <summary>基準単価</summary>
        Public Const KijyunTanka As String = "kijyun_tanka"
        ''' <summary>単価</summary>
        Public Const Tanka As String = "tanka"
        ''' <summary>金額</summary>
        Public Const Kingaku As String = "kingaku"
        ''' <summary>構成比</summary>
        Public Const Kouseihi As String = "kouseihi"
        ''' <summary>明細共通コード（東京）</summary>
        Public Const MeisaiCommonCodeTokyo As String = "meisai_common_code_tokyo"
        ''' <summary>明細共通コード区分（東京）</summary>
        Public Const MeisaiCommonCodeKbnTokyo As String = "meisai_common_code_kbn_tokyo"
        ''' <summary>明細名称（東京）</summary>
        Public Const MeisyoTokyo As String = "meisyo_tokyo"
        ''' <summary>規格（東京）</summary>
        Public Const KikakuTokyo As String = "kikaku_tokyo"
        ''' <summary>摘要（東京）</summary>
        Public Const TekiyoTokyo As String = "tekiyo_tokyo"
        ''' <summary>単価（東京）</summary>
        Public Const TankaTokyo As String = "tanka_tokyo"
        ''' <summary>備考１</summary>
        Public Const Bikou1 As String = "bikou1"
        ''' <summary>備考２</summary>
        Public Const Bikou2 As String = "bikou2"
        ''' <summary>備考３</summary>
        Public Const Bikou3 As String = "bikou3"
        ''' <summary>備考４</summary>
        Public Const Bikou4 As String = "bikou4"
        ''' <summary>該当条件</summary>
        Public Const GaitouJyoken As String = "gaitou_jyoken"
        ''' <summary>対話選択条件</summary>
        Public Const TaiwaSentakuJyoken As String = "taiwa_sentaku_jyoken"
        ''' <summary>分母割合</summary>
        Public Const DenominatorRatio As String = "denominator_ratio"
        ''' <summary>分子割合</summary>
        Public Const NumeratorRatio As String = "numerator_ratio"
        ''' <summary>設定区分</summary>
        Public Const SetteiKbn As String = "settei_kbn"
        ''' <summary>設定数式</summary>
        Public Const SetteiSushiki As String = "settei_sushiki"
        ''' <summary>設定値</summary>
        Public Const Setteichi As String = "setteichi"
        ''' <summary>諸雑費フラグ</summary>
        Public Const ShozappiFlag As String = "shozappi_flag"
        ''' <summary>諸雑費区分</summary>
        Public Const ShozappiKubun As String = "shozappi_kubun"
        ''' <summary>日当振替分作業量</summary>
        Public Const HiatariSekoryo As String = "hiatari_sekoryo"
        ''' <summary>計上率</summary>
        Public Const KeijyoRitsu As String = "keijyo_ritsu"
        ''' <summary>経費区分</summary>
        Public Const KeihiKbn As String = "keihi_kbn"
        ''' <summary>稼働区分１</summary>
        Public Const KadouKbn1 As String = "kadou_kbn1"
        ''' <summary>稼働区分２</summary>
        Public Const KadouKbn2 As String = "kadou_kbn2"
        ''' <summary>稼働区分３</summary>
        Public Const KadouKbn3 As String = "kadou_kbn3"
        ''' <summary>稼働区分４</summary>
        Public Const KadouKbn4 As String = "kadou_kbn4"
        ''' <summary>提供元コード</summary>
        Public Const TeikyomotoCode As String = "teikyomoto_code"
        ''' <summary>PDFフラグ</summary>
        Public Const PdfDataFlg As String = "pdf_data_flg"
        ''' <summary>対話組合せ</summary>
        Public Const TaiwaKumiawase As String = "taiwa_kumiawase"
        ''' <summary>対話組合せ（東京）</summary>
        Public Const TaiwaKumiawaseTokyo As String = "taiwa_kumiawase_tokyo"

    End Structure
    ''' <summary>
    ''' L_工事内訳_E_工事（選択項目テーブル名）
    ''' </summary>
    Friend Structure MaZZA03002
        ''' <summary>地区コード</summary>
        Public Const Area As String = "01"
        '追加フォルダーコード
        Public Const AddFolder As String = "02"
        '消費税コード
        Public Const Shohizei As String = "03"
    End Structure

    ''' <summary>
    ''' 積算法項目コード
    ''' </summary>
    Friend Structure DivisionCode
        ''' <summary>コンクリート二次製品</summary>
        Public Const Concrete021 As String = "021"
        ''' <summary>ペイント二次製品</summary>
        Public Const Freedom022 As String = "022"
        ''' <summary>諸経費一律</summary>
        Public Const ExpensesUniform As String = "081"
    End Structure

    ''' <summary>
    ''' 工事内訳データ_見積工種構成費情報（件名テーブル名）
    ''' </summary>
    Friend Structure KjUchiwakeD
        ''' <summary>契約ID</summary>
        Public Const ContractId As String = "contract_id"
        ''' <summary>業者コード</summary>
        Public Const LicenseNumber As String = "license_number"
        ''' <summary>工事区分</summary>
        Public Const WorkKbn As String = "work_kbn"
        ''' <summary>工事番号</summary>
        Public Const KoujiNbr As String = "kouji_nbr"
        ''' <summary>単価番号</summary>
        Public Const TankaNbr As String = "tanka_nbr"
        ''' <summary>件名</summary>
        Public Const Meisyo As String = "meisyo"
        ''' <summary>規格、摘要</summary>
        Public Const Kikaku As String = "kikaku"
        ''' <summary>摘要</summary>
        Public Const Tekiyo As String = "tekiyo"
        ''' <summary>数量</summary>
        Public Const Suryo As String = "suryo"
        ''' <summary>単位</summary>
        Public Const Tani As String = "tani"
        ''' <summary>備考</summary>
        Public Const Bikou As String = "bikou"
        ''' <summary>対応番号</summary>
        Public Const TaioNbr As String = "taio_nbr"
        ''' <summary>充填フラグ</summary>
        Public Const SFlg As String = "S_flg"
        ''' <summary>登録日（時分秒まで）</summary>
        Public Const InsertDate As String = "insert_date"
        ''' <summary>更新日（時分秒まで）</summary>
        Public Const UpdateDate As String = "update_date"
    End Structure

    ''' <summary>
    ''' 経費率改定マスタ項目物理名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure ExpenseRateRevisionMasterFieldNames
        ''' <summary>
        ''' Values are snake_case column names, and a query or DataRow lookup compares the string,
        ''' not the identifier. IdentityId, WorkDivision, TypeNumber, DivisionNumber,
        ''' CalculationMethod, ApplyDateStart and ApplyDateEnd have the same strings as their
        ''' namesakes in ExpensRateMasterFieldNames, so one column name covers both tables for those
        ''' fields.
        ''' </summary>
        Public Const IdentityId As String = "identity_id"
        Public Const WorkDivision As String = "work_division"
        Public Const TypeNumber As String = "type_number"
        Public Const DivisionNumber As String = "division_number"
        Public Const ConstructionTypeNumber As String = "construction_type_number"
        ''' <summary>
        ''' correction_factor appears only in this revision-master structure.
        ''' ExpensRateMasterFieldNames has no constant with this string.
        ''' </summary>
        Public Const CorrectionFactor As String = "correction_factor"
        Public Const CalculationMethod As String = "calculation_method"
        ''' <summary>
        ''' Condition values and marks come in numbered pairs, 1 and 2, declared value first. A
        ''' third condition would need two new constants, a value and a mark, to keep the pairing.
        ''' </summary>
        Public Const ConditionValue1 As String = "condition_value1"
        Public Const ConditionMark1 As String = "condition_mark1"
        Public Const ConditionValue2 As String = "condition_value2"
        Public Const ConditionMark2 As String = "condition_mark2"
        ''' <summary>
        ''' apply_date_start and apply_date_end also appear in ExpensRateMasterFieldNames and
        ''' MaMaterialUnitPrice with identical strings. A helper keyed on these column names reads
        ''' the date range of all three tables alike.
        ''' </summary>
        Public Const ApplyDateStart As String = "apply_date_start"
        Public Const ApplyDateEnd As String = "apply_date_end"
    End Structure

    ''' <summary>
    ''' 経費率マスタ項目物理名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure ExpensRateMasterFieldNames
        ''' <summary>
        ''' The columns shared with the revision master come first. costs_name_code and the money
        ''' and variable columns below exist only in this structure.
        ''' </summary>
        Public Const IdentityId As String = "identity_id"
        Public Const WorkDivision As String = "work_division"
        Public Const TypeNumber As String = "type_number"
        Public Const CostsNameCode As String = "costs_name_code"
        Public Const DivisionNumber As String = "division_number"
        ''' <summary>
        ''' SmallestTargetMoney and BiggestTargetMoney are declared apart, but constants have no
        ''' runtime order. Only their strings matter to a lookup, so moving a declaration changes
        ''' nothing.
        ''' </summary>
        Public Const SmallestTargetMoney As String = "smallest_target_money"
        Public Const MaximumValue As String = "maximum_value"
        ''' <summary>
        ''' VariableA, VariableB and VariableC map to single-letter column suffixes. VariableUa,
        ''' VariableUb, VariableLa and VariableLb below use two-letter suffixes, so the two sets
        ''' cannot be generated by the same naming pattern.
        ''' </summary>
        Public Const VariableA As String = "variable_a"
        Public Const VariableB As String = "variable_b"
        Public Const VariableC As String = "variable_c"
        ''' <summary>
        ''' The string must match the column name exactly, letter for letter, including its
        ''' spelling. A lookup with any other spelling of this column finds nothing.
        ''' </summary>
        Public Const MimiumValue As String = "mimium_value"
        Public Const BiggestTargetMoney As String = "biggest_target_money"
        ''' <summary>
        ''' The four variable columns ua, ub, la and lb form two pairs distinguished by their first
        ''' letter, u or l.
        ''' </summary>
        Public Const VariableUa As String = "variable_ua"
        Public Const VariableUb As String = "variable_ub"
        Public Const VariableLa As String = "variable_la"
        Public Const VariableLb As String = "variable_lb"
        ''' <summary>
        ''' calculation_method has the same string as
        ''' ExpenseRateRevisionMasterFieldNames.CalculationMethod, so both masters expose the column
        ''' under one name.
        ''' </summary>
        Public Const CalculationMethod As String = "calculation_method"
        Public Const ApplyDateStart As String = "apply_date_start"
        Public Const ApplyDateEnd As String = "apply_date_end"
    End Structure


    ''' <summary>
    ''' 区分コード
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure DataKbn
        '機械
        Public Const Machine As String = "M"
        '資材
        Public Const Material As String = "Z"
        '労務
        Public Const Labor As String = "R"
        '市場単価
        Public Const MarketPriceStandard As String = "D"
        '市場単価(コンポジット)
        Public Const MarketPriceCompo As String = "S"
        '標準単価
        Public Const StandardPrice As String = "H"
        '施工パッケージ
        Public Const SPack As String = "P"

        '契約単価
        Public Const ConstractPrice As String = "T"

        '支給品
        Public Const PaidGoods As String = "SK"
    End Structure

    ''' <summary>
    ''' 共通コード区分
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure CommonCategory
        '機械
        Public Const Machine As String = "M"
        '労務
        Public Const Labor As String = "R"
        '資材
        Public Const Material As String = "Z"
        '市場単価
        Public Const Market As String = "S"
        '標準
        Public Const Standard As String = "N"
        '契約単価
        Public Const Construction As String = "T"
        '施工パッケージ
        Public Const Packege As String = "P"
    End Structure

    ''' <summary>
    ''' 標準単価表示設定で有り得るコードの標準項目コード
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure MaCodeData
        ''' <summary> 標準単価_自)対応表:検索方法区分リスト :区分 </summary>
        Public Const UserCode As String = "user_code"
        ''' <summary> 標準単価_自)対応表:検索方法区分リスト :枝番</summary>
        Public Const UserCodeData As String = "user_code_eda"
        ''' <summary> 標準単価_自)データ区分:コード体系ID :ID</summary>
        Public Const CodeId As String = "code_id"
        ''' <summary> 標準単価_自)データ区分:対象コード :コード</summary>
        Public Const CodeKey As String = "code_key"
        ''' <summary> 標準単価_自)データ区分:開始日/事前設定日(追加) :開始日/事前設定日(追加)</summary>
        Public Const TekiyoYmdStart As String = "tekiyo_ymd_start"
        ''' <summary> 標準単価_自)データ区分:終了日 :終了日</summary>
        Public Const TekiyoYmdEnd As String = "tekiyo_ymd_end"
        ''' <summary> 標準単価_自)データ区分:データ区分 :データ区分</summary>
        Public Const CodeKbn As String = "code_kbn"
        ''' <summary> 標準単価_自)データ区分:名称1:名称1</summary>
        Public Const Name1 As String = "name1"
        ''' <summary> 標準単価_自)データ区分:名称2:名称2</summary>
        Public Const Name2 As String = "name2"
        ''' <summary> 標準単価_自)データ区分:名称3:名称3</summary>
        Public Const Name3 As String = "name3"
        ''' <summary> 標準単価_自)データ区分:名称4:名称4</summary>
        Public Const Name4 As String = "name4"
        ''' <summary> 標準単価_自)データ区分:名称5:名称5</summary>
        Public Const Name5 As String = "name5"
        ''' <summary> 標準単価_自)データ区分:事項１ :事項１</summary>
        Public Const Item1 As String = "item1"
        ''' <summary> 標準単価_自)データ区分:事項２ :事項2</summary>
        Public Const Item2 As String = "item2"
        ''' <summary> 標準単価_自)データ区分:事項３ :事項3</summary>
        Public Const Item3 As String = "item3"
        ''' <summary> 標準単価_自)データ区分:事項４ :事項4</summary>
        Public Const Item4 As String = "item4"
        ''' <summary> 標準単価_自)データ区分:事項５:事項5</summary>
        Public Const Item5 As String = "item5"
        ''' <summary>標準単価_自)データ区分:表示順 :表示順</summary>
        Public Const Seq As String = "seq"
        ''' <summary>登録日（時分秒まで）</summary>
        Public Const InsertDate As String = "insert_date"
        ''' <summary>更新日（時分秒まで）</summary>
        Public Const UpdateDate As String = "update_date"
    End Structure
    ''' <summary>
    ''' L_名称時間テーブル
    ''' </summary>
    Friend Structure KjKoujiHEditFieldName
        ''' <summary>消費税額（円）</summary>
        Public Const ShohiZeiE As String = "shohi_zei_e"
        ''' <summary>作成日</summary>
        Public Const SakuseiYmd As String = "sakusei_ymd"
        ''' <summary>地区</summary>
        Public Const TikuName As String = "tiku_name"
        ''' <summary>発注機関</summary>
        Public Const HatyuName As String = "hatyu_name"
        ''' <summary>区分</summary>
        Public Const KuraiName As String = "kurai_name"
        ''' <summary>地区補正名称</summary>
        Public Const TikuHoseiName As String = "tiku_hosei_name"
        ''' <summary>工事種別名称</summary>
        Public Const KousyuName As String = "kousyu_name"


        ''' <summary>イメージアップ名称</summary>
        Public Const ImageUpName As String = "image_up_name"
        ''' <summary>適用開始日（見積単価）</summary>
        Public Const JTanTekYmd As String = "j_tan_tek_ymd"
        ''' <summary>適用開始日（見積外労務費）</summary>
        Public Const JKakKanYmd As String = "j_kak_kan_ymd"
        ''' <summary>保証種別名称</summary>
        Public Const HosyouName As String = "hosyou_name"
        ''' <summary>変更名称</summary>
        Public Const HenkouName As String = "henkou_name"
        ''' <summary>都道府県コード</summary>
        Public Const PrefecturesCode As String = "prefectures_code"
        ''' <summary>海上起点</summary>
        Public Const SeaCorrectionName As String = "kaijyohosei_name"
        ''' <summary>週</summary>
        Public Const WeekCorrectionName As String = "weekcorrection_name"
        ''' <summary>ＩＣＴフラグ</summary>
        Public Const IctFlagName As String = "ictflag_name"


    End Structure

    ''' <summary>
    ''' L_工事内訳_E_工事（件名テーブル名）
    ''' </summary>
    Friend Structure KjSekouchiwakeEdit
        ''' <summary>契約ID</summary>
        Public Const ContractId As String = "contract_id"
        ''' <summary>工事区分</summary>
        Public Const WorkKbn As String = "work_kbn"
        ''' <summary>種別番号</summary>
        Public Const TypeNbr As String = "type_nbr"
        ''' <summary>工事番号</summary>
        Public Const KoujiNbr As String = "kouji_nbr"
        ''' <summary>発注機関コード</summary>
        Public Const Hatyu As String = "hatyu"
        ''' <summary>内訳ID</summary>
        Public Const UchiwakeId As String = "uchiwake_id"
        ''' <summary>共通コード</summary>
        Public Const CommonCode As String = "common_code"
        ''' <summary>共通コードマスター区分</summary>
        Public Const CommonCodeMasterKbn As String = "common_code_master_kbn"
        ''' <summary>ローカルコード</summary>
        Public Const LocalCode As String = "local_code"
        ''' <summary>内訳番号</summary>
        Public Const UchiwakeNbr As String = "uchiwake_nbr"
        ''' <summary>明細名称</summary>
        Public Const Meisyo As String = "meisyo"
        ''' <summary>規格</summary>
        Public Const Kikaku As String = "kikaku"
        ''' <summary>摘要</summary>
        Public Const Tekiyo As String = "tekiyo"
        ''' <summary>
        ''' KjSekouchiwakeDEdit has a kingaku column but nothing named meisai_goukei_kingaku, so
        ''' this column name exists only in this structure.
        ''' </summary>
        Public Const MeisaiGoukeiKingaku As String = "meisai_goukei_kingaku"
        ''' <summary>数量</summary>
        Public Const Suryo As String = "suryo"
        ''' <summary>単価</summary>
        Public Const Tanka As String = "tanka"
        ''' <summary>単位コード</summary>
        Public Const TaniCode As String = "tani_code"
        ''' <summary>単位名称</summary>
        Public Const TaniName As String = "tani_name"
        ''' <summary>地区コード</summary>
        Public Const TikuCode As String = "tiku_code"
        ''' <summary>適用開始日（単価）</summary>
        Public Const TanTekYmd As String = "tan_tek_ymd"
        ''' <summary>適用開始日（職種）</summary>
        Public Const TanTekYmd2 As String = "tan_tek_ymd2"
        ''' <summary>単価率</summary>
        Public Const TankaRitsu As String = "tanka_ritsu"
        ''' <summary>労務</summary>
        Public Const Roumu As String = "roumu"
        ''' <summary>機械構成費</summary>
        Public Const KikaiKouseihi As String = "kikai_kouseihi"
        ''' <summary>労務構成費</summary>
        Public Const RoumuKouseihi As String = "roumu_kouseihi"
        ''' <summary>資材構成費</summary>
        Public Const ZairyoKouseihi As String = "zairyo_kouseihi"
        ''' <summary>市場単価構成費</summary>
        Public Const ShijyotankaKouseihi As String = "shijyotanka_kouseihi"
        ''' <summary>標準単価</summary>
        Public Const HyojyunTanka As String = "hyojyun_tanka"
        ''' <summary>備考</summary>
        Public Const Biko As String = "biko"
        ''' <summary>日当振替分作業量</summary>
        Public Const HiatariSekoryo As String = "hiatari_sekoryo"
        ''' <summary>丸め区分</summary>
        Public Const MarumeCode As String = "marume_code"
        ''' <summary>対話選択条件</summary>
        Public Const TaiwaSentakuJyoken As String = "taiwa_sentaku_jyoken"
        ''' <summary>対話選択条件名称</summary>
        Public Const TaiwaSentakuJyokenMeisyo As String = "taiwa_sentaku_jyoken_meisyo"
        ''' <summary>対話組合せ</summary>
        Public Const TaiwaKumiawase As String = "taiwa_kumiawase"
        ''' <summary>単価算出文字列</summary>
        Public Const TankaSanshutsuMojiretsu As String = "tanka_sanshutsu_mojiretsu"
        ''' <summary>部課年度</summary>
        Public Const BugakariNendo As String = "bugakari_nendo"
        ''' <summary>東京単価フラグ</summary>
        Public Const TokyoTankaFlag As String = "tokyo_tanka_flag"
        ''' <summary>費用種別</summary>
        Public Const HiyoShubetsu As String = "hiyo_shubetsu"
        ''' <summary>区分</summary>
        Public Const Kurai As String = "kurai"
    End Structure

    ''' <summary>
    ''' 連携項目名称
    ''' </summary>
    Friend Structure GappeiHimoku
        ''' <summary>
        ''' Values are display texts, and several repeat across groups. "処分費" is both
        ''' DisposalCostEtc and OtherSyobunHi; "経費対象外" is ExcludedFromExpenses, JigyoKeihiGai and
        ''' OtherKeihiTaisyoGai; "支給品費" is SuppliesCosts, JigyoSikyuHinHi and OtherSikyu. A text
        ''' match alone cannot show which group a row belongs to.
        ''' </summary>
        Public Const AreaName As String = "地区名"
        Public Const KousyuName As String = "工種名"
        Public Const AreaHosei As String = "地区補正"
        ''' <summary>
        ''' This ImageUp is a String constant. Inside DocumentPrintDefinition a bare ImageUp can
        ''' also mean the nested ImageUp structure, so use the qualified name GappeiHimoku.ImageUp.
        ''' Its text differs from ImageUpForWarterAndSewage, which gives the label "イメージアップ".
        ''' </summary>
        Public Const ImageUp As String = "現場環境改善費"
        Public Const ImageUpForWarterAndSewage As String = "イメージアップ"
        ''' <summary>
        ''' ChokuGroup ("直接工事費") and AllChoku ("全体直工費") are different texts. ChokuGroup's text also
        ''' equals MitsumoriItemName.DirectCosts and ReportMessage.ChokuKouHi.
        ''' </summary>
        Public Const ChokuGroup As String = "直接工事費"
        Public Const AllChoku As String = "全体直工費"
        Public Const DisposalCostEtc As String = "処分費"
        Public Const CommonTemporaryCostExempt As String = "共通仮設費対象外"
        Public Const CommonTemporaryConstructionFieldManagementFeeExempt As String = "共通仮設・現場管理費対象外"
        Public Const FieldManagementGenenalManagementCostsNotCovered As String = "現場管理費・一般管理費対象外"
        Public Const ExcludedFromExpenses As String = "経費対象外"
        Public Const PipeMaterialsCosts As String = "管材費"
        Public Const FreeLoanMachineValuation As String = "無償貸付機械評価額"
        Public Const SuppliesCosts As String = "支給品費"
        ''' <summary>
        ''' This label uses half-width katakana "ｹｰﾌﾞﾙ" and ASCII parentheses, whereas KeihiList's
        ''' label for "10" uses full-width "（桁等・光ケーブル購入費）". The two strings never compare equal.
        ''' </summary>
        Public Const SuppliesCosts_PurchaseCostsSuchAsFigures As String = "支給品費(桁等購入費・光ｹｰﾌﾞﾙ)"
        ''' <summary>
        ''' Here the parentheses are ASCII, while KeihiList's "11" label "支給品費（管材費）" uses full-width
        ''' parentheses. The texts are therefore different strings.
        ''' </summary>
        Public Const SuppliesCosts_Kanzai As String = "支給品費(管材費)"
        ''' <summary>
        ''' Holds the group heading text for the stacked common temporary costs. Its counterpart for
        ''' the whole report title is ReportMessage.CommonTempTumiageReport, "共通仮設費積上分内訳書".
        ''' </summary>
        Public Const KyotuKasetuHiTumiageGroup As String = "共通仮設費積上分"
        ''' <summary>
        ''' The group heading and the total differ only by the trailing "計" in
        ''' JigyoSonsituBousiSisetuHi. An equality test must use the exact constant.
        ''' </summary>
        Public Const JigyoSonsituBousiSisetuHiGroup As String = "事業損失防止施設費"
        Public Const JigyoSonsituBousiSisetuHi As String = "事業損失防止施設費計"
        ''' <summary>
        ''' JigyoKyotoGenGai and OtherKyotoGenGai share the text "共通・現場対象外". JigyoGenIppanGai's text
        ''' equals MitsumoriItemName.SiteOrGeneralEx.
        ''' </summary>
        Public Const JigyoGenIppanGai As String = "現場・一般対象外"
        Public Const JigyoKyotoGenGai As String = "共通・現場対象外"

        Public Const JigyoIppanGai As String = "一般管理費対象外"
        Public Const JigyoKeihiGai As String = "経費対象外"
        Public Const JigyoSikyuHinHi As String = "支給品費"
        ''' <summary>
        ''' OtherGroup is the heading and Other is the total, and the two texts differ in their
        ''' ending. Both describe the same range of expense items that Himoku maps to
        ''' HimokuCode.AllF.
        ''' </summary>
        Public Const OtherGroup As String = "その他（運搬費～現場環境改善費）"
        Public Const Other As String = "運搬費～現場環境改善費計"
        Public Const OtherSyobunHi As String = "処分費"
        Public Const OtherGenbaKanrihiTaisyoGai As String = "現場管理費対象外"
        Public Const OtherKyotoGenGai As String = "共通・現場対象外"
        Public Const OtherIppanKanrihiTaisyoGai As String = "一般理費対象外"
        Public Const OtherKeihiTaisyoGai As String = "経費対象外"
        Public Const OtherSikyu As String = "支給品費"
        ''' <summary>
        ''' "一括計上価格" and "業務委託料" also appear in ReportMessage, MitsumoriItemName and
        ''' UchiwakeItemName. The same text therefore reaches a report through several constants.
        ''' </summary>
        Public Const OtherIkkatuKeijyoPrice As String = "一括計上価格"
        Public Const OtherGyomuItakuRyo As String = "業務委託料"
    End Structure

    ''' <summary>
    ''' 索引構造用引数列挙体
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum ArgIndex
        ''' <summary>契約ID</summary>
        ContractId
        ''' <summary>工事区分</summary>
        WorkKubun
        ''' <summary>種別番号</summary>
        TypeNumber
        ''' <summary>工事番号</summary>
        WorkNumber
        ''' <summary>帳票ID</summary>
        DocumentId
        ''' <summary>内訳書ID</summary>
        BreakDownId
        ''' <summary>最小項目数</summary>
        MinimumNumber = 4
    End Enum

    ''' <summary>
    ''' 内訳明細データフラグ
    ''' </summary>
    Friend Enum BreakdownDetailDataFlags
        ''' <summary>なし</summary>
        No = 0
        ''' <summary>あり</summary>
        Yes = 1
    End Enum


    ''' <summary>
    ''' 直接工事層フラグ
    ''' </summary>
    Friend Enum ChangeTableOfCommon
        ''' <summary>見積書</summary>
        EstimateSheet
        ''' <summary>直接工事費</summary>
        DirectConstructionCosts
        ''' <summary>共通仮設費</summary>
        CommonTemporaryConstructionCosts
        ''' <summary>資材</summary>
        Material
        ''' <summary>労務</summary>
        Labor
        ''' <summary>機械</summary>
        Machine
        ''' <summary>市場</summary>
        Market
        ''' <summary>支給</summary>
        Supply
        ''' <summary>内訳書明細(一括)</summary>
        DetailSheet
    End Enum

    ''' <summary>
    ''' Areaコンボボックスリスト用定義
    ''' </summary>
    ''' <remarks></remarks>
    Public Class AreaList
        ''' <summary>
        ''' Declared as an instance field with a New initializer, so each New AreaList() builds its
        ''' own Dictionary, and changes made through one instance are not seen by another. Keys use
        ''' the default ordinal, case-sensitive comparer, so "3" or " 03" misses "03". The
        ''' collection initializer throws ArgumentException during construction if a key is listed
        ''' twice.
        ''' </summary>
        Public Area As New Dictionary(Of String, String) From {
                {"00", "合計"},
                {"01", "１工区"},
                {"02", "２工区"},
                {"03", "３工区"},
                {"04", "４工区"},
                {"05", "５工区"},
                {"06", "６工区"},
                {"07", "７工区"},
                {"08", "８工区"},
                {"09", "９工区"},
                {"10", "１０工区"}
              }
    End Class

    ''' <summary>
    ''' 経費コンボボックスリスト用定義
    ''' </summary>
    ''' <remarks></remarks>
    Public Class KeihiList
        ''' <summary>
        ''' Keys match the first block of KeihiCode, "00" to "15". Dictionary does not promise an
        ''' enumeration order, so a combo box filled by iterating it should not depend on this
        ''' listing order. The "07" label uses a half-width "･", which is a different string from
        ''' MitsumoriItemName's "現場管理・一般管理費対象外".
        ''' </summary>
        Public Keihi As New Dictionary(Of String, String) From {
                {"00", "合計"},
                {"01", "標準"},
                {"02", "処分費等"},
                {"03", "共通仮設費対象外"},
                {"04", "共通仮設・現場管理費対象外"},
                {"05", "経費対象外"},
                {"06", "管材費"},
                {"07", "現場管理･一般管理費対象外"},
                {"08", "無償貸付機械評価額"},
                {"09", "支給品費"},
                {"10", "支給品費（桁等・光ケーブル購入費）"},
                {"11", "支給品費（管材費）"},
                {"12", "現場発生品"},
                {"13", "現場管理費対象外"},
                {"14", "一括計上価格"},
                {"15", "支給品費（特殊）"}
              }
    End Class
    ''' <summary>
    ''' 積算法 積算項目コンボボックスリスト用定義
    ''' </summary>
    ''' <remarks></remarks>
    Public Class CalcKeihiList
        ''' <summary>
        ''' Keys are the unpadded CalcKeihiCode values "1" to "8" and "11". Nothing is stored under
        ''' "9" or "10", and a two-digit KeihiCode such as "01" finds nothing here. Like the other
        ''' list classes, each instance owns a separate dictionary.
        ''' </summary>
        Public CalcKeihi As New Dictionary(Of String, String) From {
                {"1", "標準"},
                {"2", "処分費"},
                {"3", "共通仮設費対象外"},
                {"4", "現場環境改善費対象外"},
                {"5", "現場管理費対象外"},
                {"6", "一般管理費対象外"},
                {"7", "管材費"},
                {"8", "工種に金額を加算しない"},
                {"11", "計"}
              }
    End Class

    ''' <summary>
    ''' 標準単価表示設定 機械マスタ項目物理名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure MachineMasterFieldName
        ''' <summary> ID </summary>
        Public Const Id As String = "id"
        ''' <summary> 参照用ID </summary>
        Public Const IdTreeData As String = "id_treedata"
        ''' <summary> 共通コード </summary>
        Public Const CommonCode As String = "common_code"
        ''' <summary> 大分類 </summary>
        Public Const BigClassification As String = "big_classification"
        ''' <summary> 中分類 </summary>
        Public Const MiddleClassification As String = "middle_classification"
        ''' <summary> 小分類 </summary>
        Public Const SmallClassification As String = "small_classification"
        ''' <summary> 細目分類１ </summary>
        Public Const SubClassification As String = "sub_classification"
        ''' <summary> 細目分類２ </summary>
        Public Const DetailClassification As String = "detail_classification"
        ''' <summary> 本体・付属区分 </summary>
        Public Const BodyAccessoriesDivision As String = "body_accessories_division"
        ''' <summary> 公開頁 </summary>
        Public Const PublicationPage As String = "publication_page"
        ''' <summary> 機械名称 </summary>
        Public Const MachineName As String = "machine_name"
        ''' <summary> 機械規格 </summary>
        Public Const MachineStandard As String = "machine_standard"
        ''' <summary> 複線名称区分 </summary>
        Public Const MultiLineFlag As String = "multi_line_flag"
        ''' <summary> 連番</summary>
        Public Const ConsecutiveNumber As String = "consecutive_number"
        ''' <summary>複線名称</summary>
        Public Const MultiLineName As String = "multi_line_name"
        ''' <summary> 単位出力量質量 </summary>
        Public Const UnitPowerOutputMass As String = "unit_power_output_mass"
        ''' <summary>予備1</summary>
        Public Const Reserve1 As String = "reserve1"
        ''' <summary>機械質量（t）</summary>
        Public Const MachineMass As String = "machine_mass"
        ''' <summary>基礎価格</summary>
        Public Const BasePrice As String = "base_price"
        ''' <summary>標準使用年数</summary>
        Public Const StandardUseYers As String = "standard_use_yers"
        ''' <summary>標準一日運転時間</summary>
        Public Const StandardRunningTime As String = "standard_running_time"
        ''' <summary>標準一年運転日数</summary>
        Public Const StandardRunningDays As String = "standard_running_days"
        ''' <summary>標準一年共通日数</summary>
        Public Const StandardCommonUseDays As String = "standard_common_use_days"
        ''' <summary>維持修理比率</summary>
        Public Const MaintenanceRepairRatio As String = "maintenance_repair_ratio"
        ''' <summary>定期的修理比率</summary>
        Public Const RatioPeriodicMaintenance As String = "ratio_periodic_maintenance"
        ''' <summary>臨時的修理比率</summary>
        Public Const RatioSpotRepair As String = "ratio_spot_repair"
        ''' <summary>管理費率</summary>
        Public Const ControlCostRate As String = "control_cost_rate"
        ''' <summary>供用中率</summary>
        Public Const SurvivalRate As String = "survival_rate"
        ''' <summary>損料率区分</summary>
        Public Const RentalFeeRateFlag As String = "rental_fee_rate_flag"
        ''' <summary>機材分類区分</summary>
        Public Const MachineDivisionFlag As String = "machine_division_flag"
        ''' <summary>運転経費率</summary>
        Public Const RunningFeeRate As String = "running_fee_rate"
        ''' <summary>運転経費額</summary>
        Public Const RunningFeeDate As String = "running_fee_date"
        ''' <summary>共通経費率</summary>
        Public Const CommonUseFeeRate As String = "common_use_fee_rate"
        ''' <summary>共通使用経費額</summary>
        Public Const CommonUseFee As String = "common_use_fee"
        ''' <summary>運転相当経費率</summary>
        Public Const RunningEquivalentRateFee As String = "running_equivalent_rate_fee"
        ''' <summary>運転相当経費額</summary>
        Public Const RunningEquivalentFee As String = "running_equivalent_fee"
        ''' <summary>共通使用相当経費率</summary>
        Public Const ComUseEquivalentFeeRate As String = "com_use_equivalent_fee_rate"
        ''' <summary>共通使用相当経費額</summary>
        Public Const ComUseEquivalentFee As String = "com_use_equivalent_fee"
        ''' <summary>運転補償費率</summary>
        Public Const RunningSpotRepair As String = "running_spot_repair"
        ''' <summary>予備2</summary>
        Public Const Reserve2 As String = "reserve2"
        ''' <summary>一日当たり運転時間</summary>
        Public Const RunningTimePerDay As String = "running_time_per_day"
        ''' <summary>一日当たり共通時間</summary>
        Public Const CommonUseTimePerDay As String = "common_use_time_per_day"
        ''' <summary>燃料消費率</summary>
        Public Const FuelConsumptionRate As String = "fuel_consumption_rate"
        ''' <summary>燃料消費量区分</summary>
        Public Const FuelDivision As String = "fuel_division"
        ''' <summary>燃料消費率</summary>
        Public Const FuelConsumption As String = "fuel_consumption"
        ''' <summary>予備3</summary>
        Public Const Reserve3 As String = "reserve3"
        ''' <summary>特定報告</summary>
        Public Const SpecialReport As String = "special_report"
        ''' <summary>単価適用開始年月日</summary>
        Public Const TanTekYmd As String = "tan_tek_ymd"

    End Structure

    ''' <summary>
    ''' 標準単価表示設定 資材マスタ項目物理名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure MaMaterial
        ''' <summary> ID </summary>
        Public Const Id As String = "id"
        ''' <summary> 参照用ID </summary>
        Public Const IdTreedata As String = "id_treedata"
        ''' <summary> 元データID </summary>
        Public Const IdOrderSource As String = "id_order_source"
        ''' <summary> ソート順 </summary>
        Public Const SortOrder As String = "sort_order"
        ''' <summary> 地方公共団体コード </summary>
        Public Const LocalGovernmentCode As String = "local_government_code"
        ''' <summary> 共通コード </summary>
        Public Const CommonCode As String = "common_code"
        ''' <summary> 資材名称 </summary>
        Public Const MaterialName As String = "material_name"
        ''' <summary> 規格 </summary>
        Public Const Standard As String = "standard"
        ''' <summary> 備考 </summary>
        Public Const Remark As String = "remark"
        ''' <summary> 入力用単価 </summary>
        Public Const InputUnitPrice As String = "input_unit_price"
        ''' <summary> ERA単価 </summary>
        Public Const EraUnitPrice As String = "era_unit_price"
        ''' <summary> ICCP単価 </summary>
        Public Const IccpUnitPrice As String = "iccp_unit_price"

        ''' <summary> ERA掲載情報 </summary>
        Public Const EraPublicationInformation As String = "era_publication_information"
        ''' <summary> ICCP掲載情報 </summary>
        Public Const IccpPublicationInformation As String = "iccp_publication_information"
        ''' <summary> 登録時エラー区分 </summary>
        Public Const EntryErrorFlag As String = "entry_error_flag"
        ''' <summary> ERA誌コード </summary>
        Public Const EraJournalCode As String = "era_journal_code"
        ''' <summary> ERA分類コード１ </summary>
        Public Const EraClassificationCode1 As String = "era_classification_code1"
        ''' <summary> ERA分類コード２ </summary>
        Public Const EraClassificationCode2 As String = "era_classification_code2"
        ''' <summary> ERAリストコード </summary>
        Public Const EraListCode As String = "era_list_code"
        ''' <summary> ERA資材コード </summary>
        Public Const EraMaterialCode As String = "era_material_code"
        ''' <summary> ERA単位名称 </summary>
        Public Const EraUnitName As String = "era_unit_name"

    End Structure

    ''' <summary>
    ''' 標準単価表示設定 資材単価マスタ項目物理名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure MaMaterialUnitPrice
        ''' <summary> ID </summary>
        Public Const Id As String = "id"
        ''' <summary> 資材ID </summary>
        Public Const IdMaterial As String = "id_material"
        ''' <summary> 地区ID </summary>
        Public Const IdArea As String = "id_area"
        ''' <summary> 適用開始年月日 </summary>
        Public Const ApplyDateStart As String = "apply_date_start"
        ''' <summary> 適用終了年月日 </summary>
        Public Const ApplyDateEnd As String = "apply_date_end"
        ''' <summary> 単価 </summary>
        Public Const UnitPrice As String = "unit_price"
        ''' <summary> ERA単価 </summary>
        Public Const EraUnitPrice As String = "era_unit_price"
        ''' <summary> ICCP単価 </summary>
        Public Const IccpUnitPrice As String = "iccp_unit_price"
        ''' <summary> ERA掲載情報 </summary>
        Public Const EraPublicationInformation As String = "era_publication_information"
        ''' <summary> ICCP掲載情報 </summary>
        Public Const IccpPublicationInformation As String = "iccp_publication_information"
    End Structure

    ''' <summary>
    ''' IDKey
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure IdentityId
        ''' <summary>
        ''' Single-character codes declared in ascending order from "0" to "4". Because they are
        ''' strings, comparing them with an Integer requires a conversion on one side; CStr(2)
        ''' equals SiteManagementCostsRate.
        ''' </summary>
        Public Const DisposalCost As String = "0"
        Public Const CommonTempCostsRate As String = "1"
        Public Const SiteManagementCostsRate As String = "2"
        Public Const GeneralExpensesRate As String = "3"
        ''' <summary>
        ''' "4" is the highest code. Code that loops over the rate kinds by number runs 0 to 4 and
        ''' must convert each number to text before comparing it with these constants.
        ''' </summary>
        Public Const ImageUpRate As String = "4"
    End Structure


    ''' <summary>
    ''' 連携拡張用数式項目名（未登録）
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure SanteiKonkyoField
        ''' <summary>
        ''' Values equal their identifiers. The fields form three groups, and each group ends with a
        ''' CalcValueN and CalcFomulaN pair. The first group also has Title, Taisyogaku1 and Tani1
        ''' and owns Himoku1 and Himoku2 with their V variants.
        ''' </summary>
        Public Const Title As String = "Title"
        Public Const Taisyogaku1 As String = "Taisyogaku1"
        Public Const Tani1 As String = "Tani1"
        Public Const Himoku1 As String = "Himoku1"
        Public Const Himoku2 As String = "Himoku2"
        Public Const HimokuV1 As String = "HimokuV1"
        Public Const HimokuV2 As String = "HimokuV2"
        Public Const CalcValue1 As String = "CalcValue1"
        Public Const CalcFomula1 As String = "CalcFomula1"
        ''' <summary>
        ''' Taisyogaku2 and Tani2 open the second group. The third group, from Himoku6 on, has no
        ''' Taisyogaku3 or Tani3.
        ''' </summary>
        Public Const Taisyogaku2 As String = "Taisyogaku2"
        Public Const Tani2 As String = "Tani2"
        ''' <summary>
        ''' Himoku numbering continues across groups instead of restarting, so the second group
        ''' holds Himoku3 to Himoku5 and the third holds Himoku6 and Himoku7. Each HimokuVn pairs
        ''' with the Himokun of the same number.
        ''' </summary>
        Public Const Himoku3 As String = "Himoku3"
        Public Const Himoku4 As String = "Himoku4"
        Public Const Himoku5 As String = "Himoku5"
        Public Const HimokuV3 As String = "HimokuV3"
        Public Const HimokuV4 As String = "HimokuV4"
        Public Const HimokuV5 As String = "HimokuV5"
        Public Const CalcValue2 As String = "CalcValue2"
        Public Const CalcFomula2 As String = "CalcFomula2"
        ''' <summary>
        ''' These Himoku fields are text field names and are unrelated to the HimokuCode expense
        ''' codes, despite the shared word.
        ''' </summary>
        Public Const Himoku6 As String = "Himoku6"
        Public Const Himoku7 As String = "Himoku7"
        Public Const HimokuV6 As String = "HimokuV6"
        Public Const HimokuV7 As String = "HimokuV7"
        ''' <summary>
        ''' CalcValue3 and CalcFomula3 close the third group. The value and formula fields are
        ''' numbered per group (1 to 3), while Himoku fields are numbered across groups (1 to 7).
        ''' </summary>
        Public Const CalcValue3 As String = "CalcValue3"
        Public Const CalcFomula3 As String = "CalcFomula3"
    End Structure

    ''' <summary>
    ''' 標準単価表示設定 施工PMマスタ項目物理名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure MaConstructionPackage

        ''' <summary> ID </summary>
        Public Const Id As String = "id"
        ''' <summary> 施工パッケージ番号 </summary>
        Public Const ConstructionPackageNumber As String = "construction_package_number"
        ''' <summary> 施工パッケージ名称 </summary>
        Public Const ConstructionPackageName As String = "construction_package_name"
        ''' <summary> 積算単位 </summary>
        Public Const EstimateUnit As String = "estimate_unit"
        ''' <summary> 対象年 </summary>
        Public Const TargetYear As String = "target_year"
        ''' <summary> 共通コード </summary>
        Public Const CommonCode As String = "common_code"
        ''' <summary> 地方公共団体コード</summary>
        Public Const LocalGvCodeKagoshima As String = "local_gv_code_kagoshima"
        ''' <summary> 条件数 </summary>
        Public Const ConditionCount As String = "condition_count"
        ''' <summary> 数（単価データ条件拡張用） </summary>
        Public Const ConditionCountExtension As String = "condition_count_extension"
        ''' <summary> 構成数 </summary>
        Public Const ConfiguratoinCount As String = "configuratoin_count"
    End Structure

    ''' <summary>
    ''' 標準単価表示設定 施工パッケージ構成マスタ項目物理名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure MaConstructionPackageConfig


        ''' <summary> ID </summary>
        Public Const Id As String = "id"
        ''' <summary> 施工パッケージID </summary>
        Public Const IdConstructionPackage As String = "id_construction_package"
        ''' <summary> 施工PMID（前年度）</summary>
        Public Const IdPackageYearBefore As String = "id_package_year_before"
        ''' <summary> 施工PMID（Excel） </summary>
        Public Const IdPackageExcel As String = "id_package_excel"
        ''' <summary> 標準単価 </summary>
        Public Const StandardUnitprice As String = "standard_unitprice"
        ''' <summary> 分配比率(機械) </summary>
        Public Const DistributionRatioMachine As String = "distribution_ratio_machine"
        ''' <summary> 機械ID01 </summary>
        Public Const Machine1 As String = "machine_1"
        ''' <summary> 機械ID02 </summary>
        Public Const Machine2 As String = "machine_2"
        ''' <summary> 機械ID03 </summary>
        Public Const Machine3 As String = "machine_3"
        ''' <summary> 分配比率(労務) </summary>
        Public Const DistributionRatioLabor As String = "distribution_ratio_labor"
        ''' <summary> 労務ID01 </summary>
        Public Const Labor1 As String = "labor_1"
        ''' <summary> 労務ID02 </summary>
        Public Const Labor2 As String = "labor_2"
        ''' <summary> 労務ID03 </summary>
        Public Const Labor3 As String = "labor_3"
        ''' <summary> 労務ID04 </summary>
        Public Const labor4 As String = "labor_4"
        ''' <summary> 分配比率(資材) </summary>
        Public Const DistributionRatioMaterial As String = "distribution_ratio_material"
        ''' <summary> 資材ID01 </summary>
        Public Const Material1 As String = "material_1"
        ''' <summary> 資材ID02 </summary>
        Public Const Material2 As String = "material_2"
        ''' <summary> 資材ID03 </summary>
        Public Const Material3 As String = "material_3"
        ''' <summary> 資材ID04 </summary>
        Public Const Material4 As String = "material_4"
        ''' <summary> 分配比率(市場単価)</summary>
        Public Const DistributionRatioMarket As String = "distribution_ratio_market"

        ''' <summary> 機械名称1 </summary>
        Public Const MachineName1 As String = "machine_name_1"
        ''' <summary> 機械原価入力用フラグ1 </summary>
        Public Const MachineName1CostFlag As String = "machine_name_1_cost_flag"
        ''' <summary> 機械名称2 </summary>
        Public Const MachineName2 As String = "machine_name_2"
        ''' <summary> 機械原価入力用フラグ2 </summary>
        Public Const MachineName2CostFlag As String = "machine_name_2_cost_flag"
        ''' <summary> 機械名称3 </summary>
        Public Const MachineName3 As String = "machine_name_3"
        ''' <summary> 機械原価入力用フラグ3 </summary>
        Public Const MachineName3CostFlag As String = "machine_name_3_cost_flag"

        ''' <summary> 労務名称1 </summary>
        Public Const LaborName1 As String = "labor_name_1"
        ''' <summary> 労務名称2 </summary>
        Public Const LaborName2 As String = "labor_name_2"
        ''' <summary> 労務名称3 </summary>
        Public Const LaborName3 As String = "labor_name_3"
        ''' <summary> 労務名称4 </summary>
        Public Const LaborName4 As String = "labor_name_4"

        ''' <summary> 資材名称1 </summary>
        Public Const MaterialName1 As String = "material_name_1"
        ''' <summary> 資材名称2 </summary>
        Public Const MaterialName2 As String = "material_name_2"
        ''' <summary> 資材名称3 </summary>
        Public Const MaterialName3 As String = "material_name_3"
        ''' <summary> 資材名称4 </summary>
        Public Const MaterialName4 As String = "material_name_4"
        ''' <summary> 市場単価名称 </summary>
        Public Const MarketName As String = "market_name"
        ''' <summary> 備考（数式アプリで入力できる「設定区分」でいうところの「設定値」）</summary>
        Public Const Remark As String = "remark"


        ''' <summary> 条件区分1 </summary>
        Public Const Condition1 As String = "condition_1"
        ''' <summary> 条件区分2 </summary>
        Public Const Condition2 As String = "condition_2"
        ''' <summary> 条件区分3 </summary>
        Public Const Condition3 As String = "condition_3"
        ''' <summary> 条件区分4 </summary>
        Public Const Condition4 As String = "condition_4"
        ''' <summary> 条件区分5</summary>
        Public Const Condition5 As String = "condition_5"
        ''' <summary> 条件区分6 </summary>
        Public Const Condition6 As String = "condition_6"
        ''' <summary> 条件区分7 </summary>
        Public Const Condition7 As String = "condition_7"
        ''' <summary> 条件区分8 </summary>
        Public Const Condition8 As String = "condition_8"
        ''' <summary> 条件区分9 </summary>
        Public Const Condition9 As String = "condition_9"
        ''' <summary> 条件区分10 </summary>
        Public Const Condition10 As String = "condition_10"

        ''' <summary> 条件区分11 </summary>
        Public Const Condition11 As String = "condition_11"
        ''' <summary> 条件区分12 </summary>
        Public Const Condition12 As String = "condition_12"
        ''' <summary> 条件区分13 </summary>
        Public Const Condition13 As String = "condition_13"
        ''' <summary> 条件区分14 </summary>
        Public Const Condition14 As String = "condition_14"
        ''' <summary> 条件区分15 </summary>
        Public Const Condition15 As String = "condition_15"
        ''' <summary> 条件区分16 </summary>
        Public Const Condition16 As String = "condition_16"
        ''' <summary> 条件区分17 </summary>
        Public Const Condition17 As String = "condition_17"
        ''' <summary> 条件区分18両山条件（上山）（削除予定）</summary>
        Public Const Condition18 As String = "condition_18"
        ''' <summary> 条件区分19 両山条件（砂防）（削除予定）</summary>
        Public Const Condition19 As String = "condition_19"
        ''' <summary> 条件区分20 </summary>
        Public Const Condition20 As String = "condition_20"
        '対話区分１/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition1 As String = "talks_condition_1"

        '対話区分2/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition2 As String = "talks_condition_2"

        '対話区分3/数式アプリの場合はIDとする/運用で使う
        Public Const TalksCondition3 As String = "talks_condition_3"

        '対話区分4/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition4 As String = "talks_condition_4"

        '対話区分5/数式アプリの場合は名称を設定する/運用で使う
        Public Const TalksCondition5 As String = "talks_condition_5"

        '対話区分6/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition6 As String = "talks_condition_6"

        '対話区分7/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition7 As String = "talks_condition_7"

        '対話区分8/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition8 As String = "talks_condition_8"

        '対話区分9/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition9 As String = "talks_condition_9"

        '対話区分10/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition10 As String = "talks_condition_10"

        '対話区分11/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition11 As String = "talks_condition_11"

        '対話区分12/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition12 As String = "talks_condition_12"

        '対話区分13/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition13 As String = "talks_condition_13"

        '対話区分14/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition14 As String = "talks_condition_14"

        '対話区分15/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition15 As String = "talks_condition_15"

        '対話区分16/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition16 As String = "talks_condition_16"

        '対話区分17/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition17 As String = "talks_condition_17"

        '対話区分18/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition18 As String = "talks_condition_18"

        '対話区分19/数式アプリの場合は予備を設定する/運用で使わないようにする
        Public Const TalksCondition19 As String = "talks_condition_19"

        '対話区分20/常に”対話対象データ区分”を設定する/運用で使う
        Public Const TalksCondition20 As String = "talks_condition_20"

    End Structure

    ''' <summary>
    ''' 東京単価表示設定 施工パッケージ構成マスタ項目物理名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure MaConstructionPackageTokyo

        ''' <summary> ID </summary>
        Public Const Id As String = "id"
        ''' <summary> 年度 </summary>
        Public Const TargetYears As String = "target_years"
        ''' <summary> 連番 </summary>
        Public Const ConsecutiveNumber As String = "consecutive_number"
        ''' <summary> 区分 </summary>
        Public Const Division As String = "division"
        ''' <summary> 共通コード </summary>
        Public Const CommonCode As String = "common_code"
        ''' <summary> 規格名称 </summary>
        Public Const NameStarndard As String = "name_starndard"
        ''' <summary> 構成単位名称 </summary>
        Public Const PackageConfigUnitName As String = "package_config_unit_name"
        ''' <summary> 単位 </summary>
        Public Const Unit As String = "unit"
        ''' <summary> 単価（ＥＲＡ）</summary>
        Public Const PriceEra As String = "price_era"
        ''' <summary> 単価（ＩＣＣＰ） </summary>
        Public Const PriceIccop As String = "price_iccop"
        ''' <summary> 単価（国交省公示単価） </summary>
        Public Const PriceMlit As String = "price_mlit"
        ''' <summary> 有効桁数 </summary>
        Public Const EffectiveDigit As String = "effective_digit"
    End Structure

    ''' <summary>
    ''' 工種マスタ
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure MaKousyu
        ''' <summary> データ区分</summary>
        Public Const DataKbn As String = "data_kbn"
        ''' <summary> 工種コード</summary>
        Public Const KousyuNbr As String = "kousyu_nbr"
        ''' <summary> 工種名称</summary>
        Public Const KousyuName As String = "kousyu_name"
        ''' <summary> 名称（よみ）</summary>
        Public Const KousyuYomi As String = "kousyu_yomi"
    End Structure

    ''' <summary>
    ''' 施工パッケージ
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure ConstPackage
        ''' <summary>施工パッケージ</summary>
        Public Const SekouNo As String = "SekouNo"
        ''' <summary>
        ''' Values equal their identifiers except SentakuJyoken to SentakuJyoken3, whose strings
        ''' read "SentakuJoken". A lookup uses the string, so search for "SentakuJoken" when tracing
        ''' those fields.
        ''' </summary>
        Public Const PacNo As String = "PacNo"
        ''' <summary>
        ''' The same concept uses different strings in UnitPriceField: Hacchu here against "Hattyu"
        ''' there, and AreaName here against "Area". A field name from one layout therefore will not
        ''' find the matching field in the other.
        ''' </summary>
        Public Const Hacchu As String = "Hacchu"
        Public Const AreaName As String = "AreaName"

        ''' <summary>割増</summary>
        Public Const Warimasi As String = "Warimasi"
        ''' <summary>名称</summary>
        Public Const Meisho As String = "Meisho"
        ''' <summary>規格</summary>
        Public Const Kikaku As String = "Kikaku"
        ''' <summary>摘要</summary>
        Public Const Tekiyo As String = "Tekiyo"
        ''' <summary>該当</summary>
        Public Const Atari As String = "Atari"
        ''' <summary>東京１１（既定単価）</summary>
        Public Const Tokyo11 As String = "Tokyo11"
        ''' <summary>東京１２（標準単価）</summary>
        Public Const Tokyo12 As String = "Tokyo12"
        ''' <summary>東京１３（割増適用単価）</summary>
        Public Const Tokyo13 As String = "Tokyo13"


        ''' <summary>
        ''' Together with the commented Tokyo11 to Tokyo13, these names use the two-digit suffixes
        ''' 11 to 33, and all nine combinations are present.
        ''' </summary>
        Public Const Tokyo21 As String = "Tokyo21"
        Public Const Tokyo22 As String = "Tokyo22"
        Public Const Tokyo23 As String = "Tokyo23"


        ''' <summary>
        ''' Tokyo31 to Tokyo33 complete the nine Tokyo fields. Any loop building "Tokyo" &amp; i
        ''' &amp; j with i and j from 1 to 3 hits only defined names.
        ''' </summary>
        Public Const Tokyo31 As String = "Tokyo31"
        Public Const Tokyo32 As String = "Tokyo32"
        Public Const Tokyo33 As String = "Tokyo33"

        ''' <summary>
        ''' Tekiyo11 and Tekiyo13 exist, but no Tekiyo12 does, while the 2x and 3x groups have all
        ''' three. A loop building "Tekiyo1" &amp; j for j from 1 to 3 produces a name with no
        ''' constant behind it.
        ''' </summary>
        Public Const Tekiyo11 As String = "Tekiyo11"
        Public Const Tekiyo13 As String = "Tekiyo13"

        ''' <summary>
        ''' The Tekiyo fields from 21 to 33 all exist, so the second and third groups are complete.
        ''' </summary>
        Public Const Tekiyo21 As String = "Tekiyo21"
        Public Const Tekiyo22 As String = "Tekiyo22"
        Public Const Tekiyo23 As String = "Tekiyo23"
        Public Const Tekiyo31 As String = "Tekiyo31"
        Public Const Tekiyo32 As String = "Tekiyo32"
        Public Const Tekiyo33 As String = "Tekiyo33"

        ''' <summary>
        ''' Line1 to Line6 are numbered 1 to 6 with no gaps, so "Line" &amp; n for n from 1 to 6
        ''' always matches a constant.
        ''' </summary>
        Public Const Line1 As String = "Line1"
        Public Const Line2 As String = "Line2"
        Public Const Line3 As String = "Line3"
        Public Const Line4 As String = "Line4"
        Public Const Line5 As String = "Line5"
        Public Const Line6 As String = "Line6"

        ''' <summary>
        ''' The strings equal those of UnitPriceField's SentakuJyoken constants, so the two layouts
        ''' share these four field names exactly.
        ''' </summary>
        Public Const SentakuJyoken As String = "SentakuJoken"
        Public Const SentakuJyoken1 As String = "SentakuJoken1"
        Public Const SentakuJyoken2 As String = "SentakuJoken2"
        Public Const SentakuJyoken3 As String = "SentakuJoken3"
        ''' <summary>
        ''' "Indent" is also the value of UnitPriceField.Indent, Mitumorifield.Indent and
        ''' UtiwakeField.Indent, so every layout uses one name for its indent field.
        ''' </summary>
        Public Const Indent As String = "Indent"
    End Structure

    ''' <summary>
    ''' 単価・構成情報一覧フィールド定義
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure UnitPriceField
        ''' <summary>施工番号</summary>
        Public Const SekouNo As String = "SekouNo"
        ''' <summary>パッケージNo</summary>
        Public Const PacNo As String = "PacNo"
        ''' <summary>発注機関</summary>
        Public Const Hattyu As String = "Hattyu"
        ''' <summary>地区名称</summary>
        Public Const Area As String = "Area"
        ''' <summary>労務費補正</summary>
        Public Const RoumuW As String = "RoumuW"
        ''' <summary>工事パッケージ名称１</summary>
        Public Const Title1 As String = "Title1"
        ''' <summary>工事パッケージ名称２</summary>
        Public Const Title2 As String = "Title2"
        ''' <summary>工事パッケージ名称３</summary>
        Public Const Title3 As String = "Title3"
        ''' <summary>単位１</summary>
        Public Const Tani1 As String = "Tani1"
        ''' <summary>単位２</summary>
        Public Const Tani2 As String = "Tani2"
        ''' <summary>項目番号</summary>
        Public Const ItemNo As String = "ItemNo"
        ''' <summary>項目名称１</summary>
        Public Const ItemName1 As String = "ItemName1"
        ''' <summary>項目名称２</summary>
        Public Const ItemName2 As String = "ItemName2"
        ''' <summary>項目名称３</summary>
        Public Const ItemName3 As String = "ItemName3"
        ''' <summary>数量</summary>
        Public Const Volume As String = "Volume"
        ''' <summary>単位</summary>
        Public Const Unit As String = "Unit"
        ''' <summary>単価</summary>
        Public Const Tanka As String = "Tanka"
        ''' <summary>金額</summary>
        Public Const Kingaku As String = "Kingaku"
        ''' <summary>摘要１</summary>
        Public Const Tekiyo1 As String = "Tekiyo1"
        ''' <summary>摘要２</summary>
        Public Const Tekiyo2 As String = "Tekiyo2"
        ''' <summary>摘要３</summary>
        Public Const Tekiyo3 As String = "Tekiyo3"
        ''' <summary>単位１</summary>
        Public Const BtmTani1 As String = "Tani1"
        ''' <summary>単位２</summary>
        Public Const BtmTani2 As String = "Tani2"
        ''' <summary>合計</summary>
        Public Const Total As String = "Total"
        ''' <summary>単位計</summary>
        Public Const TaniTotal As String = "TaniTotal"

        ''' <summary>選択条件</summary>
        Public Const SentakuJyoken As String = "SentakuJoken"
        ''' <summary>選択条件1</summary>
        Public Const SentakuJyoken1 As String = "SentakuJoken1"
        ''' <summary>選択条件2</summary>
        Public Const SentakuJyoken2 As String = "SentakuJoken2"
        ''' <summary>選択条件3</summary>
        Public Const SentakuJyoken3 As String = "SentakuJoken3"
        ''' <summary>費用構成費名称Indent</summary>
        Public Const Indent As String = "Indent"

    End Structure

    ''' <summary>
    ''' 費目コード
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure HimokuCode
        ''' <summary>運搬費</summary>
        Public Const Transport As String = "0"
        ''' <summary>準備費</summary>
        Public Const Prepare As String = "1"
        ''' <summary>技術管理費</summary>
        Public Const TechnicalManagement As String = "2"
        ''' <summary>役務費</summary>
        Public Const Services As String = "3"
        ''' <summary>安全費</summary>
        Public Const Safety As String = "4"
        ''' <summary>営繕費</summary>
        Public Const Upkeep As String = "5"
        ''' <summary>事業損失防止費</summary>
        Public Const BusinessLoss As String = "6"
        ''' <summary>現場環境改善費</summary>
        Public Const SiteEnvironmental As String = "7"
        ''' <summary>一括計上価格 </summary>
        Public Const LumpSum As String = "8"
        ''' <summary>事業損失防止費 </summary>
        Public Const BusinessLossE As String = "E"
        ''' <summary>全部</summary>
        Public Const AllF As String = "F"
    End Structure

    ''' <summary>
    ''' 積算のページヘッダー
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure Footerfield

        '文字列
        Public Const font As String = "font"

        ''' <summary>
        ''' The value equals the identifier in lower camel case, like the rest of Footerfield. An
        ''' ordinal, case-sensitive lookup with "FontSize" would not find it.
        ''' </summary>
        Public Const fontSize As String = "fontSize"
        '単価基準日（標準単価)
        Public Const tankaYmd As String = "tankaYmd"
        '掲載日（標準単価）
        Public Const kakakuYmd As String = "kakakuYmd"
        '県北係数（公表用）
        Public Const hiRitu As String = "hiRitu"
    End Structure

    ''' <summary>
    ''' 比較演算子
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure RelationOparator
        ' 比較演算子（全角）
        ''' <summary>未満</summary>
        Public Const FullLessThan As String = "＜"
        ''' <summary>以下</summary>
        Public Const FullLessThanE As String = "≦"
        ''' <summary>を越える</summary>
        Public Const FullGreaterThan As String = "＞"
        ''' <summary>		以上</summary>
        Public Const FullGreaterThanE As String = "≧"

        ' 比較演算子（半角）
        ''' <summary>未満</summary>
        Public Const HarfLessThan As String = "<"
        ''' <summary>以下</summary>
        Public Const HarfLessThanE As String = "<="
        ''' <summary>を越える</summary>
        Public Const HarfGreaterThan As String = ">"
        ''' <summary>以上</summary>
        Public Const HarfGreaterThanE As String = ">="
    End Structure

    ''' <summary>
    ''' 単価種別コンボボックス用アイテム構造体
    ''' </summary>
    Friend Structure HasuCombo
        ' 工種端数
        Public Const Kousyu1 As String = "１工種"
        ''' <summary>
        ''' These texts use full-width digits, so "２工種" does not equal a string built from the ASCII
        ''' "2". They pair with EnHasu.Kousyu1 to Kousyu3, whose values 1 to 3 equal the digit. If
        ''' the items are added in this order, a combo index i corresponds to EnHasu value i + 1.
        ''' </summary>
        Public Const Kousyu2 As String = "２工種"
        ''' <summary>
        ''' "３工種" is the last entry. EnHasu has no member above 3, so a fourth combo entry would
        ''' have no enum value to map to.
        ''' </summary>
        Public Const Kousyu3 As String = "３工種"

    End Structure

    ''' <summary>
    ''' 単価種別コンボボックス用アイテム構造体
    ''' </summary>
    Friend Structure KousyuLevelCombo
        ' 工種単位
        Public Const KousyuKurai1 As String = "１円"
        ''' <summary>
        ''' These texts pair with EnKousyuLevel, whose values are positions 0, 1 and 2 rather than
        ''' yen amounts. KousyuKurai1000 there equals 2, not 1000, so the amount must come from the
        ''' text or the name, never from the enum value.
        ''' </summary>
        Public Const KousyuKurai100 As String = "１００円"
        ''' <summary>
        ''' "１０００円" uses full-width digits like the other entries, so parsing it as a number
        ''' requires converting the characters first.
        ''' </summary>
        Public Const KousyuKurai1000 As String = "１０００円"
    End Structure

    ''' <summary>
    ''' 労務割増率
    ''' </summary>
    Friend Structure LaborPremium
        ''' <summary>
        ''' The rates are stored as strings. Parsing with CultureInfo.InvariantCulture gives 1.5,
        ''' while a culture that uses a comma as its decimal separator would not read "1.5" as one
        ''' and a half. Each member-name suffix repeats the digits after the point: 50 gives "1.5"
        ''' and 06 gives "1.06".
        ''' </summary>
        Public Const LaborPremium50 As String = "1.5"
        ''' <summary>
        ''' ReportMessage has format strings Roumu50, Roumu06 and Roumu14 with the same suffixes,
        ''' each with a {0} slot. That lets a label and a rate be paired by suffix.
        ''' </summary>
        Public Const LaborPremium06 As String = "1.06"
        ''' <summary>
        ''' "1.14" pairs by suffix with ReportMessage.Roumu14. That format's text equals Roumu06's,
        ''' so two rates produce the same label wording.
        ''' </summary>
        Public Const LaborPremium14 As String = "1.14"
        ''' <summary>
        ''' ReportMessage has no Roumu55, so pairing by suffix finds no dedicated label for "1.55".
        ''' ReportMessage.RoumuOther, "労務割増({0})", is the generic format available.
        ''' </summary>
        Public Const LaborPremium55 As String = "1.55"
    End Structure

    ''' <summary>
    ''' メッセージ
    ''' </summary>
    Friend Structure Message
        ''' <summary>
        ''' Message001 to Message004 and Message006 and Message007 have no placeholders and can be
        ''' shown as they are. Message005 and Error01 to Error06 are composite format strings and
        ''' must pass through String.Format.
        ''' </summary>
        Public Const Message001 As String = "直近の落札率が不正です。当初落札率を設定します。"
        Public Const Message002 As String = "直近落札率が不正です。工事内訳書登録画面で予定金額及び落札金額を入力してください。"
        Public Const Message003 As String = "諸経費一律は変更経費積算はできません。"
        Public Const Message004 As String = "工事データがありません。"
        ''' <summary>
        ''' Has one placeholder, so String.Format(Message005, "A") gives "Aは開かれています。". Calling it
        ''' with no arguments throws FormatException.
        ''' </summary>
        Public Const Message005 As String = "{0}は開かれています。"
        Public Const Message006 As String = "当初又は第1回変更の直接工事費が設定されていません。"
        Public Const Message007 As String = "工事区分が当初の工事の変更経費積算はできません。"
        ''' <summary>
        ''' Needs two arguments. String.Format(Error01, "A", "B") gives "AのBデータが作成できませんでした。",
        ''' whereas passing only one argument throws FormatException because index 1 has nothing to
        ''' fill it.
        ''' </summary>
        Public Const Error01 As String = "{0}の{1}データが作成できませんでした。"
        ''' <summary>
        ''' The second argument counts positions. String.Format(Error02, "X", 3) gives
        ''' "Xの3番目の種別番号が設定されていません。".
        ''' </summary>
        Public Const Error02 As String = "{0}の{1}番目の種別番号が設定されていません。"
        ''' <summary>
        ''' Error03 has no placeholder, unlike the Error messages around it, so it can be shown
        ''' without String.Format.
        ''' </summary>
        Public Const Error03 As String = "工事番号が選択されていません。"
        ''' <summary>
        ''' String.Format(Error04, "A", "B") gives "AがBと同じ番号です。". The arguments follow the order of
        ''' {0} then {1} in the text.
        ''' </summary>
        Public Const Error04 As String = "{0}が{1}と同じ番号です。"
        ''' <summary>
        ''' Both placeholders name fields. String.Format(Error05, "A", "B") gives
        ''' "Aが選択されていません。先にBを選択してください。".
        ''' </summary>
        Public Const Error05 As String = "{0}が選択されていません。先に{1}を選択してください。"
        ''' <summary>
        ''' String.Format(Error06, "A", "B") gives "AはBを入力して下さい。". The first argument names the
        ''' field and the second names what is required.
        ''' </summary>
        Public Const Error06 As String = "{0}は{1}を入力して下さい。"
        ''' <summary>
        ''' Has no placeholder. String.Format ignores surplus arguments, so routing it through the
        ''' same formatting call as the other errors still yields the plain text.
        ''' </summary>
        Public Const Error07 As String = "全体直工費がゼロです。"
    End Structure

    ''' <summary> 保存データ宣言 及び 金種構造体の宣言 </summary>
    Friend Structure MitsumoriItemName
        ''' <summary>直接工事費</summary>
        Public Const DirectCosts As String = "直接工事費"
        ''' <summary>共通仮設費</summary>
        Public Const CommonTempCosts As String = "共通仮設費"
        ''' <summary>純工事費</summary>
        Public Const NotConstructCosts As String = "純工事費"
        ''' <summary>現場管理費</summary>
        Public Const ManagementCosts As String = "現場管理費"
        ''' <summary>工事原価</summary>
        Public Const ConstructionCosts As String = "工事原価"
        ''' <summary>一般管理費</summary>
        Public Const AdministrativeCosts As String = "一般管理費"
        ''' <summary>契約保証費</summary>
        Public Const ContractWarrantyCosts As String = "契約保証費"
        ''' <summary>業務委託料</summary>
        Public Const BusinessCommision As String = "業務委託料"
        ''' <summary>一括計上価格</summary>
        Public Const LumpSumPrice As String = "一括計上価格"
        ''' <summary>工事価格</summary>
        Public Const ConstructionPrice As String = "工事価格"
        ''' <summary>消費税</summary>
        Public Const ConsumptionTax As String = "消費税"
        ''' <summary>請負工事費</summary>
        Public Const ContractorConstructionCosts As String = "請負工事費"
        ''' <summary>前払金率</summary>
        Public Const PrePaymentRate As String = "前払金率"

        ''' <summary> ｲﾒｰｼﾞｱｯﾌﾟ率分 </summary>
        Public Const ImageUpRate As String = "ｲﾒｰｼﾞｱｯﾌﾟ率分"

        ''' <summary> 現場環境改善費率分 </summary>
        Public Const SiteImprovementCostsRate As String = "現場環境改善費率分"


        ''' <summary> 共通仮設費率分 </summary>
        Public Const CommonTempCostsRate As String = "共通仮設費率分"
        ''' <summary> 積上分 </summary>
        Public Const Stacked As String = "積上分"
        ''' <summary>金額は計上しない。</summary>
        Public Const B_NotRecorded As String = "金額は計上しない。"
        ''' <summary>共通仮設費積上分内訳書</summary>
        Public Const B_CommonTempCostDetailed As String = "共通仮設費積上分内訳書"
        ''' <summary>地区補正</summary>
        Public Const B_DistrictCorrection As String = "地区補正 "
        ''' <summary>週休2日制補正</summary>
        Public Const B_FiveDayWork2 As String = " 週休2日制補正"
        ''' <summary>週休4日制補正</summary>
        Public Const B_FiveDayWork4 As String = " 週休2日制補正"
        ''' <summary>調整前</summary>
        Public Const B_BeforeAdjustment As String = "調整前"

        ''' <summary> 諸経費 </summary>
        Public Const Expenses As String = "諸経費"
        ''' <summary> 共通仮設費等 </summary>
        Public Const CommonTempCostsEtc As String = "共通仮設費等"
        ''' <summary> 調査基準価格 </summary>
        Public Const SurveyReferencePrice As String = "調査基準価格"
        ''' <summary> 全工事調査基準価格 </summary>
        Public Const AllSurveyReferencePrice As String = "全工事調査基準価格"
        ''' <summary> 調査基準価格(県のみ) </summary>
        Public Const SurveyReferencePriceOnlyPerfectures As String = "調査基準価格(県のみ)"
        ''' <summary> 一般管理費等 </summary>
        Public Const AdministrativeCostsEtc As String = "一般管理費等"
        ''' <summary> 事業損失防止費 </summary>
        Public Const JigyoSonsituBousiSisetuHi As String = "事業損失防止費"
        ''' <summary> 現場・一般対象外 </summary>
        Public Const SiteOrGeneralEx As String = "現場・一般対象外"
        ''' <summary> 経費対象外 </summary>
        Public Const ExpensesEx As String = "経費対象外"
        ''' <summary> 事業損失 </summary>
        Public Const BusinessLoss As String = "事業損失"
        ''' <summary> 支給品費 </summary>
        Public Const Supply As String = "支給品費"
        ''' <summary> 運搬～現場環境改善費(標準）</summary>
        Public Const Standard As String = "運搬～現場環境改善費(標準）"
        ''' <summary> 処分費 </summary>
        Public Const Disposal As String = "処分費"
        ''' <summary> 処分費等 </summary>
        Public Const DisposalEtc As String = "処分費等"
        ''' <summary> 現場管理費対象外 </summary>
        Public Const SiteManagement As String = "現場管理費対象外"
        ''' <summary> その他 </summary>
        Public Const Others As String = "その他"
        ''' <summary> 共通仮設費計 </summary>
        Public Const CommonTempCostsTotal As String = "共通仮設費計"
        ''' <summary>共通仮設費対象外</summary>
        Public Const CommonTempCostsEx As String = "共通仮設費対象外"
        ''' <summary>共通仮設・現場管理費対象外</summary>
        Public Const CommonTempCostFieldManagementFeeExempt As String = "共通仮設・現場管理費対象外"
        ''' <summary>現場管理・一般管理費対象外</summary>
        Public Const FieldManagementGeneralMngExempt As String = "現場管理・一般管理費対象外"
        ''' <summary>管材費</summary>
        Public Const PipeMaterialsCosts As String = "管材費"
        ''' <summary>無償貸与機械評価額</summary>
        Public Const FreeLoanMachineValuation As String = "無償貸与機械評価額"
        ''' <summary>支給品費（桁等購入費）</summary>
        Public Const SupplyCostsPurchaseCostsSuchAsFigures As String = "支給品費（桁等購入費）"
        ''' <summary>支給品費（光ケーブル）</summary>
        Public Const SuppliesCostsOpticalCable As String = "支給品費（光ケーブル）"

    End Structure


    ''' <summary>
    ''' 帳票タイトル
    ''' </summary>
    Friend Structure ReportMessage
        ''' <summary>
        ''' 標準時間
        ''' </summary>
        ''' <remarks></remarks>
        Public Const MachineStandard As String = "標準時間"
        ''' <summary>
        ''' 標準作業
        ''' </summary>
        ''' <remarks></remarks>
        Public Const MachineStandardWork As String = "標準作業"
        ''' <summary>
        ''' 岩１作業
        ''' </summary>
        ''' <remarks></remarks>
        Public Const MachineRock1Work As String = "岩１作業"
        ''' <summary>
        ''' 岩２作業
        ''' </summary>
        ''' <remarks></remarks>
        Public Const MachineRock2Work As String = "岩２作業"

        ''' <summary>
        ''' 夜間割増
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Roumu50 As String = "夜間割増({0})"
        ''' <summary>
        ''' 時間外割増
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Roumu06 As String = "時間外割増({0})"
        ''' <summary>
        ''' 時間外割増
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Roumu14 As String = "時間外割増({0})"

        ''' <summary>
        ''' 労務割増
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RoumuOther As String = "労務割増({0})"
        ''' <summary>
        ''' 地区補正
        ''' </summary>
        ''' <remarks></remarks>
        Public Const DistrictCorrection As String = "地区補正{0}"
        ''' <summary>
        ''' 時期補正
        ''' </summary>
        ''' <remarks></remarks>
        Public Const TImigCorrection As String = "時期補正"
        ''' <summary>
        ''' 夜間割増
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RoumuN As String = "夜間割増"
        ''' <summary>
        ''' 時間制約有
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RoumuT As String = "時間制約有"
        ''' <summary>
        ''' 夜間時間制約有
        ''' </summary>
        ''' <remarks></remarks>
        Public Const RoumuL As String = "夜間時間制約有"
        ''' <summary>
        ''' （当　初）
        ''' </summary>
        ''' <remarks></remarks>
        Public Const First As String = "(当 初)"
        ''' <summary>
        ''' 第{0}回変更
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Change As String = "第{0}回変更"
        ''' <summary>
        ''' （変　更）
        ''' </summary>
        ''' <remarks></remarks>
        Public Const ChangeNormal As String = "(変 更)"
        ''' <summary>
        ''' 直接工事費
        ''' </summary>
        ''' <remarks></remarks>
        Public Const ChokuKouHi As String = "直接工事費"
        ''' <summary>
        ''' 支給品費
        ''' </summary>
        ''' <remarks></remarks>
        Public Const ShikyuHinHi As String = "支給品費"
        ''' <summary>
        ''' 一括計上価格
        ''' </summary>
        ''' <remarks></remarks>
        Public Const IkkatuKeijyo As String = "一括計上価格"
        ''' <summary>
        ''' 業務委託料
        ''' </summary>
        ''' <remarks></remarks>
        Public Const GyomuItakuRyo As String = "業務委託料"
        ''' <summary>
        ''' 円含まず
        ''' </summary>
        ''' <remarks></remarks>
        Public Const NotIncluded As String = "円含まず"
        ''' <summary>
        ''' ％割増
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Warimasi As String = "％割増"
        ''' <summary>
        ''' 時期補正
        ''' </summary>
        ''' <remarks></remarks>
        Public Const TimingCorrection As String = "時期補正"
        ''' <summary>
        ''' 調整前
        ''' </summary>
        ''' <remarks></remarks>
        Public Const BeforeAdjustment As String = "調整前"
        ''' <summary>
        ''' 前払金率
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Maebarai As String = "前払金率"
        ''' <summary>
        '''共通仮設費の場合の積上分表分のタイトル
        ''' </summary>
        ''' <remarks></remarks>
        Public Const CommonTempTumiageReport As String = "共通仮設費積上分内訳書"
        ''' <summary>
        ''' "金額は計上しない。"
        ''' </summary>
        ''' <remarks></remarks>
        Public Const NoCountMoney As String = "金額は計上しない。"
        ''' <summary>
        ''' "積上分"
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Tsumiage As String = "積上分"
        ''' <summary>
        ''' "上段：当初　下段：変更"
        ''' </summary>
        ''' <remarks></remarks>
        Public Const FirstOrChange As String = "上段：当初　下段：変更"
        ''' <summary>
        ''' 単位
        ''' </summary>
        ''' <remarks></remarks>
        Public Const UnitShiki As String = "式"
    End Structure

    ''' <summary>
    ''' 帳票経費名
    ''' </summary>
    Friend Enum ReportExpensesName
        ''' <summary>直接工事費</summary>
        DirectConstructionCosts = 0
        ''' <summary>共通仮設費</summary>
        CommonTemporaryConstruction = 1
        ''' <summary>純工事費</summary>
        NetConstructionCosts = 2
        ''' <summary>現場管理費</summary>
        SiteManagementCosts = 3
        ''' <summary>工事原価</summary>
        ConstructionCosts = 4
        ''' <summary>一般管理費</summary>
        GeneralManagementCosts = 5
        ''' <summary>工事価格</summary>
        ConstructionPrice = 6
        ''' <summary>工事価格（調査基準価格）</summary>
        ConstructionBasePrice = 7
        ''' <summary>イメージアップ</summary>
        ImageUp = 8
        ''' <summary>処分費</summary>
        DisposalCosts = 9
        ''' <summary>一括計上価格</summary>
        LumpSumPrice = 10
        ''' <summary>経済対策費</summary>
        EconomicMeasuresCosts = 11
        ''' <summary>全工事調査基準価格</summary>
        AllSurveyReferencePrice = 12
        ''' <summary>調査基準価格(県のみ)</summary>
        SurveyReferencePriceOnlyPerfectures = 13
        ''' <summary>請負工事費</summary>
        ContractConstructionCost = 14
        ''' <summary>消費税</summary>
        ConsumptionTax = 15
        ''' <summary>契約保証費</summary>
        ContractIndemnify = 16
        ''' <summary>処理しない</summary>
        NotProcecss = 99
    End Enum

    ''' <summary>
    ''' KIJK009金額集計結果情報の格納先テーブル名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure ReportTable
        ''' <summary>ヘッダー情報</summary>
        Public Const Head As String = "{0}_HEADER"

        ''' <summary>詳細情報</summary>
        Public Const Detail As String = "{0}_DETAILS"
        ''' <summary>ボトム情報</summary>
        Public Const Bottoms As String = "{0}_BOTTOMS"

        ''' <summary>内訳書ヘッダー右</summary>
        Public Const HeaderRight As String = "{0}_HEADERRIGHT"

        ''' <summary>内訳書フッター左</summary>
        Public Const FooterLeft As String = "{0}_FOOTERLEFT"
        ''' <summary>内訳書フッター右</summary>
        Public Const FooterRight As String = "{0}_FOOTERRIGHT"
        ''' <summary>内訳書フッター中央</summary>
        Public Const FooterCenter As String = "{0}_FOOTERCENTER"

        ''' <summary>内訳書詳細　端数処理前</summary>
        Public Const DetailBeforeRouding As String = "{0}_DETAILS_BEFORE_ROUNDING"

    End Structure

    ''' <summary>
    ''' Holds report titles, mostly fixed texts. The half-width and full-width spaces between
    ''' characters spread a title across the heading and are part of each value, so an equality test
    ''' must include them.
    ''' </summary>
    Friend Structure OutputReportName
        ''' <summary>
        ''' A composite format string for the change number: String.Format(ChangeMitumori, 2) gives
        ''' "第 2 回 変 更 見 積 書". ReportMessage.Change, "第{0}回変更", formats the same number without the
        ''' spaces.
        ''' </summary>
        Public Const ChangeMitumori As String = "第 {0} 回 変 更 見 積 書"
        ''' <summary> 工 事 見 積 書 </summary>
        Public Const KoujiMitumori As String = "工　事　見　積　書"
        ''' <summary> 工 事 見 積 書（調査基準価格） </summary>
        Public Const KoujiMitumoriBase As String = "工 事 見 積 書（調査基準価格）(当 初)"
        ''' <summary>合 併 工 事 積 算 書</summary>
        Public Const GappeiSekisan As String = "合 併 工 事 積 算 書"
        ''' <summary>合 併 工 事 積 算 書</summary>
        Public Const GppeiSekisanBase As String = "合 併 工 事 積 算 書（調査基準価格）"
        ''' <summary>点 在 積 算 書</summary>
        Public Const TenzaiSekisan As String = "点 在 積 算 書（一般管理費のみ合算）"
        ''' <summary>点 在 積 算 書</summary>
        Public Const TenzaiSekisanBase As String = "点 在 積 算 書（調査基準価格）"
        '''  <summary>工　事　内　訳　書</summary>
        Public Const KoujiUtiwake As String = "工　事　内　訳　書"
        '''  <summary>共　通　仮　設　費　積　上　分　内　訳　書</summary>
        Public Const KasetuUtiwake As String = "共 通 仮 設 費 積 上 分 内 訳 書"
        '''  <summary>資　材　明　細　書</summary>
        Public Const ShizaiMeisai As String = "資　材　明　細　書"
        '材料明細書
        Public Const Zairyo As String = "材料明細書"
        '市場単価明細書
        Public Const Sijyo As String = "市場単価明細書"
        '労務明細書
        Public Const Roumu As String = "労務明細書"
        '機械明細書
        Public Const Kikai As String = "機械明細書"
        '支給品明細書
        Public Const SikyuHin As String = "支給品明細書"


    End Structure

    ''' <summary>
    ''' 出力帳票ファイル名
    ''' </summary>
    Friend Structure OutputReportFileName

        ''' <summary>工事見積書</summary>
        Public Const KoujiMitumori As String = "工事見積書"
        ''' <summary>工事見積書</summary>
        Public Const KoujiMitumoriBase As String = "工事見積書（調査基準価格）"
        ''' <summary>合併工事積算書</summary>
        Public Const GappeiSekisan As String = "合併工事積算書"
        ''' <summary>合併工事積算書</summary>
        Public Const GappeiSekisanBase As String = "合併工事積算書（調査基準価格）"
        ''' <summary>合併工事内訳書（国）</summary>
        Public Const GappeiUchiwakeC As String = "合併工事内訳書（国）"
        ''' <summary>合併工事内訳書（県）</summary>
        Public Const GappeiUchiwakeP As String = "合併工事内訳書（県）"

        ''' <summary>点在積算書</summary>
        Public Const IppanGppeiSekisan As String = "点在積算書"
        ''' <summary>点在積算書</summary>
        Public Const IppanGppeiSekisanBase As String = "点在積算書（調査基準価格）"
        ''' <summary>点在内訳書（国）</summary>
        Public Const IppanGappeiUchiwakeC As String = "点在積算書（国）"
        ''' <summary>点在内訳書（県）</summary>
        Public Const IppanGappeiUchiwakeP As String = "点在積算書（県）"
        ''' <summary>工事内訳書</summary>
        Public Const KoujiUtiwakeC As String = "工事内訳書"
        ''' <summary>工事内訳書（共通仮設費）</summary>
        Public Const KoujiUtiwakeK As String = "工事内訳書（共通仮設費）"
        ''' <summary>工事内訳書　摘要なし</summary>
        Public Const KoujiUtiwakeC1 As String = "工事内訳書(摘要なし)"
        ''' <summary>工事内訳書　摘要なし（共通仮設費）</summary>
        Public Const KoujiUtiwakeK1 As String = "工事内訳書(共通仮設費_摘要なし)"

        ''' <summary> 共通仮設費積上分内訳書</summary>
        Public Const KasetuUtiwake As String = "共通仮設費積上分内訳書"
        '資材明細書
        Public Const ShizaiMeisai As String = "資材明細書"
        '資材明細書（直接工事費）
        Public Const ShizaiMeisaiC As String = "資材明細書（直接工事費）"
        '資材明細書（共通仮設費）
        Public Const ShizaiMeisaiK As String = "資材明細書（共通仮設費）"
        '材料明細書
        Public Const Zairyo As String = "材料明細書"
        '市場単価明細書
        Public Const Sijyo As String = "市場単価明細書"
        '労務明細書
        Public Const Roumu As String = "労務明細書"
        '機械明細書
        Public Const Kikai As String = "機械明細書"
        '支給品明細書
        Public Const SikyuHin As String = "支給品明細書"
        '変更見積書
        Public Const HenkouMitumori As String = "変更見積書"
        '施工パッケージ明細書
        Public Const SkouP As String = "施工ﾊﾟｯｹｰｼﾞ明細書"

        ''' <summary>
        '''   工　事　費　内　訳　書
        ''' </summary>
        ''' <remarks></remarks>
        Public Const KoujiHiUtiwake As String = "工事費内訳書"
        ''' <summary>
        '''   当初
        ''' </summary>
        ''' <remarks></remarks>
        Public Const Tosyo As String = "（当初）"

        ''' <summary>
        '''   使用資材一覧表
        ''' </summary>
        ''' <remarks></remarks>
        Public Const UseMaterialList As String = "使用資材一覧表"

        ''' <summary>
        '''   単価明細
        ''' </summary>
        ''' <remarks></remarks>
        Public Const TankaMeisai As String = "単価明細"


        ''' <summary>
        '''   経費算定根拠
        ''' </summary>
        ''' <remarks></remarks>
        Public Const SanteiKonkyo As String = "経費算定根拠"

    End Structure


    ''' <summary>
    ''' 丸め区分
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum RoundParam
        ''' <summary>
        ''' The member names encode the sign: an underscore before the digit means negative, so
        ''' Param_3 is -3 and Param3 is 3.
        ''' </summary>
        Param_3 = -3
        Param_2 = -2
        Param_1 = -1
        ''' <summary>
        ''' Param0 is 0, which is the default value of any RoundParam variable left unassigned.
        ''' </summary>
        Param0 = 0
        Param1 = 1
        Param2 = 2
        Param3 = 3
        ''' <summary>
        ''' The range is -3 to 4 with every integer present, so any value in that range casts to a
        ''' named member. Param4 has no negative counterpart, which makes the range one step wider
        ''' on the positive side.
        ''' </summary>
        Param4 = 4
    End Enum

    ''' <summary>
    ''' セル名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure Mitumorifield
        ''' <summary>
        ''' Each value equals its identifier, so the string a lookup uses is exactly the text seen
        ''' in the source. Renaming an identifier alone keeps lookups working, while changing a
        ''' string changes which cell is addressed.
        ''' </summary>
        Public Const Title As String = "Title"
        Public Const Tousyo As String = "Tousyo"
        Public Const KojiNo As String = "KojiNo"
        Public Const KojiName As String = "KojiName"
        Public Const KojiBasho As String = "KojiBasho"
        Public Const KojiPlace As String = "KojiPlace"
        Public Const Hacchu As String = "Hacchu"
        ''' <summary>
        ''' Kosyu and Kousyu differ by one letter and address two distinct cells. The same holds for
        ''' KojiBasho and KojiPlace, and for Area, AreaName and Tiku.
        ''' </summary>
        Public Const Kosyu As String = "Kosyu"
        Public Const Kousyu As String = "Kousyu"
        Public Const Area As String = "Area"
        Public Const AreaName As String = "AreaName"
        Public Const Tiku As String = "Tiku"
        Public Const AreaHosei As String = "AreaHosei"
        Public Const Kaizen As String = "Kaizen"
        ''' <summary>
        ''' Maebarai and HosyoHi are cell names. The label text for Maebarai appears separately as
        ''' ReportMessage.Maebarai and MitsumoriItemName.PrePaymentRate, "前払金率".
        ''' </summary>
        Public Const Maebarai As String = "Maebarai"
        Public Const HosyoHi As String = "HosyoHi"
        Public Const Tandoku As String = "Tandoku"
        Public Const ImageUp As String = "ImageUp"
        ''' <summary>
        ''' The cell name "TanTekYmd" differs from the column string "tan_tek_ymd" in
        ''' KjSekouchiwakeEdit only by case and underscores. An ordinal comparison treats them as
        ''' different names.
        ''' </summary>
        Public Const TanTekYmd As String = "TanTekYmd"
        Public Const SeaTran As String = "SeaTran"
        ''' <summary>
        ''' KjKoujiHEditFieldName has namesakes of WeekCorrectionName and IctFlagName with the
        ''' column strings "weekcorrection_name" and "ictflag_name". Moving a value from that table
        ''' into this cell needs an explicit mapping.
        ''' </summary>
        Public Const WeekCorrectionName As String = "WeekCorrectionName"
        Public Const IctFlagName As String = "IctFlagName"
        ''' <summary>
        ''' Himoku1 to Himoku3 have the same strings as UtiwakeField.Himoku1 to Himoku3, so the
        ''' estimate and breakdown layouts share these cell names.
        ''' </summary>
        Public Const Himoku1 As String = "Himoku1"
        Public Const Himoku2 As String = "Himoku2"
        Public Const Himoku3 As String = "Himoku3"
        Public Const Volume As String = "Volume"
        Public Const Tani As String = "Tani"
        Public Const Kingaku As String = "Kingaku"
        ''' <summary>
        ''' YoteiKingaku is a separate cell from Kingaku, so writing one never fills the other.
        ''' </summary>
        Public Const YoteiKingaku As String = "YoteiKingaku"
        Public Const Tekiyo As String = "Tekiyo"
        ''' <summary>
        ''' MinValue, MaxValue, MinKingaku and MaxKingaku form two min/max pairs, one for values and
        ''' one for amounts. Each must be written separately.
        ''' </summary>
        Public Const MinValue As String = "MinValue"
        Public Const MaxValue As String = "MaxValue"
        Public Const MinKingaku As String = "MinKingaku"
        Public Const MaxKingaku As String = "MaxKingaku"
        Public Const Indent As String = "Indent"

        ''' <summary>
        ''' These cells extend the Min and Max pairs with Hosei and Base variants: Hosei,
        ''' BaseKingaku, MinHosei, MinBase, MaxHosei and MaxBase. Each combination is a separate
        ''' cell name.
        ''' </summary>
        Public Const HenkoTitle As String = "HenkoTitle"
        Public Const Hosei As String = "Hosei"
        Public Const BaseKingaku As String = "BaseKingaku"
        Public Const MinHosei As String = "MinHosei"
        Public Const MinBase As String = "MinBase"
        Public Const MaxHosei As String = "MaxHosei"
        Public Const MaxBase As String = "MaxBase"

        ''' <summary>
        ''' Title0 to Title10 give eleven cells, one per WorkArea code from "00" to "10". The suffix
        ''' is unpadded, so code 3 gives "Title" &amp; 3, which is "Title3".
        ''' </summary>
        Public Const Title0 As String = "Title0"
        Public Const Title1 As String = "Title1"
        Public Const Title2 As String = "Title2"
        Public Const Title3 As String = "Title3"
        Public Const Title4 As String = "Title4"
        Public Const Title5 As String = "Title5"
        Public Const Title6 As String = "Title6"
        Public Const Title7 As String = "Title7"
        Public Const Title8 As String = "Title8"
        Public Const Title9 As String = "Title9"
        Public Const Title10 As String = "Title10"

        ''' <summary>
        ''' Area0 to Area10 follow the same unpadded numbering as Title0 to Title10, so one index
        ''' drives both names: index 7 gives "Area7" and "Title7".
        ''' </summary>
        Public Const Area0 As String = "Area0"
        Public Const Area1 As String = "Area1"
        Public Const Area2 As String = "Area2"
        Public Const Area3 As String = "Area3"
        Public Const Area4 As String = "Area4"
        Public Const Area5 As String = "Area5"
        Public Const Area6 As String = "Area6"
        Public Const Area7 As String = "Area7"
        Public Const Area8 As String = "Area8"
        Public Const Area9 As String = "Area9"
        Public Const Area10 As String = "Area10"

        ''' <summary>
        ''' Kousyu0 to Kousyu10 also use the unpadded index 0 to 10. They are different strings from
        ''' the single Kosyu and Kousyu cells above.
        ''' </summary>
        Public Const Kousyu0 As String = "Kousyu0"
        Public Const Kousyu1 As String = "Kousyu1"
        Public Const Kousyu2 As String = "Kousyu2"
        Public Const Kousyu3 As String = "Kousyu3"
        Public Const Kousyu4 As String = "Kousyu4"
        Public Const Kousyu5 As String = "Kousyu5"
        Public Const Kousyu6 As String = "Kousyu6"
        Public Const Kousyu7 As String = "Kousyu7"
        Public Const Kousyu8 As String = "Kousyu8"
        Public Const Kousyu9 As String = "Kousyu9"
        Public Const Kousyu10 As String = "Kousyu10"

        ''' <summary>
        ''' AreaHosei0 to AreaHosei10 share the unpadded index. "AreaHosei1" is a different name
        ''' from the unnumbered "AreaHosei" cell.
        ''' </summary>
        Public Const AreaHosei0 As String = "AreaHosei0"
        Public Const AreaHosei1 As String = "AreaHosei1"
        Public Const AreaHosei2 As String = "AreaHosei2"
        Public Const AreaHosei3 As String = "AreaHosei3"
        Public Const AreaHosei4 As String = "AreaHosei4"
        Public Const AreaHosei5 As String = "AreaHosei5"
        Public Const AreaHosei6 As String = "AreaHosei6"
        Public Const AreaHosei7 As String = "AreaHosei7"
        Public Const AreaHosei8 As String = "AreaHosei8"
        Public Const AreaHosei9 As String = "AreaHosei9"
        Public Const AreaHosei10 As String = "AreaHosei10"

        ''' <summary>
        ''' Inside DocumentPrintDefinition, ImageUp0 and ImageUp1 also name members of EnImageUP and
        ''' ImageUpCombo, so these cell names must be qualified as Mitumorifield.ImageUp0.
        ''' </summary>
        Public Const ImageUp0 As String = "ImageUp0"
        Public Const ImageUp1 As String = "ImageUp1"
        Public Const ImageUp2 As String = "ImageUp2"
        Public Const ImageUp3 As String = "ImageUp3"
        Public Const ImageUp4 As String = "ImageUp4"
        Public Const ImageUp5 As String = "ImageUp5"
        Public Const ImageUp6 As String = "ImageUp6"
        Public Const ImageUp7 As String = "ImageUp7"
        Public Const ImageUp8 As String = "ImageUp8"
        Public Const ImageUp9 As String = "ImageUp9"
        Public Const ImageUp10 As String = "ImageUp10"

        ''' <summary>
        ''' Unlike the groups above, Hiritsu and Kingaku use two-digit suffixes from 00 to 10,
        ''' declared in interleaved pairs. Index 3 gives "Hiritsu" &amp; 3.ToString("00"), which is
        ''' "Hiritsu03", while the same index gives "Area3".
        ''' </summary>
        Public Const Hiritsu00 As String = "Hiritsu00"
        Public Const Kingaku00 As String = "Kingaku00"
        Public Const Hiritsu01 As String = "Hiritsu01"
        Public Const Kingaku01 As String = "Kingaku01"
        Public Const Hiritsu02 As String = "Hiritsu02"
        Public Const Kingaku02 As String = "Kingaku02"
        Public Const Hiritsu03 As String = "Hiritsu03"
        Public Const Kingaku03 As String = "Kingaku03"
        Public Const Hiritsu04 As String = "Hiritsu04"
        Public Const Kingaku04 As String = "Kingaku04"
        Public Const Hiritsu05 As String = "Hiritsu05"
        Public Const Kingaku05 As String = "Kingaku05"
        Public Const Hiritsu06 As String = "Hiritsu06"
        Public Const Kingaku06 As String = "Kingaku06"
        Public Const Hiritsu07 As String = "Hiritsu07"
        Public Const Kingaku07 As String = "Kingaku07"
        Public Const Hiritsu08 As String = "Hiritsu08"
        Public Const Kingaku08 As String = "Kingaku08"
        Public Const Hiritsu09 As String = "Hiritsu09"
        Public Const Kingaku09 As String = "Kingaku09"
        ''' <summary>
        ''' Hiritsu10 and Kingaku10 close the eleven pairs. With index 10 the "00" format gives "10"
        ''' unchanged, so padding matters only for indexes 0 to 9.
        ''' </summary>
        Public Const Hiritsu10 As String = "Hiritsu10"
        Public Const Kingaku10 As String = "Kingaku10"

        ''' <summary>
        ''' FirstKingaku to FirstTotal and CngKingaku to CngTotal use the same four suffixes, with
        ''' the prefix First or Cng. "Cng" &amp; suffix therefore gives the change cell that matches
        ''' each First cell.
        ''' </summary>
        Public Const FirstKingaku As String = "FirstKingaku"
        Public Const FirstTosho As String = "FirstTosho"
        Public Const FirstSinki As String = "FirstSinki"
        Public Const FirstTotal As String = "FirstTotal"

        ''' <summary>
        ''' The Cng cells mirror the First cells one for one. Writing only one side leaves the other
        ''' cell unset.
        ''' </summary>
        Public Const CngKingaku As String = "CngKingaku"
        Public Const CngTosho As String = "CngTosho"
        Public Const CngSinki As String = "CngSinki"
        Public Const CngTotal As String = "CngTotal"
    End Structure

    ''' <summary>
    ''' 週休日制コード
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum ShukyuFlag


        ''' <summary>0 対象外</summary>
        NotCorrection = 0

        ''' <summary> 週休2日制 </summary>
        DayOff6 = 1

        ''' <summary> 週休4日制 </summary>
        DayOff7 = 2

        ''' <summary> 完全週休２日 </summary>
        DayOff8 = 3

    End Enum

    ''' <summary>
    ''' サブフラグパターン
    ''' </summary>
    Friend Structure SubFlgPattern
        ''' <summary>選択なし</summary>
        Public Const NonChoice As String = "000000"
    End Structure

    ''' <summary>
    ''' 内訳項目名
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure UchiwakeItemName
        ''' <summary>イメージアップ（率計上）</summary>
        Public Const ImageUpRate As String = "イメージアップ（率計上）"

        ''' <summary> 現場環境改善費（率計上）</summary>
        Public Const SiteImprovementCostsRate As String = "現場環境改善費（率計上）"


        ''' <summary> 共通仮設費（率計上）（単に共通仮設費とあらわせばすむ）</summary>
        Public Const CommonTempCostsRate As String = "共通仮設費（率計上）"

        ''' <summary>一般管理費等</summary>
        Public Const AdministrativeCostsEtc As String = "一般管理費等"

        ''' <summary>一般管理費</summary>
        Public Const AdministrativeCosts As String = "一般管理費"

        ''' <summary>消費税相当額</summary>
        Public Const ConsumptionTax As String = "消費税相当額"
        ''' <summary>工事費計</summary>
        Public Const ConstructionCostsTotal As String = "工事費計"

        ''' <summary>直接工事費</summary>
        Public Const DirectCosts As String = "直接工事費"

        ''' <summary>共通仮設費</summary>
        Public Const CommonTempCosts As String = "共通仮設費"

        ''' <summary>純工事費</summary>
        Public Const NotConstructCosts As String = "純工事費"

        ''' <summary>現場管理費</summary>
        Public Const ManagementCosts As String = "現場管理費"

        ''' <summary>工事原価</summary>
        Public Const ConstructionCosts As String = "工事原価"

        ''' <summary>契約保証費</summary>
        Public Const ContractWarrantyCosts As String = "契約保証費"

        ''' <summary>業務委託料</summary>
        Public Const BusinessCommision As String = "業務委託料"

        ''' <summary>一括計上価格</summary>
        Public Const LumpSumPrice As String = "一括計上価格"

        ''' <summary>工事価格</summary>
        Public Const ConstructionPrice As String = "工事価格"

        ''' <summary>請負工事費</summary>
        Public Const ContractorConstructionCosts As String = "請負工事費"

        ''' <summary>前払金率</summary>
        Public Const PrePaymentRate As String = "前払金率"

        ''' <summary> 積上分 </summary>
        Public Const Stacked As String = "積上分"
        ''' <summary>金額は計上しない。</summary>
        Public Const B_NotRecorded As String = "金額は計上しない。"
        ''' <summary>共通仮設費積上分内訳書</summary>
        Public Const B_CommonTempCostDetailed As String = "共通仮設費積上分内訳書"
        ''' <summary>地区補正</summary>
        Public Const B_DistrictCorrection As String = "地区補正 "
        ''' <summary>週休2日制補正</summary>
        Public Const B_FiveDayWork2 As String = " 週休2日制補正*1.02"
        ''' <summary>週休4日制補正</summary>
        Public Const B_FiveDayWork4 As String = " 週休2日制補正*1.04"
        ''' <summary>調整前</summary>
        Public Const B_BeforeAdjustment As String = "調整前"

        ''' <summary>諸経費</summary>
        Public Const Expenses As String = "諸経費"
    End Structure


    ''' <summary>
    ''' 工事内訳書 定数
    ''' </summary>
    ''' <remarks></remarks>
    Friend Structure UtiwakeField
        ''' <summary>
        ''' Values equal their identifiers. "WorkArea" here is a field name string, not the WorkArea
        ''' structure of area codes, although both are reachable by the same bare name inside
        ''' DocumentPrintDefinition.
        ''' </summary>
        Public Const WorkArea As String = "WorkArea"
        Public Const Title As String = "Title"
        Public Const PrintDate As String = "PrintDate"
        Public Const Tousyo As String = "Tousyo"
        Public Const KojiNo As String = "KojiNo"
        Public Const AreaName As String = "AreaName"
        Public Const KojiName As String = "KojiName"
        Public Const KojiPlace As String = "KojiPlace"
        ''' <summary>
        ''' Atena and Atena1, like Address and Address1 and Name and Name1 below, are pairs in which
        ''' the second name adds the digit 1.
        ''' </summary>
        Public Const Atena As String = "Atena"
        Public Const Atena1 As String = "Atena1"
        Public Const Keisyo As String = "Keisyo"
        Public Const Daihyo As String = "Daihyo"
        Public Const Dairi As String = "Dairi"

        ''' <summary>
        ''' Address, Address1, Name and Name1 are four separate fields, so writing Address does not
        ''' fill Address1.
        ''' </summary>
        Public Const Address As String = "Address"
        Public Const Address1 As String = "Address1"
        Public Const Name As String = "Name"
        Public Const Name1 As String = "Name1"
        Public Const Nbr As String = "Nbr"
        Public Const KousyuNbr As String = "KousyuNbr"
        Public Const FirstOrChange As String = "FirstOrChange"
        Public Const MeiNo As String = "MeiNo"
        Public Const Himoku1 As String = "Himoku1"
        Public Const Himoku2 As String = "Himoku2"
        Public Const Himoku3 As String = "Himoku3"

        ''' <summary>
        ''' Volume1, Tanka1, Kingaku1 and SumKingaku1 form one column group, and the matching names
        ''' ending in 2 form a parallel group. Tani has no number, so one unit column serves both
        ''' groups.
        ''' </summary>
        Public Const Volume1 As String = "Volume1"
        Public Const Tani As String = "Tani"
        Public Const Tanka1 As String = "Tanka1"
        Public Const Kingaku1 As String = "Kingaku1"
        Public Const SumKingaku1 As String = "SumKingaku1"
        Public Const Volume2 As String = "Volume2"
        Public Const Tanka2 As String = "Tanka2"
        Public Const Kingaku2 As String = "Kingaku2"
        Public Const SumKingaku2 As String = "SumKingaku2"

        ''' <summary>
        ''' Tekiyo1 to Tekiyo3 match UnitPriceField.Tekiyo1 to Tekiyo3 in string value.
        ''' </summary>
        Public Const Tekiyo1 As String = "Tekiyo1"
        Public Const Tekiyo2 As String = "Tekiyo2"
        Public Const Tekiyo3 As String = "Tekiyo3"
        Public Const Indent As String = "Indent"
        ''' <summary>
        ''' KeihiKbn is a field name in Pascal case. The column string for the same idea in
        ''' KjSekouchiwakeDEdit is "keihi_kbn", so an ordinal comparison keeps the two apart.
        ''' </summary>
        Public Const KeihiKbn As String = "KeihiKbn"
        Public Const SyubetsuNbr As String = "SyubetsuNbr"

        ''' <summary>
        ''' Kingaku3 to Kingaku12 continue the numbering after Kingaku1 and Kingaku2, with no
        ''' SumKingaku beyond 2. The sequence 1 to 12 has no gaps, so "Kingaku" &amp; n works for
        ''' every n in that range.
        ''' </summary>
        Public Const Kingaku3 As String = "Kingaku3"
        Public Const Kingaku4 As String = "Kingaku4"
        Public Const Kingaku5 As String = "Kingaku5"
        Public Const Kingaku6 As String = "Kingaku6"
        Public Const Kingaku7 As String = "Kingaku7"
        Public Const Kingaku8 As String = "Kingaku8"
        Public Const Kingaku9 As String = "Kingaku9"
        Public Const Kingaku10 As String = "Kingaku10"
        Public Const Kingaku11 As String = "Kingaku11"
        Public Const Kingaku12 As String = "Kingaku12"
        ''' <summary>
        ''' Rate and KeijyoRitsu are distinct fields. KeijyoRitsu's string differs from the column
        ''' "keijyo_ritsu", so copying data between them needs an explicit mapping.
        ''' </summary>
        Public Const Rate As String = "Rate"
        Public Const KeijyoRitsu As String = "KeijyoRitsu"
        ''' <summary>
        ''' The field name "TaiwaKumiawase" and the column "taiwa_kumiawase" in KjSekouchiwakeDEdit
        ''' and KjSekouchiwakeEdit differ in case and underscore.
        ''' </summary>
        Public Const TaiwaKumiawase As String = "TaiwaKumiawase"
        ''' <summary>
        ''' This string names a field. The values that field can hold are described by the
        ''' BreakdownDetailDataFlags enum, whose No is 0 and Yes is 1.
        ''' </summary>
        Public Const BreakdownDetailDataFlag As String = "BreakdownDetailDataFlag"
        ''' <summary>
        ''' RoundCode is only a field name string. It carries no RoundParam value itself, and any
        ''' value placed in the field has to be converted to use that enum.
        ''' </summary>
        Public Const RoundCode As String = "RoundCode"
    End Structure

    ''' <summary>
    ''' 帳票データ区分
    ''' </summary>
    Friend Enum DataCategory
        ''' <summary>
        ''' Values 1 to 7 are explicit and do not follow ReportTable's declaration order:
        ''' HeaderRight is 3, DetailBeforeRounding 6 and FooterCenter 7. No member equals 0, so a
        ''' DataCategory left unassigned holds an unnamed value.
        ''' </summary>
        Header = 1
        Detail = 2
        HeaderRight = 3
        ''' <summary>
        ''' Callers must write the name exactly as FooterRignt. Its ReportTable namesake is
        ''' FooterRight, the format "{0}_FOOTERRIGHT".
        ''' </summary>
        FooterRignt = 4
        FooterLeft = 5
        ''' <summary>
        ''' DetailBeforeRounding corresponds by name to ReportTable.DetailBeforeRouding,
        ''' "{0}_DETAILS_BEFORE_ROUNDING". Both identifiers must be written exactly as declared.
        ''' </summary>
        DetailBeforeRounding = 6
        ''' <summary>
        ''' FooterCenter was given 7, the highest value, even though ReportTable declares its format
        ''' before DetailBeforeRouding. Enum values here carry no ordering meaning beyond the
        ''' numbers themselves.
        ''' </summary>
        FooterCenter = 7
    End Enum

    ''' <summary>
    ''' 表示する日付（月日）
    ''' </summary>
    Friend Enum DateMD
        ''' <summary>
        ''' Only Date1 has an explicit value; each later member takes the previous value plus one.
        ''' Date2 is therefore 2, Date10 is 10 and Date31 is 31, so a day of the month casts
        ''' straight to its member.
        ''' </summary>
        Date1 = 1
        Date2
        Date3
        Date4
        Date5
        Date6
        Date7
        Date8
        Date9
        ''' <summary>
        ''' Date10 is 10, obtained by nine implicit increments from Date1 = 1. Inserting a member
        ''' anywhere above it would shift this value and every value after it.
        ''' </summary>
        Date10
        Date11
        Date12
        Date13
        Date14
        Date15
        Date16
        Date17
        Date18
        Date19
        ''' <summary>
        ''' Date20 equals 20 by the same implicit counting. Every member's value equals the number
        ''' in its name only while the declaration order stays unbroken.
        ''' </summary>
        Date20
        Date21
        Date22
        Date23
        Date24
        Date25
        Date26
        Date27
        Date28
        Date29
        Date30
        ''' <summary>
        ''' Date31 = 31 is the top. CType(32, DateMD) yields an unnamed value, and 0 has no member
        ''' either, so only 1 to 31 convert to named members.
        ''' </summary>
        Date31
    End Enum

    ''' <summary>
    ''' 表示する日付
    ''' </summary>
    Friend Enum DateYY
        ''' <summary>
        ''' 1日目
        ''' </summary>
        ''' <remarks></remarks>
        Year1 = 1
        ''' <summary>
        ''' 2日目
        ''' </summary>
        ''' <remarks></remarks>
        Date2
        ''' <summary>
        ''' 3日目
        ''' </summary>
        ''' <remarks></remarks>
        Date3
        ''' <summary>
        ''' Continues the implicit count begun by Year1 = 1, so Date4 is 4 and each later member's
        ''' value equals the number in its name, up to Date31 = 31. The values match DateMD one for
        ''' one, so CType(DateMD.Date5, DateYY) gives DateYY.Date5.
        ''' </summary>
        Date4
        Date5
        Date6
        Date7
        Date8
        Date9
        Date10
        Date11
        Date12
        Date13
        Date14
        Date15
        Date16
        ''' <summary>
        ''' Date16 is 16, derived from Year1 through fifteen implicit increments. Adding a member
        ''' between Year1 and here would renumber it.
        ''' </summary>
        Date17
        Date18
        Date19
        Date20
        Date21
        Date22
        Date23
        Date24
        Date25
        Date26
        Date27
        Date28
        Date29
        Date30
        ''' <summary>
        ''' Date31 = 31 closes the sequence. The first member is named Year1 rather than Date1, so
        ''' code that builds member names as "Date" &amp; n finds nothing for n = 1.
        ''' </summary>
        Date31
    End Enum

    ''' <summary>
    ''' 内訳見出し
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Himoku
        ''' <summary>
        ''' Keys come straight from HimokuCode, and each of its eleven members appears exactly once:
        ''' "0" to "8", "E" and "F". A repeated key would make the initializer throw
        ''' ArgumentException on New. Keys are case-sensitive, so "e" finds nothing. BusinessLoss
        ''' "6" and BusinessLossE "E" are separate entries, and each New Himoku builds its own
        ''' dictionary.
        ''' </summary>
        Public n As New Dictionary(Of String, String) From {
            {HimokuCode.Transport, "運搬費"},
            {HimokuCode.Prepare, "準備費"},
            {HimokuCode.TechnicalManagement, "技術管理費"},
            {HimokuCode.Services, "役務費"},
            {HimokuCode.Safety, "安全費"},
            {HimokuCode.Upkeep, "営繕費"},
            {HimokuCode.BusinessLoss, "事業損失防止費"},
            {HimokuCode.SiteEnvironmental, "現場環境改善費"},
            {HimokuCode.LumpSum, "一括計上価格"},
            {HimokuCode.BusinessLossE, "事業損出防止費"},
            {HimokuCode.AllF, "運搬費～現場環境改善費"}
        }
    End Class
End Class

#Disable Warning IDE0130 ' 名前空間が、フォルダー構造と一致しません
End Namespace
#Enable Warning IDE0130 ' 名前空間が、フォルダー構造と一致しません
