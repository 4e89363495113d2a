-- "update" database of the updater (SQLite stand-in). Create with: sqlite3 update.db < update.sql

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
