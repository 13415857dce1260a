-- PublicGP server-mode log: the SQLCipher file of modServerSQLite.conn. Same columns as the
-- MySQL GPSlog and GPSalarms (gps_data.sql). Create the file with the sqlcipher shell. Under
-- Mono on Linux the path depends on MONO_IOMAP:
--   without it, the backslashes stay part of one file name in $HOME:
--     sqlcipher "$HOME"'/.config\Northwind Labs\PublicGP\PublicGPdata.db' < PublicGPdata.sql
--   with MONO_IOMAP=all, System.Data.SQLite turns them into folders:
--     mkdir -p "$HOME/.config/Northwind Labs/PublicGP"
--     sqlcipher "$HOME/.config/Northwind Labs/PublicGP/PublicGPdata.db" < PublicGPdata.sql
-- The key must come first: it is the Password of modServerSQLite.conn.
PRAGMA key = 'YOUR_DB_PASSWORD';

-- Times are UTC text 'yyyy-MM-dd HH:mm:ss', compared as text by the queries.
CREATE TABLE IF NOT EXISTS GPSlog (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  DateAndTime DATETIME NOT NULL,
  UserID INTEGER NOT NULL,
  IPaddress TEXT NOT NULL DEFAULT '',
  Position_Latitude REAL NOT NULL,
  Position_Longitude REAL NOT NULL,
  Position_Altitude REAL NOT NULL DEFAULT 0,
  Speed REAL NOT NULL DEFAULT 0,
  Direction REAL NOT NULL DEFAULT 0,
  HDOP REAL NOT NULL DEFAULT 0,
  StateOut1 INTEGER NOT NULL DEFAULT -1,
  StateOut2 INTEGER NOT NULL DEFAULT -1,
  StateIn1 INTEGER NOT NULL DEFAULT -1,
  StateIn2 INTEGER NOT NULL DEFAULT -1,
  External_Battery REAL NOT NULL DEFAULT 0,
  Fuel_Level INTEGER NOT NULL DEFAULT 0,
  AD3 INTEGER NOT NULL DEFAULT -1,
  AD4 INTEGER NOT NULL DEFAULT -1,
  AD5 INTEGER NOT NULL DEFAULT -1,
  AD6 INTEGER NOT NULL DEFAULT -1,
  AD7 INTEGER NOT NULL DEFAULT -1,
  AD8 INTEGER NOT NULL DEFAULT -1,
  BaseID TEXT NOT NULL DEFAULT '',
  CSQ INTEGER NOT NULL DEFAULT 0,
  Journey INTEGER NOT NULL DEFAULT 0,
  Raw TEXT NOT NULL
);
CREATE INDEX IF NOT EXISTS IX_GPSlog_UserID_DateAndTime ON GPSlog (UserID, DateAndTime);

CREATE TABLE IF NOT EXISTS GPSalarms (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  DateAndTime DATETIME NOT NULL,
  UserID INTEGER NOT NULL,
  AlarmID INTEGER NOT NULL
);
CREATE INDEX IF NOT EXISTS IX_GPSalarms_UserID_DateAndTime ON GPSalarms (UserID, DateAndTime);
