-- Sample data for trying PublicGP. Load after gps_data.sql, as root: mysql < seed.sql
-- Re-runnable: every table is emptied first, and the rows get explicit IDs.
--
-- Users (user name / password; Password holds Licensing("", "").Encrypt(password)):
--   1    admin    / admin123   active, AccountID 1 (Admin)
--   2    user     / user123    active, AccountID 2 (User); asks the admin for a connection
--   3    olduser  / old123     inactive
--   1001 unit1001 / unit1001   tracker, vehicle (tracker ID 00001001)
--   1002 unit1002 / unit1002   tracker, personal (tracker ID 00001002)
-- No user has a licence (License NULL), so the log-in form ends in its refusal path for all.
-- The GPS log is dated relative to the time of loading: some points yesterday, some today (UTC).

USE gps_data;

TRUNCATE TABLE GPSusers;
TRUNCATE TABLE GPSsettings;
TRUNCATE TABLE GPSgroups;
TRUNCATE TABLE GPSconnections;
TRUNCATE TABLE GPSpoi;
TRUNCATE TABLE GPSlog;
TRUNCATE TABLE GPSalarms;
TRUNCATE TABLE GPSsigning;

INSERT INTO GPSusers (ID, UserName, Password, Active, AccountID, License, WorkingType, ServerIP, ServerPort, LocalPort, FirstName, LastName, DisplayName, Phone, Email, StatusID, DeviceType, DeviceIP) VALUES
  (1,    'admin',    'WR6jTA+Xbn6Sedk3+FqzrAW5yncIZpcl', 1, 1, NULL, 0, '127.0.0.1', 21000, 21001, 'Anna',  'Admin', 'Anna Admin',    '+30 2310 000001', 'admin@example.com', 1, 2, ''),
  (2,    'user',     'ilGZpzzp9BFPw7NVDY6B6g==',         1, 2, NULL, 0, '127.0.0.1', 21000, 21001, 'Ulf',   'User',  'Ulf User',      '+30 2310 000002', 'user@example.com',  1, 2, ''),
  (3,    'olduser',  '2ZF/WOksWIJd1woWhq54DQ==',         0, 2, NULL, 0, '127.0.0.1', 21000, 21001, 'Olga',  'Old',   'Olga Old',      '',                'old@example.com',   2, 2, ''),
  (1001, 'unit1001', '9xm15QhcZTm07WTQS69f56gwXtx8sSdk', 1, 2, NULL, 0, '127.0.0.1', 21000, 21001, 'Van',   '1001',  'Delivery van',  '+30 690 0001001', '',                  1, 1, '127.0.0.1'),
  (1002, 'unit1002', '9xm15QhcZTlrB6ln0mJG893CnewqKf7i', 1, 2, NULL, 0, '127.0.0.1', 21000, 21001, 'Pocket','1002',  'Pocket tracker','+30 690 0001002', '',                  1, 0, '127.0.0.1');

INSERT INTO GPSsettings (UserID, MapView, TrackingType, MapStartAddress, MapStartZoom, MapHeight, UpdateTimer, KeepPositionZ) VALUES
  (1,    0, 0, '40.6280,22.9500', 13, 0, 30, 0),
  (2,    0, 0, '40.6401,22.9444', 12, 0, 60, 0),
  (3,    0, 0, '40.6401,22.9444', 12, 0, 60, 0),
  (1001, 0, 0, '40.6401,22.9444', 12, 0, 30, 0),
  (1002, 0, 0, '40.6401,22.9444', 12, 0, 30, 0);

INSERT INTO GPSgroups (ID, UserID, Name, StatusID) VALUES
  (1, 1, 'Vehicles', 1);

INSERT INTO GPSconnections (ID, DateAndTime, UserID, ConnectionID, GroupID, StatusID, LineColor, Active) VALUES
  (1, UTC_TIMESTAMP() - INTERVAL 30 DAY, 1, 1001, 1, 1, 'Red',   1),
  (2, UTC_TIMESTAMP() - INTERVAL 30 DAY, 1, 1002, 0, 1, 'Green', 1),
  -- A request from 'user' to the admin, not yet approved.
  (3, UTC_TIMESTAMP() - INTERVAL 1 HOUR, 2, 1,    0, 1, 'Blue',  0);

INSERT INTO GPSpoi (ID, UserID, Name, Pos_Lat, Pos_Lng, Active) VALUES
  (1, 1, 'Depot',      40.64150000, 22.93480000, 1),
  (2, 1, 'White Tower', 40.62640000, 22.94840000, 1);

-- The track points, as the trackers would report them. DayOff 1 = yesterday, 0 = today; Frac
-- places the point in that day (for today, in the part of the day already past). BattRaw and
-- FuelRaw are the tracker's AD readings, from which the program computes volts and fuel percent.
CREATE TEMPORARY TABLE seed_track (
  UserID INT, Kind CHAR(1), DayOff INT, Frac DECIMAL(4,3),
  Lat DECIMAL(11,8), Lng DECIMAL(11,8), Alt DECIMAL(8,2), Kmh DECIMAL(8,2), Dir DECIMAL(5,2), HDOP DECIMAL(5,2),
  Out1 SMALLINT, Out2 SMALLINT, In1 SMALLINT, In2 SMALLINT, BattRaw INT, FuelRaw INT,
  AD3 SMALLINT, AD4 SMALLINT, AD5 SMALLINT, AD6 SMALLINT, AD7 SMALLINT, AD8 SMALLINT,
  BaseID VARCHAR(50), CSQ SMALLINT, Journey BIGINT);

INSERT INTO seed_track VALUES
  -- Vehicle 1001: a drive yesterday and one today.
  (1001, 'V', 1, 0.400, 40.64150, 22.93480, 12.0,  0.00,   0.00, 1.10, 0, 1, 0, 0, 1020, 300, 512, 0, 0, 0, 0, 0, '202-01-1A2B', 21, 40),
  (1001, 'V', 1, 0.410, 40.63710, 22.93810, 10.5, 32.40, 145.00, 0.90, 0, 1, 1, 0, 1018, 298, 515, 0, 0, 0, 0, 0, '202-01-1A2B', 22, 40),
  (1001, 'V', 1, 0.420, 40.63220, 22.94150,  8.0, 41.67, 150.00, 0.90, 0, 1, 1, 0, 1016, 296, 520, 0, 0, 0, 0, 0, '202-01-1A2C', 20, 40),
  (1001, 'V', 1, 0.430, 40.62640, 22.94840,  5.5, 18.52, 120.00, 1.00, 0, 0, 0, 0, 1015, 295, 498, 0, 0, 0, 0, 0, '202-01-1A2C', 19, 40),
  (1001, 'V', 0, 0.600, 40.62640, 22.94840,  5.5,  0.00,   0.00, 1.20, 0, 1, 0, 0, 1024, 290, 505, 0, 0, 0, 0, 0, '202-01-1A2C', 23, 41),
  (1001, 'V', 0, 0.700, 40.62350, 22.95460,  6.0, 37.04,  95.00, 0.80, 0, 1, 1, 0, 1022, 288, 510, 0, 0, 0, 0, 0, '202-01-1A2D', 24, 41),
  (1001, 'V', 0, 0.800, 40.61720, 22.96200,  9.0, 55.56, 125.00, 0.80, 0, 1, 1, 0, 1021, 286, 512, 0, 0, 0, 0, 0, '202-01-1A2D', 25, 41),
  (1001, 'V', 0, 0.900, 40.60980, 22.96810, 14.5, 46.30, 140.00, 0.90, 0, 1, 1, 0, 1019, 284, 508, 0, 0, 0, 0, 0, '202-01-1A2E', 22, 41),
  (1001, 'V', 0, 0.970, 40.60450, 22.97460, 18.0, 27.78, 130.00, 1.00, 0, 1, 0, 0, 1018, 283, 503, 0, 0, 0, 0, 0, '202-01-1A2E', 21, 41),
  -- Personal tracker 1002: a walk yesterday and one today. It reports no inputs, battery,
  -- fuel, AD4 to AD8, cell or journey, and the program stores -1 or 0 for those.
  (1002, 'P', 1, 0.500, 40.63270, 22.94010, 20.0,  4.63,  90.00, 1.50, 0, 0, -1, -1, 0, 0, 1, -1, -1, -1, -1, -1, '', 0, 0),
  (1002, 'P', 1, 0.510, 40.63300, 22.94320, 21.0,  5.00,  80.00, 1.40, 0, 0, -1, -1, 0, 0, 1, -1, -1, -1, -1, -1, '', 0, 0),
  (1002, 'P', 1, 0.520, 40.63410, 22.94600, 22.5,  4.45,  60.00, 1.60, 0, 0, -1, -1, 0, 0, 1, -1, -1, -1, -1, -1, '', 0, 0),
  (1002, 'P', 0, 0.650, 40.63410, 22.94600, 22.5,  0.00,   0.00, 1.80, 0, 0, -1, -1, 0, 0, 1, -1, -1, -1, -1, -1, '', 0, 0),
  (1002, 'P', 0, 0.750, 40.63190, 22.94790, 18.0,  5.19, 160.00, 1.30, 1, 0, -1, -1, 0, 0, 0, -1, -1, -1, -1, -1, '', 0, 0),
  (1002, 'P', 0, 0.850, 40.62950, 22.94900, 12.0,  4.82, 170.00, 1.20, 0, 0, -1, -1, 0, 0, 1, -1, -1, -1, -1, -1, '', 0, 0),
  (1002, 'P', 0, 0.950, 40.62700, 22.94860,  6.0,  3.70, 185.00, 1.10, 0, 0, -1, -1, 0, 0, 1, -1, -1, -1, -1, -1, '', 0, 0);

SET @today = UTC_DATE();
-- Seconds of today (UTC) already past; at least a minute, so today's points stay apart.
SET @sec = GREATEST(TIMESTAMPDIFF(SECOND, @today, UTC_TIMESTAMP()), 60);

-- Columns are derived from the report text the way AddToGPRSlog derives them: degrees from
-- ddmm.mmmm, km/h from knots, volts and fuel percent from the AD readings.
INSERT INTO GPSlog (DateAndTime, UserID, IPaddress, Position_Latitude, Position_Longitude, Position_Altitude, Speed, Direction, HDOP, StateOut1, StateOut2, StateIn1, StateIn2, External_Battery, Fuel_Level, AD3, AD4, AD5, AD6, AD7, AD8, BaseID, CSQ, Journey, Raw)
SELECT t.dt, t.UserID, '127.0.0.1',
  ROUND(FLOOR(t.nLat / 100) + (t.nLat - FLOOR(t.nLat / 100) * 100) / 60, 8),
  ROUND(FLOOR(t.nLng / 100) + (t.nLng - FLOOR(t.nLng / 100) * 100) / 60, 8),
  t.Alt, ROUND(t.knots * 1.852, 2), t.Dir, t.HDOP, t.Out1, t.Out2, t.In1, t.In2,
  ROUND(t.BattRaw * 4.6 * 11 / 4096, 2),
  ROUND(t.FuelRaw * 4.6 * 11 / (49152 - t.FuelRaw * 4.6 * 11) * 100),
  t.AD3, t.AD4, t.AD5, t.AD6, t.AD7, t.AD8, t.BaseID, t.CSQ, t.Journey,
  CONCAT(DATE_FORMAT(t.dt, '%H%i%s'), '.000,A,', t.nLat, ',N,', LPAD(t.nLng, 10, '0'), ',E,', t.knots, ',', t.Dir, ',', DATE_FORMAT(t.dt, '%d%m%y'),
    '|', t.HDOP, '|', t.Alt, '|',
    IF(t.Kind = 'V',
       CONCAT(t.Out1, t.Out2, t.In1, t.In2, '|',
              CONCAT_WS(',', LPAD(HEX(t.BattRaw), 4, '0'), LPAD(HEX(t.FuelRaw), 4, '0'), LPAD(HEX(t.AD3), 4, '0'), LPAD(HEX(t.AD4), 4, '0'),
                        LPAD(HEX(t.AD5), 4, '0'), LPAD(HEX(t.AD6), 4, '0'), LPAD(HEX(t.AD7), 4, '0'), LPAD(HEX(t.AD8), 4, '0')),
              '|', t.BaseID, '|', LPAD(HEX(t.CSQ), 2, '0'), '|', LPAD(HEX(t.Journey), 4, '0')),
       CONCAT('0', t.Out1, t.Out2, t.AD3)))
FROM (
  SELECT s.*,
    IF(s.DayOff = 1, @today - INTERVAL 1 DAY + INTERVAL FLOOR(86400 * s.Frac) SECOND,
                     @today + INTERVAL FLOOR(@sec * s.Frac) SECOND) AS dt,
    CAST(FLOOR(s.Lat) * 100 + (s.Lat - FLOOR(s.Lat)) * 60 AS DECIMAL(9,4)) AS nLat,
    CAST(FLOOR(s.Lng) * 100 + (s.Lng - FLOOR(s.Lng)) * 60 AS DECIMAL(10,4)) AS nLng,
    CAST(s.Kmh / 1.852 AS DECIMAL(6,2)) AS knots
  FROM seed_track s
) t
ORDER BY t.dt;

DROP TEMPORARY TABLE seed_track;

-- EnumAlarm values: &H11 = OverSpeed, &H1 = SOSButton_Pressed_Input1_Active.
INSERT INTO GPSalarms (DateAndTime, UserID, AlarmID) VALUES
  (@today + INTERVAL FLOOR(@sec * 0.800) SECOND, 1001, 17),
  (@today + INTERVAL FLOOR(@sec * 0.750) SECOND, 1002, 1);

-- What the stats panel shows for the two units.
UPDATE GPSusers SET Company = 'Northwind Deliveries', Address = '12 Egnatia Street', City = 'Thessaloniki', Country = 'Greece', DeviceSIM = '+30 690 0001001' WHERE ID = 1001;
UPDATE GPSusers SET Company = 'Northwind Deliveries', Address = '3 Tsimiski Street', City = 'Thessaloniki', Country = 'Greece', DeviceSIM = '+30 690 0001002' WHERE ID = 1002;
