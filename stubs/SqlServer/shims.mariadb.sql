-- Stand-in for SQL Server's system catalog, in MariaDB's own SQL (loaded as it is into every database):
-- the T-SQL procedures that the provider keeps and runs, and the views sysobjects, sysindexes, sys.tables and
-- sys.database_files (its size in pages of 8 KB, as SQL Server counts it).
CREATE TABLE IF NOT EXISTS standin_procedures (name VARCHAR(128) PRIMARY KEY, definition LONGTEXT NOT NULL, created DATETIME NOT NULL);
CREATE OR REPLACE VIEW sysobjects AS
  SELECT TABLE_NAME AS name, CRC32(LOWER(TABLE_NAME)) AS id, IF(TABLE_TYPE = 'VIEW', 'V', 'U') AS xtype, IF(TABLE_TYPE = 'VIEW', 'V', 'U') AS type, CREATE_TIME AS crdate
    FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME <> 'standin_procedures'
  UNION ALL SELECT name, CRC32(LOWER(name)), 'P', 'P', created FROM standin_procedures
  UNION ALL SELECT ROUTINE_NAME, CRC32(LOWER(ROUTINE_NAME)), 'FN', 'FN', CREATED FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = DATABASE() AND ROUTINE_TYPE = 'FUNCTION';
CREATE OR REPLACE VIEW sysindexes AS
  SELECT CRC32(LOWER(TABLE_NAME)) AS id, INDEX_NAME AS name, IF(INDEX_NAME = 'PRIMARY', 1, 2) AS indid
    FROM information_schema.STATISTICS WHERE TABLE_SCHEMA = DATABASE() GROUP BY TABLE_NAME, INDEX_NAME;
CREATE OR REPLACE VIEW sys_tables AS
  SELECT TABLE_NAME AS name, CRC32(LOWER(TABLE_NAME)) AS object_id, CREATE_TIME AS create_date
    FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_TYPE = 'BASE TABLE' AND TABLE_NAME <> 'standin_procedures';
CREATE OR REPLACE VIEW sys_database_files AS
  SELECT DATABASE() AS name, CAST(CEIL(IFNULL(SUM(DATA_LENGTH + INDEX_LENGTH), 0) / 8192) AS INT) AS size
    FROM information_schema.TABLES WHERE TABLE_SCHEMA = DATABASE();
