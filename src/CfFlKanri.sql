-- The catalogue's schema: the build makes the empty CfFlKanri.mdb (a SQLite file, opened through the
-- Jet stand-in in stubs/) from it.
Create Table M管理名 (管理ID Integer Primary Key, 管理名 Text, 表示順 Integer);
Create Table T1識別名 (識別ID Integer Primary Key, 識別名 Text, 表示順 Integer, フォルダ指定 Text, 管理ID Integer, サブフォルダ Boolean, 隠しフォルダ Boolean);
Create Table T2パス (パスID Integer Primary Key, 識別ID Integer, フォルダID Integer, ファイルID Integer, 重複無視 Boolean);
Create Table T3フォルダ (フォルダID Integer Primary Key, 識別ID Integer, ボリュームシリアル番号 Text, フォルダ Text);
Create Table T4ファイル名 (ファイルID Integer Primary Key, ファイル名 Text, 別名 Text, サイズ Integer, FL更新日時 Text, CRC32 Text, MD5 Text, SHA1 Text);
