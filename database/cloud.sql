-- Cloud (server) database of the updater: connection named by appSettings CloudDatabaseConnectionName ("cloud").
-- SQLite stand-in for the server engine. Create with: sqlite3 cloud.db < cloud.sql
-- A master named in master_id of ma_update_management / ma_delete_management must exist here and in the
-- local database with the same columns, an update_date column and a primary key.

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
