-- PublicGP client-mode database (MariaDB 10.11 / MySQL). Load as root: mysql < gps_data.sql
-- Times are UTC, written by the program as 'yyyy-MM-dd HH:mm:ss'.
-- Flags read as Boolean are TINYINT(1) (MySql.Data returns them as Boolean). Numbers the code
-- compares to 1 or turns into enums (AccountID, StatusID, DeviceType) are INT, never TINYINT(1).

CREATE DATABASE IF NOT EXISTS gps_data CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
USE gps_data;

CREATE TABLE IF NOT EXISTS GPSusers (
  ID INT NOT NULL AUTO_INCREMENT,
  UserName VARCHAR(50) NOT NULL,
  -- Base64 text of Licensing("", "").Encrypt(password).
  Password VARCHAR(255) NOT NULL,
  Active TINYINT(1) NOT NULL DEFAULT 1,
  -- 1 = Admin, 2 = User (clsSettings.eAccountType).
  AccountID INT NOT NULL DEFAULT 2,
  -- Base64 text of the encrypted expiry date; NULL = no licence, and the log-in refuses.
  License VARCHAR(255) NULL DEFAULT NULL,
  -- 0 = Client (MySQL log), 1 = Server (SQLite log, own UDP receiver).
  WorkingType INT NOT NULL DEFAULT 0,
  -- Tracker gateway endpoint and the local UDP port; loopback unless set otherwise.
  ServerIP VARCHAR(45) NOT NULL DEFAULT '127.0.0.1',
  ServerPort INT NOT NULL DEFAULT 21000,
  LocalPort INT NOT NULL DEFAULT 21001,
  FirstName VARCHAR(50) NOT NULL DEFAULT '',
  LastName VARCHAR(50) NOT NULL DEFAULT '',
  DisplayName VARCHAR(100) NOT NULL DEFAULT '',
  Phone VARCHAR(30) NOT NULL DEFAULT '',
  Email VARCHAR(100) NOT NULL DEFAULT '',
  -- Connection.eStatus: 1 = ONline, 2 = OFFline (used for contacts with AccountID 1).
  StatusID INT NOT NULL DEFAULT 1,
  -- Connection.eDeviceType: 0 = Personal, 1 = Vehicle, 2 = Smartphone.
  DeviceType INT NOT NULL DEFAULT 0,
  DeviceIP VARCHAR(45) NOT NULL DEFAULT '',
  -- Shown in the stats panel of the unit picked in the main window.
  Company VARCHAR(100) NOT NULL DEFAULT '',
  Address VARCHAR(255) NOT NULL DEFAULT '',
  City VARCHAR(100) NOT NULL DEFAULT '',
  Country VARCHAR(100) NOT NULL DEFAULT '',
  DeviceSIM VARCHAR(30) NOT NULL DEFAULT '',
  PRIMARY KEY (ID),
  UNIQUE KEY UX_GPSusers_UserName (UserName)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS GPSsettings (
  ID INT NOT NULL AUTO_INCREMENT,
  UserID INT NOT NULL,
  MapView INT NOT NULL DEFAULT 0,
  -- Index of cboMarPolChoice: 0 = markers and routes, 1 = markers only, 2 = routes only.
  TrackingType INT NOT NULL DEFAULT 0,
  -- An address for the geocoder, or "lat,lng" in invariant culture.
  MapStartAddress VARCHAR(255) NOT NULL DEFAULT '0,0',
  MapStartZoom INT NOT NULL DEFAULT 12,
  MapHeight INT NOT NULL DEFAULT 0,
  -- Seconds.
  UpdateTimer INT NOT NULL DEFAULT 30,
  KeepPositionZ TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (ID),
  UNIQUE KEY UX_GPSsettings_UserID (UserID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS GPSgroups (
  ID INT NOT NULL AUTO_INCREMENT,
  UserID INT NOT NULL,
  Name VARCHAR(50) NOT NULL,
  StatusID INT NOT NULL DEFAULT 1,
  PRIMARY KEY (ID),
  KEY IX_GPSgroups_UserID (UserID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- One row per direction: UserID sees ConnectionID. Active = 0 is a request that ConnectionID
-- has not approved yet (the inserts that leave Active out make requests).
CREATE TABLE IF NOT EXISTS GPSconnections (
  ID INT NOT NULL AUTO_INCREMENT,
  DateAndTime DATETIME NOT NULL,
  UserID INT NOT NULL,
  ConnectionID INT NOT NULL,
  -- 0 = in no group.
  GroupID INT NOT NULL DEFAULT 0,
  StatusID INT NOT NULL DEFAULT 1,
  -- A System.Drawing.Color name (Color.FromName, ColorTranslator.FromHtml).
  LineColor VARCHAR(30) NOT NULL DEFAULT 'Blue',
  Active TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (ID),
  KEY IX_GPSconnections_UserID (UserID, ConnectionID),
  KEY IX_GPSconnections_ConnectionID (ConnectionID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS GPSpoi (
  ID INT NOT NULL AUTO_INCREMENT,
  UserID INT NOT NULL,
  Name VARCHAR(100) NOT NULL DEFAULT '',
  Pos_Lat DECIMAL(11,8) NOT NULL,
  Pos_Lng DECIMAL(11,8) NOT NULL,
  Active TINYINT(1) NOT NULL DEFAULT 1,
  PRIMARY KEY (ID),
  KEY IX_GPSpoi_UserID (UserID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- One tracker report. UserID is the unit's GPSusers.ID (the tracker's 8-digit ID read as a
-- number). State and AD values are -1 when the tracker type does not report them.
CREATE TABLE IF NOT EXISTS GPSlog (
  ID INT NOT NULL AUTO_INCREMENT,
  DateAndTime DATETIME NOT NULL,
  UserID INT NOT NULL,
  IPaddress VARCHAR(45) NOT NULL DEFAULT '',
  Position_Latitude DECIMAL(11,8) NOT NULL,
  Position_Longitude DECIMAL(11,8) NOT NULL,
  -- Metres.
  Position_Altitude DECIMAL(8,2) NOT NULL DEFAULT 0,
  -- km/h.
  Speed DECIMAL(8,2) NOT NULL DEFAULT 0,
  -- Degrees, 0 to 360.
  Direction DECIMAL(5,2) NOT NULL DEFAULT 0,
  HDOP DECIMAL(5,2) NOT NULL DEFAULT 0,
  StateOut1 SMALLINT NOT NULL DEFAULT -1,
  StateOut2 SMALLINT NOT NULL DEFAULT -1,
  StateIn1 SMALLINT NOT NULL DEFAULT -1,
  StateIn2 SMALLINT NOT NULL DEFAULT -1,
  -- Volts.
  External_Battery DECIMAL(6,2) NOT NULL DEFAULT 0,
  -- Percent.
  Fuel_Level SMALLINT NOT NULL DEFAULT 0,
  AD3 SMALLINT NOT NULL DEFAULT -1,
  AD4 SMALLINT NOT NULL DEFAULT -1,
  AD5 SMALLINT NOT NULL DEFAULT -1,
  AD6 SMALLINT NOT NULL DEFAULT -1,
  AD7 SMALLINT NOT NULL DEFAULT -1,
  AD8 SMALLINT NOT NULL DEFAULT -1,
  BaseID VARCHAR(50) NOT NULL DEFAULT '',
  -- GSM signal quality (AT+CSQ, 0 to 31, 99 = unknown).
  CSQ SMALLINT NOT NULL DEFAULT 0,
  Journey BIGINT NOT NULL DEFAULT 0,
  -- The report as received; CheckDataLogExist matches it by prefix (LIKE 'data%').
  Raw TEXT NOT NULL,
  PRIMARY KEY (ID),
  KEY IX_GPSlog_UserID_DateAndTime (UserID, DateAndTime),
  KEY IX_GPSlog_Raw (Raw(64))
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- AlarmID is a ClsGTVTGPRSTransCommand.EnumAlarm value (HeartBeat = &H120 needs more than a byte).
CREATE TABLE IF NOT EXISTS GPSalarms (
  ID INT NOT NULL AUTO_INCREMENT,
  DateAndTime DATETIME NOT NULL,
  UserID INT NOT NULL,
  AlarmID SMALLINT NOT NULL,
  PRIMARY KEY (ID),
  KEY IX_GPSalarms_UserID_DateAndTime (UserID, DateAndTime)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Log-in journal. UserID is 0 when the user name or password did not match; StatusID is a
-- LoginForm1.LoginStatus value (2 = LoginOK, 7 = LicenseExpired, ...).
CREATE TABLE IF NOT EXISTS GPSsigning (
  ID INT NOT NULL AUTO_INCREMENT,
  DateAndTime DATETIME NOT NULL,
  UserID INT NOT NULL,
  IPaddress VARCHAR(45) NOT NULL DEFAULT '',
  StatusID SMALLINT NOT NULL,
  PRIMARY KEY (ID),
  KEY IX_GPSsigning_UserID (UserID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- The account of modServerMySQL.conn.
CREATE USER IF NOT EXISTS 'gps'@'localhost' IDENTIFIED BY 'YOUR_DB_PASSWORD';
CREATE USER IF NOT EXISTS 'gps'@'127.0.0.1' IDENTIFIED BY 'YOUR_DB_PASSWORD';
GRANT ALL PRIVILEGES ON gps_data.* TO 'gps'@'localhost';
GRANT ALL PRIVILEGES ON gps_data.* TO 'gps'@'127.0.0.1';
