-- The central log (LogToDBdirect): database log_db, table Log with the columns the program
-- writes, and the user with the name and password the program connects with.
CREATE DATABASE IF NOT EXISTS log_db;
CREATE TABLE IF NOT EXISTS log_db.Log (
  LOG_Product   VARCHAR(100),
  LOG_Version   VARCHAR(50),
  LOG_Company   VARCHAR(200),
  LOG_BEDRID    VARCHAR(100),
  LOG_Title     VARCHAR(255),
  LOG_Remarks   TEXT,
  LOG_Type      VARCHAR(10),
  LOG_Severity  VARCHAR(10),
  LOG_OSVersion VARCHAR(200),
  LOG_Computer  VARCHAR(100),
  LOG_User      VARCHAR(100)
);
CREATE USER IF NOT EXISTS '<db-user>'@'%' IDENTIFIED BY '<db-password>';
GRANT INSERT ON log_db.* TO '<db-user>'@'%';
-- The program's MySql.Data reads every collation id at connect; MariaDB 10.10+ has collations
-- without one unless this compatibility flag is set.
SET GLOBAL old_mode = CONCAT_WS(',', NULLIF(@@global.old_mode, ''), 'NO_NULL_COLLATION_IDS');
