-- Local database of both parts (connection "local"), SQLite stand-in for the desktop database.
-- Create with: sqlite3 local.db < local.sql

-- Access system table stand-in: tables have Type 1, Flags 0
Create View MSysObjects As
    Select rowid As Id, name As Name, Case type When 'table' Then 1 Else 0 End As Type, 0 As Flags
    From sqlite_master;

-- 各種変更管理
Create Table ma_various_alter_manager (
    management_id integer NOT NULL Primary Key,
    definition_date char(10) NOT NULL,
    definition_outline text,
    definition_type text(10) NOT NULL,
    file_name text(50) NOT NULL,
    insert_date datetime,
    insert_id text(20),
    update_date datetime,
    update_id text(20)
);

-- PGバージョン管理マスタ
Create Table ma_pg_version_manager (
    management_id integer NOT NULL Primary Key,
    program_name text,
    module_name text,
    version text,
    program_division text,
    version_update_flg char(1),
    insert_date datetime,
    insert_id text(20),
    update_date datetime,
    update_id text(20)
);

-- 更新管理マスタ
Create Table ma_update_management (
    master_name text,
    master_id text NOT NULL Primary Key,
    master_update datetime,
    insert_date datetime,
    insert_id text(20),
    update_date datetime,
    update_id text(20)
);

-- 削除管理マスタ
Create Table ma_delete_management (
    master_name text,
    master_id text NOT NULL,
    create_date datetime NOT NULL,
    condition_sentence text,
    insert_date datetime,
    insert_id text(20),
    update_date datetime,
    update_id text(20)
);

-- ユーザーマスタ (sign-in reads account_id, password, user_name, account_permissions, contract_id, license_number)
Create Table ma_user (
    account_id text NOT NULL Primary Key,
    password text,
    user_name text,
    account_permissions text,
    contract_id text,
    license_number text,
    prefectures_name text,
    address1 text,
    address2 text,
    representative text,
    contract_name text
);

-- ===== Part 001 (Evdadex.DocumentPrint): the tables and columns its SQL names and its code reads =====

-- 工事ヘッダ(編集)
Create Table kj_kouji_h_edit (
    contract_id text,
    work_kbn text,
    type_nbr text,
    kouji_nbr text,
    kouji_kbn text,
    hatyu text,
    kouji_name text,
    kouji_basyo text,
    kurai text,
    kousyu text,
    keihi_ritsu numeric,
    tiku_hosei text,
    image_up text,
    jiki_hosei numeric,
    takasa numeric,
    kaijyo_hosei text,
    maebarai numeric,
    hosyou text,
    tiku_code text,
    tan_tek_ymd text,
    tan_tek_ymd2 text,
    sakusei text,
    shohi_zei numeric,
    kyo_hosei text,
    kyo_hosei2 text,
    image_hosei text,
    image_hosei2 text,
    gen_hosei text,
    gen_hosei2 text,
    ipn_hosei text,
    ipn_hosei2 text,
    kouji_kakaku text,
    kouji_kakaku2 text,
    shukyu_flag text,
    shukyu_flag2 text,
    ict_flag text,
    ict_flag2 text,
    hotsummer_rate text,
    hotsummer_rate2 text,
    yotei_kingaku1 numeric,
    rakusatu_kingaku1 numeric,
    bikou text,
    productivity_years integer,
    costs_years integer,
    machine_years integer,
    prefectures_code text
);

-- 工事内訳(編集・共通)
Create Table kj_uchiwake_d_edit (
    contract_id text,
    work_kbn text,
    type_nbr text,
    kouji_nbr text,
    nbr integer,
    kousyu_nbr integer,
    syubetsu_nbr text,
    meisyo text,
    kikaku text,
    tekiyo1 text,
    tekiyo2 text,
    shinki_kosyu_flg text,
    suryo1 numeric,
    suryo2 numeric,
    tani_code text,
    tani_name text,
    keijyo_ritsu numeric,
    roumu numeric,
    keihi_kbn text,
    kadou_kbn1 text,
    kadou_kbn2 text,
    kadou_kbn3 text,
    kadou_kbn4 text,
    tiku_code text,
    tan_tek_ymd text,
    tanka numeric,
    kingaku numeric,
    tanka2 numeric,
    kingaku2 numeric,
    bikou1 text,
    bikou2 text,
    bikou3 text,
    bikou4 text,
    taiwa_sentaku_jyoken text,
    taiwa_kumiawase text,
    teikyomoto_code text
);

-- 工事内訳(編集・個別)
Create Table kj_uchiwake_k_edit (
    contract_id text,
    work_kbn text,
    type_nbr text,
    kouji_nbr text,
    nbr integer,
    kousyu_nbr integer,
    syubetsu_nbr text,
    meisyo text,
    kikaku text,
    tekiyo1 text,
    tekiyo2 text,
    shinki_kosyu_flg text,
    suryo1 numeric,
    suryo2 numeric,
    tani_code text,
    tani_name text,
    keijyo_ritsu numeric,
    roumu numeric,
    keihi_kbn text,
    kadou_kbn1 text,
    kadou_kbn2 text,
    kadou_kbn3 text,
    kadou_kbn4 text,
    tiku_code text,
    tan_tek_ymd text,
    tanka numeric,
    kingaku numeric,
    tanka2 numeric,
    kingaku2 numeric,
    bikou1 text,
    bikou2 text,
    bikou3 text,
    bikou4 text,
    taiwa_sentaku_jyoken text,
    taiwa_kumiawase text,
    teikyomoto_code text
);

-- 工事内訳(共通)
Create Table kj_uchiwake_d (
    contract_id text,
    license_number text,
    work_kbn text,
    kouji_nbr text,
    tanka_nbr text,
    meisyo text,
    kikaku text,
    tekiyo text,
    suryo numeric,
    suryo1 numeric,
    tani text,
    bikou text,
    bikou2 text,
    taio_nbr text,
    S_flg text,
    insert_date text,
    update_date text
);

-- 工事内訳(個別)
Create Table kj_uchiwake_k (
    contract_id text,
    license_number text,
    work_kbn text,
    kouji_nbr text,
    tanka_nbr text,
    meisyo text,
    kikaku text,
    tekiyo text,
    suryo numeric,
    suryo1 numeric,
    tani text,
    bikou text,
    bikou2 text,
    taio_nbr text,
    S_flg text,
    insert_date text,
    update_date text
);

-- 施工内訳明細
Create Table kj_sekouchiwake_d (
    kouji_nbr text,
    uchiwake_nbr text,
    bikou2 text
);

-- 施工内訳(編集)
Create Table kj_sekouchiwake_edit (
    contract_id text,
    work_kbn text,
    type_nbr text,
    kouji_nbr text,
    hatyu text,
    uchiwake_id integer,
    common_code text,
    common_code_master_kbn text,
    local_code text,
    uchiwake_nbr text,
    meisyo text,
    kikaku text,
    tekiyo text,
    meisai_goukei_kingaku numeric,
    suryo numeric,
    tanka numeric,
    tani_code text,
    tani_name text,
    tiku_code text,
    tan_tek_ymd text,
    tan_tek_ymd2 text,
    tanka_ritsu numeric,
    roumu numeric,
    kikai_kouseihi numeric,
    roumu_kouseihi numeric,
    zairyo_kouseihi numeric,
    shijyotanka_kouseihi numeric,
    hyojyun_tanka numeric,
    biko text,
    hiatari_sekoryo numeric,
    marume_code text,
    taiwa_sentaku_jyoken text,
    taiwa_sentaku_jyoken_meisyo text,
    taiwa_kumiawase integer,
    tanka_sanshutsu_mojiretsu text,
    bugakari_nendo text,
    tokyo_tanka_flag integer,
    hiyo_shubetsu text,
    kurai text
);

-- 施工内訳明細(編集)
Create Table kj_sekouchiwake_d_edit (
    contract_id text,
    work_kbn text,
    type_nbr text,
    kouji_nbr text,
    uchiwake_id integer,
    uchiwake_shosai_id integer,
    meisai_gyo_nbr integer,
    common_code text,
    common_code_master_kbn text,
    kousei_kbn text,
    kousei_kbn_id text,
    uchiwake_nbr text,
    meisai_common_code text,
    meisai_common_code_kbn text,
    meisai_local_code text,
    meisyo text,
    kikaku text,
    tekiyo text,
    suryo numeric,
    tani_code text,
    tani_name text,
    kijyun_tanka numeric,
    tanka numeric,
    kingaku numeric,
    kouseihi numeric,
    meisai_common_code_tokyo text,
    meisai_common_code_kbn_tokyo text,
    meisyo_tokyo text,
    kikaku_tokyo text,
    tekiyo_tokyo text,
    tanka_tokyo numeric,
    bikou1 text,
    bikou2 text,
    bikou3 text,
    bikou4 text,
    gaitou_jyoken text,
    taiwa_sentaku_jyoken text,
    denominator_ratio numeric,
    numerator_ratio numeric,
    settei_kbn text,
    settei_sushiki text,
    setteichi numeric,
    shozappi_flag text,
    shozappi_kubun text,
    hiatari_sekoryo numeric,
    keijyo_ritsu numeric,
    keihi_kbn text,
    kadou_kbn1 text,
    kadou_kbn2 text,
    kadou_kbn3 text,
    kadou_kbn4 text,
    teikyomoto_code text,
    pdf_data_flg text,
    taiwa_kumiawase integer,
    taiwa_kumiawase_tokyo integer
);

-- ユーザー単価明細
Create Table kj_user_price_detail (
    contract_id text,
    work_kbn text,
    type_nbr text,
    kouji_nbr text,
    user_common_code text,
    nbr integer,
    common_code_master_kbn text,
    meisai_common_code_kbn text,
    meisai_common_code text,
    meisyo text,
    kikaku text,
    suryo numeric,
    tanka numeric,
    keihi_kbn text
);

-- 地区マスタ
Create Table ma_area (
    prefectures_code text,
    area_code text,
    area_name text,
    apply_date_start text,
    apply_date_end text
);

-- コードマスタ
Create Table ma_code_data (
    user_code text,
    user_code_eda text,
    code_id text,
    code_key text,
    apply_date_start text,
    apply_date_end text,
    tekiyo_ymd_start text,
    tekiyo_ymd_end text,
    code_kbn text,
    name1 text,
    name2 text,
    name3 text,
    name4 text,
    name5 text,
    item1 text,
    item2 text,
    item3 text,
    item4 text,
    item5 text,
    seq integer,
    insert_date text,
    update_date text
);

-- 区分マスタ
Create Table ma_division (
    identity_id text,
    work_division text,
    type_number text,
    division_number text,
    division_name text,
    apply_date_start text,
    apply_date_end text
);

-- 単価適用年月日マスタ
Create Table ma_unit_cost_effective_date (
    years text,
    anno_domini_date text,
    japanese_date text,
    japanese_publications_date text
);

-- 事業区分マスタ
Create Table ma_jigyou_kubun (
    data_kbn text,
    kousyu_nbr text,
    kousyu_name text,
    kousyu_yomi text
);

-- 機械マスタ
Create Table ma_machine (
    id integer,
    id_treedata integer,
    common_code text,
    big_classification text,
    middle_classification text,
    small_classification text,
    sub_classification text,
    detail_classification text,
    body_accessories_division text,
    publication_page text,
    machine_name text,
    machine_standard text,
    multi_line_flag text,
    consecutive_number text,
    multi_line_name text,
    unit_power_output_mass numeric,
    reserve1 text,
    machine_mass numeric,
    base_price numeric,
    standard_use_yers numeric,
    standard_running_time numeric,
    standard_running_days numeric,
    standard_common_use_days numeric,
    maintenance_repair_ratio numeric,
    ratio_periodic_maintenance numeric,
    ratio_spot_repair numeric,
    control_cost_rate numeric,
    survival_rate numeric,
    rental_fee_rate_flag text,
    machine_division_flag text,
    running_fee_rate numeric,
    running_fee_date numeric,
    common_use_fee_rate numeric,
    common_use_fee numeric,
    running_equivalent_rate_fee numeric,
    running_equivalent_fee numeric,
    com_use_equivalent_fee_rate numeric,
    com_use_equivalent_fee numeric,
    running_spot_repair numeric,
    reserve2 text,
    running_time_per_day numeric,
    common_use_time_per_day numeric,
    fuel_consumption_rate numeric,
    fuel_division text,
    fuel_consumption numeric,
    reserve3 text,
    special_report text,
    tan_tek_ymd text
);

-- 機械マスタ(ユーザー)
Create Table us_machine (
    contract_id text,
    work_kbn text,
    kouji_nbr text,
    id integer,
    id_treedata integer,
    common_code text,
    big_classification text,
    middle_classification text,
    small_classification text,
    sub_classification text,
    detail_classification text,
    body_accessories_division text,
    publication_page text,
    machine_name text,
    machine_standard text,
    multi_line_flag text,
    consecutive_number text,
    multi_line_name text,
    unit_power_output_mass numeric,
    reserve1 text,
    machine_mass numeric,
    base_price numeric,
    standard_use_yers numeric,
    standard_running_time numeric,
    standard_running_days numeric,
    standard_common_use_days numeric,
    maintenance_repair_ratio numeric,
    ratio_periodic_maintenance numeric,
    ratio_spot_repair numeric,
    control_cost_rate numeric,
    survival_rate numeric,
    rental_fee_rate_flag text,
    machine_division_flag text,
    running_fee_rate numeric,
    running_fee_date numeric,
    common_use_fee_rate numeric,
    common_use_fee numeric,
    running_equivalent_rate_fee numeric,
    running_equivalent_fee numeric,
    com_use_equivalent_fee_rate numeric,
    com_use_equivalent_fee numeric,
    running_spot_repair numeric,
    reserve2 text,
    running_time_per_day numeric,
    common_use_time_per_day numeric,
    fuel_consumption_rate numeric,
    fuel_division text,
    fuel_consumption numeric,
    reserve3 text,
    special_report text,
    tan_tek_ymd text
);

-- 資材マスタ
Create Table ma_material (
    id integer,
    id_treedata integer,
    id_order_source integer,
    sort_order integer,
    local_government_code text,
    common_code text,
    material_name text,
    standard text,
    remark text,
    input_unit_price numeric,
    era_unit_price numeric,
    iccp_unit_price numeric,
    era_publication_information text,
    iccp_publication_information text,
    entry_error_flag text,
    era_journal_code text,
    era_classification_code1 text,
    era_classification_code2 text,
    era_list_code text,
    era_material_code text,
    era_unit_name text
);

-- 資材マスタ(ユーザー)
Create Table us_material (
    contract_id text,
    work_kbn text,
    kouji_nbr text,
    id integer,
    id_treedata integer,
    id_order_source integer,
    sort_order integer,
    local_government_code text,
    common_code text,
    material_name text,
    standard text,
    remark text,
    input_unit_price numeric,
    era_unit_price numeric,
    iccp_unit_price numeric,
    era_publication_information text,
    iccp_publication_information text,
    entry_error_flag text,
    era_journal_code text,
    era_classification_code1 text,
    era_classification_code2 text,
    era_list_code text,
    era_material_code text,
    era_unit_name text
);

-- 資材単価マスタ
Create Table ma_material_unit_price (
    id integer,
    id_material integer,
    id_area text,
    apply_date_start text,
    apply_date_end text,
    unit_price numeric,
    era_unit_price numeric,
    iccp_unit_price numeric,
    era_publication_information text,
    iccp_publication_information text
);

-- 資材単価マスタ(ユーザー)
Create Table us_material_unit_price (
    id integer,
    id_material integer,
    id_area text,
    apply_date_start text,
    apply_date_end text,
    unit_price numeric,
    era_unit_price numeric,
    iccp_unit_price numeric,
    era_publication_information text,
    iccp_publication_information text
);

-- 経費率マスタ
Create Table ma_expens_rate (
    identity_id text,
    work_division text,
    type_number text,
    costs_name_code text,
    division_number text,
    smallest_target_money numeric,
    maximum_value numeric,
    variable_a numeric,
    variable_b numeric,
    variable_c numeric,
    mimium_value numeric,
    biggest_target_money numeric,
    variable_ua numeric,
    variable_ub numeric,
    variable_la numeric,
    variable_lb numeric,
    calculation_method text,
    apply_date_start text,
    apply_date_end text
);

-- 経費率補正マスタ
Create Table ma_expense_rate_revision (
    identity_id text,
    work_division text,
    type_number text,
    division_number text,
    construction_type_number text,
    correction_factor numeric,
    calculation_method text,
    condition_value1 numeric,
    condition_mark1 text,
    condition_value2 numeric,
    condition_mark2 text,
    apply_date_start text,
    apply_date_end text
);

-- 印刷用工事ヘッダ
Create Table pr_kouji_h (
    KoujiNbr text,
    KoujiName text,
    KoujiBasyo text,
    Hatyu text,
    KousyuNbr text,
    KeihiRitsu numeric,
    Ipankoutu text,
    Sekotiku text,
    Tikuhosei text,
    ImageUp text,
    Jikihosei numeric,
    Takasa numeric,
    KaijyoHosei text,
    Maebarai numeric,
    Hosyou text,
    KoujiKbn text,
    TikuCode text,
    Tax numeric,
    Ketasu text,
    TanTekYmd text,
    TanTekYmd2 text,
    KouSu text,
    KyoHosei text,
    ImgHosei text,
    GenHosei text,
    IpnHosei text,
    Koujikakaku text,
    KyoHosei2 text,
    ImgHosei2 text,
    GenHosei2 text,
    IpnHosei2 text,
    Koujikakaku2 text,
    Syukyuflg text,
    Syukyuflg2 text,
    TypeNbr text,
    Chokkohi numeric,
    Syobunhi1 numeric,
    Kasetugai numeric,
    Genbagai numeric,
    Ippangai numeric,
    Keihigai1 numeric,
    Kanzaihi numeric,
    Mushotaiyo numeric,
    Shikyuhin1 numeric,
    Shikyuhin2 numeric,
    Shikyuhin3 numeric,
    Gigyosonshitu numeric,
    Genbaippangai numeric,
    Keihigai2 numeric,
    Shikyuhin4 numeric,
    Unpanhi numeric,
    Junbihi numeric,
    Gijyutuhi numeric,
    Ekimuhi numeric,
    Anzenhi numeric,
    Eizenhi numeric,
    Genbakaizen numeric,
    Syobunhi2 numeric,
    GenbaKanrigai numeric,
    Keihigai3 numeric,
    Shikyuhin5 numeric,
    Ikkatukeijyo numeric,
    MotoKoujiNbr text,
    IctFlg text,
    IctFlg2 text,
    HotsummerRate text,
    HotsummerRate2 text
);

-- 印刷用内訳
Create Table pr_uchiwakeT (
    KoujiNbr text,
    Nbr integer,
    "Level" integer,
    Koshu text,
    Kingaku numeric
);

-- 宛名
Create Table pr_atena (
    AtenaKbn text,
    AtenaNbr text,
    AtenaName text
);

-- 単価適用年月日(和暦)ビュー
Create View v_ma_unit_cost_effective_date As
    Select years, anno_domini_date, japanese_date, japanese_publications_date
    From ma_unit_cost_effective_date;

-- ユーザー単価マスタ (kj_user_price_detail の見出し)
Create Table kj_user_price (
    contract_id text,
    work_kbn text,
    kouji_nbr text,
    user_common_code text,
    user_price_type text
);
