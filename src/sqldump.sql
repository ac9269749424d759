-- dashboard main database for MariaDB / MySQL.
-- CreateDB reads this file and runs it as one command text on a connection
-- that has no database selected, so it creates the database first.
-- Plain statements only: no DELIMITER, no client commands, no user variables.
-- Table names are case sensitive on Linux: keep the spellings below.
-- Every statement may run again on an existing database without harm.

CREATE DATABASE IF NOT EXISTS dashboard CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;
USE dashboard;

-- Users and settings ---------------------------------------------------------

-- Password holds simple3des cipher text (Base64) or an empty string, never NULL.
CREATE TABLE IF NOT EXISTS users (
  Id int NOT NULL,
  Login varchar(255) NOT NULL DEFAULT '',
  Password varchar(255) NOT NULL DEFAULT '',
  Name varchar(255) NOT NULL DEFAULT '',
  JobTitle varchar(255) NOT NULL DEFAULT '',
  Department varchar(255) NOT NULL DEFAULT '',
  Company varchar(255) NOT NULL DEFAULT '',
  Account int NOT NULL DEFAULT 0,
  Active int NOT NULL DEFAULT 1,
  PRIMARY KEY (Id)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- userid 0 is global. sectionid is UserSections (Common = db_version = 0, Devices = 1).
CREATE TABLE IF NOT EXISTS usersettings (
  userid int NOT NULL DEFAULT 0,
  sectionid int NOT NULL DEFAULT 0,
  sectiontyp int NOT NULL DEFAULT 0,
  paramid int NOT NULL DEFAULT 0,
  paramvalue text NOT NULL DEFAULT '',
  PRIMARY KEY (userid, sectionid, sectiontyp, paramid)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE TABLE IF NOT EXISTS dashlog (
  id int NOT NULL,
  logaction varchar(255) NOT NULL DEFAULT '',
  msg text,
  userid int NOT NULL DEFAULT 0,
  username varchar(255) NOT NULL DEFAULT '',
  hostname varchar(255) NOT NULL DEFAULT '',
  logdate datetime DEFAULT NULL,
  PRIMARY KEY (id),
  KEY ix_dashlog_logdate (logdate)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- Stays empty: no licence key is shipped; the program then runs in its demo mode.
CREATE TABLE IF NOT EXISTS licenses (
  id int NOT NULL,
  licensekey varchar(1024) NOT NULL DEFAULT '',
  lhash1 varchar(255) DEFAULT NULL,
  lhash2 varchar(1024) DEFAULT NULL,
  lhash3 varchar(1024) DEFAULT NULL,
  active int NOT NULL DEFAULT 1,
  PRIMARY KEY (id)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- Devices --------------------------------------------------------------------

-- id is ModSQL.Manufacturer (MICROSCAN 1, Axicon 2, Rea 3, Datalogic 4).
CREATE TABLE IF NOT EXISTS devicemanufactorer (
  id int NOT NULL,
  manufactorer varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (id)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- id is the DeviceType value (index of DeviceImages, at most 100); id 12 is the
-- Axicon 2D CSV import. typ: 1 verifier, 2 validator. icon: image bytes or NULL.
CREATE TABLE IF NOT EXISTS devicetyp (
  id int NOT NULL,
  name varchar(255) NOT NULL DEFAULT '',
  series varchar(255) NOT NULL DEFAULT '',
  manufactorer int NOT NULL DEFAULT 0,
  caldays int NOT NULL DEFAULT 365,
  typ int DEFAULT 1,
  icon mediumblob DEFAULT NULL,
  PRIMARY KEY (id),
  UNIQUE KEY ux_devicetyp_name (name)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE TABLE IF NOT EXISTS devices (
  id int NOT NULL,
  name varchar(255) NOT NULL DEFAULT '',
  location varchar(255) NOT NULL DEFAULT '',
  devicetyp int NOT NULL DEFAULT 0,
  serial varchar(255) NOT NULL DEFAULT '',
  software varchar(255) NOT NULL DEFAULT '',
  scanpath varchar(1024) NOT NULL DEFAULT '',
  syncpath varchar(1024) NOT NULL DEFAULT '',
  syncfile varchar(1024) NOT NULL DEFAULT '',
  lastsync datetime DEFAULT NULL,
  lastcal datetime DEFAULT NULL,
  lastservice datetime DEFAULT NULL,
  servicetime int DEFAULT 0,
  active int NOT NULL DEFAULT 0,
  PRIMARY KEY (id)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- One row per device. dbpass is simple3des cipher text. dbms: 0 MySQL, 1 MSSQL, 2 OLEDB.
CREATE TABLE IF NOT EXISTS devicedb (
  id int NOT NULL,
  devid int NOT NULL DEFAULT 0,
  dbserial varchar(255) NOT NULL DEFAULT '',
  dbname varchar(1024) NOT NULL DEFAULT '',
  dbserver varchar(255) NOT NULL DEFAULT '',
  dbport int NOT NULL DEFAULT 0,
  dbuser varchar(255) NOT NULL DEFAULT '',
  dbpass varchar(1024) NOT NULL DEFAULT '',
  dbms int NOT NULL DEFAULT 0,
  PRIMARY KEY (id),
  KEY ix_devicedb_devid (devid)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- Measurement data -----------------------------------------------------------

-- SectorID is text: the sync writes it quoted and writes an empty string for NULL.
-- MeasureError is never written by the sync, so it must default to 0.
CREATE TABLE IF NOT EXISTS Reports (
  DeviceID int NOT NULL DEFAULT 0,
  ReportID int NOT NULL DEFAULT 0,
  SectorID varchar(255) NOT NULL DEFAULT '',
  LclTime datetime DEFAULT NULL,
  GmtTime datetime DEFAULT NULL,
  X1 int NOT NULL DEFAULT 0,
  Y1 int NOT NULL DEFAULT 0,
  SizeX int NOT NULL DEFAULT 0,
  SizeY int NOT NULL DEFAULT 0,
  Thumbnail longblob DEFAULT NULL,
  Reference text NOT NULL DEFAULT '',
  OverallGrade text NOT NULL DEFAULT '',
  DecodedText text NOT NULL DEFAULT '',
  MeasureError int NOT NULL DEFAULT 0,
  Uuid varchar(255) NOT NULL DEFAULT '',
  PRIMARY KEY (DeviceID, ReportID),
  KEY ix_reports_lcltime (LclTime)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- No unique key: a ParameterName repeats within a report (Warning, Text, Color).
CREATE TABLE IF NOT EXISTS ReportData (
  DeviceID int NOT NULL DEFAULT 0,
  ReportID int NOT NULL DEFAULT 0,
  ParameterName varchar(255) NOT NULL DEFAULT '',
  ParameterValue text NOT NULL DEFAULT '',
  Category int NOT NULL DEFAULT 0,
  Sequence int NOT NULL DEFAULT 0,
  KEY ix_reportdata_report (DeviceID, ReportID, ParameterName)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE TABLE IF NOT EXISTS Comments (
  DeviceID int NOT NULL DEFAULT 0,
  ReportID int NOT NULL DEFAULT 0,
  CommentText longtext,
  PRIMARY KEY (DeviceID, ReportID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE TABLE IF NOT EXISTS AuditTrail (
  DeviceID int NOT NULL DEFAULT 0,
  LclTime datetime DEFAULT NULL,
  GmtTime datetime DEFAULT NULL,
  OperatorID varchar(255) DEFAULT NULL,
  Message text,
  KEY ix_audittrail_device (DeviceID, LclTime)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE TABLE IF NOT EXISTS CalibrationHistory (
  DeviceID int NOT NULL DEFAULT 0,
  LclTime datetime DEFAULT NULL,
  GmtTime datetime DEFAULT NULL,
  OperatorID varchar(255) DEFAULT NULL,
  OperatorName varchar(255) DEFAULT NULL,
  Exposure double DEFAULT NULL,
  Decodability varchar(255) DEFAULT NULL,
  Contrast varchar(255) DEFAULT NULL,
  Modulation varchar(255) DEFAULT NULL,
  Rmax varchar(255) DEFAULT NULL,
  Vavg varchar(255) DEFAULT NULL,
  SerialNumber varchar(255) DEFAULT NULL,
  FieldOfView double DEFAULT NULL,
  KEY ix_calibrationhistory_device (DeviceID, LclTime)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

-- Definitions and texts ------------------------------------------------------

-- Physical column order matters: UpdateDB inserts rows without a column list.
-- ReportParam holds the German captions, ReportParam_en the English ones;
-- ParameterName is the same in both. ValueTyp is ParamValueTyp (0 text, 1 number).
CREATE TABLE IF NOT EXISTS ReportParam (
  ID int NOT NULL,
  ParameterName varchar(255) NOT NULL DEFAULT '',
  ParameterCaption varchar(255) NOT NULL DEFAULT '',
  ParameterShort varchar(64) NOT NULL DEFAULT '',
  ParameterLong varchar(255) NOT NULL DEFAULT '',
  ParameterTooltip varchar(1024) NOT NULL DEFAULT '',
  AnsiColor int NOT NULL DEFAULT 0,
  Show1D int NOT NULL DEFAULT 0,
  Show2D int NOT NULL DEFAULT 0,
  Section int NOT NULL DEFAULT 0,
  ValueTyp int NOT NULL DEFAULT 0,
  PrintWidth int NOT NULL DEFAULT 18,
  PRIMARY KEY (ID)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE TABLE IF NOT EXISTS ReportParam_en LIKE ReportParam;

-- Only rows with HintIdx = 1 are read. Hints serves every language but en.
CREATE TABLE IF NOT EXISTS Hints (
  Hint varchar(255) NOT NULL DEFAULT '',
  HintIdx int NOT NULL DEFAULT 1,
  HintText longtext,
  HintText2 longtext,
  PRIMARY KEY (Hint, HintIdx)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE TABLE IF NOT EXISTS Hints_en LIKE Hints;

-- Toolbox texts. xpssubcategory is ToolBoxView (GS1 1, Product 3). xpsdata is
-- text because the program writes it quoted (a number or an empty string).
CREATE TABLE IF NOT EXISTS xps (
  xpsgroup int NOT NULL DEFAULT 0,
  xpscategory int NOT NULL DEFAULT 0,
  xpssubcategory int NOT NULL DEFAULT 0,
  xpsitem int NOT NULL DEFAULT 0,
  xpssubitem int NOT NULL DEFAULT 0,
  xpsitemname varchar(255) NOT NULL DEFAULT '',
  xpssub1 varchar(1024) NOT NULL DEFAULT '',
  xpssub2 varchar(1024) NOT NULL DEFAULT '',
  xpssub3 varchar(1024) NOT NULL DEFAULT '',
  xpsdata varchar(1024) NOT NULL DEFAULT '',
  xpstext longtext NOT NULL,
  PRIMARY KEY (xpsgroup, xpscategory, xpssubcategory, xpsitem, xpssubitem)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4 COLLATE=utf8mb4_unicode_ci;

CREATE TABLE IF NOT EXISTS xps_en LIKE xps;

-- Seed rows ------------------------------------------------------------------

-- Version of the schema: userid 0, UserSections.db_version (0), key 0, paramid 0.
INSERT IGNORE INTO usersettings (userid, sectionid, sectiontyp, paramid, paramvalue) VALUES
  (0, 0, 0, 0, '1.0.0');

-- Administrator: Id 1, Account 1. Password is the simple3des cipher text of the
-- initial password admin (change it after the first login).
INSERT IGNORE INTO users (Id, Login, Password, Name, JobTitle, Department, Company, Account, Active) VALUES
  (1, 'admin', 'TiM4n3ezzvEKemjt1vaLqA==', 'Administrator', '', '', '', 1, 1);

INSERT IGNORE INTO devicemanufactorer (id, manufactorer) VALUES
  (1, 'Microscan'),
  (2, 'Axicon'),
  (3, 'REA'),
  (4, 'Datalogic');

-- The device panels choose their picture by name: 9505, 9510, 9570, 9580, 9585,
-- 6000, 6500, 7000, VeriCube, 15500; others get the generic icon.
INSERT IGNORE INTO devicetyp (id, name, series, manufactorer, caldays, typ, icon) VALUES
  (1, '9505', 'LVS-9505', 1, 365, 1, NULL),
  (2, '9510', 'LVS-9510', 1, 365, 1, NULL),
  (3, '9570', 'LVS-9570', 1, 365, 1, NULL),
  (4, '9580', 'LVS-9580', 1, 365, 1, NULL),
  (5, '9585', 'LVS-9585', 1, 365, 1, NULL),
  (6, '6000', 'PC-6000', 2, 365, 1, NULL),
  (7, '6500', 'PC-6500', 2, 365, 1, NULL),
  (8, '7000', 'PC-7000', 2, 365, 1, NULL),
  (9, 'VeriCube', 'REA VeriCube', 3, 365, 1, NULL),
  (10, 'Validator', 'Scanner', 4, 365, 2, NULL),
  (12, '15500', 'PC-15500', 2, 365, 1, NULL);

-- ReportParam: all 82 rows, ID 0 to 81 without gaps.
-- 0 to 43 are the parameter names the program itself reads or writes,
-- 44 to 57 further ISO 15416 and 15415 parameters, 58 to 81 as in UpdateDB.
-- Columns: ID, ParameterName, ParameterCaption, ParameterShort, ParameterLong,
-- ParameterTooltip, AnsiColor, Show1D, Show2D, Section, ValueTyp, PrintWidth.
INSERT IGNORE INTO ReportParam
  (ID, ParameterName, ParameterCaption, ParameterShort, ParameterLong, ParameterTooltip, AnsiColor, Show1D, Show2D, Section, ValueTyp, PrintWidth) VALUES
  (0, 'Overall grade', 'Gesamtnote', 'Overall', 'Gesamtnote', 'Gesamtnote der Messung', 0, 1, 1, 0, 0, 25),
  (1, 'Reference', 'Referenz', 'Ref.', 'Referenz', 'Referenz der Messung', 0, 1, 1, 0, 0, 30),
  (2, 'additional Reference', 'Zusatzreferenz', 'Ref. 2', 'Zusätzliche Referenz', 'Zusätzliche Referenz der Messung', 0, 1, 1, 0, 0, 30),
  (3, 'Warning', 'Warnung', 'Warn.', 'Warnung', 'Warnung des Prüfgeräts', 0, 1, 1, 0, 0, 40),
  (4, 'Symbology', 'Symbologie', 'Symb.', 'Symbologie', 'Art des Codes', 0, 1, 1, 0, 0, 25),
  (5, 'Decoded text', 'Dekodierter Text', 'Decoded', 'Dekodierter Text', 'Inhalt des Codes', 0, 1, 1, 0, 0, 40),
  (6, 'Xdim', 'X-Modul', 'Xdim', 'X-Modul', 'Breite des schmalsten Elements', 0, 1, 1, 4, 1, 18),
  (7, 'Bar height', 'Balkenhöhe', 'BH', 'Balkenhöhe', 'Höhe der Balken', 0, 1, 0, 4, 1, 18),
  (8, 'Decode', 'Dekodierung', 'Dec', 'Dekodierung', 'Dekodierung nach Referenzalgorithmus', 1, 1, 1, 1, 1, 18),
  (9, 'Contrast', 'Symbolkontrast', 'SC', 'Symbolkontrast', 'Differenz zwischen größter und kleinster Reflexion', 1, 1, 1, 1, 1, 18),
  (10, 'Min Reflect', 'Minimale Reflexion', 'MinR', 'Minimale Reflexion', 'Kleinste Reflexion im Verhältnis zur größten', 1, 1, 0, 1, 1, 18),
  (11, 'Minimum EC', 'Minimaler Kantenkontrast', 'ECmin', 'Minimaler Kantenkontrast', 'Kleinster Kontrast zwischen benachbarten Elementen', 1, 1, 0, 1, 1, 18),
  (12, 'Modulation', 'Modulation', 'MOD', 'Modulation', 'Kantenkontrast im Verhältnis zum Symbolkontrast', 1, 1, 1, 1, 1, 18),
  (13, 'Decodability', 'Dekodierbarkeit', 'Decod.', 'Dekodierbarkeit', 'Abstand der Elementbreiten zu den Dekodiergrenzen', 1, 1, 0, 1, 1, 18),
  (14, 'Defects', 'Defekte', 'Def.', 'Defekte', 'Störungen innerhalb der Elemente', 1, 1, 0, 1, 1, 18),
  (15, 'Quiet zone', 'Ruhezone', 'QZ', 'Ruhezone', 'Freiraum vor und hinter dem Code', 1, 1, 0, 1, 1, 18),
  (16, 'Reflectance margin', 'Reflexionsreserve', 'RM', 'Reflexionsreserve', 'Abstand der Modulreflexion zur Schwelle', 1, 0, 1, 3, 1, 18),
  (17, 'Rmin', 'Rmin', 'Rmin', 'Kleinste Reflexion', 'Kleinster Reflexionswert in Prozent', 0, 1, 1, 1, 1, 18),
  (18, 'Rmax', 'Rmax', 'Rmax', 'Größte Reflexion', 'Größter Reflexionswert in Prozent', 0, 1, 1, 1, 1, 18),
  (19, 'GT', 'Globale Schwelle', 'GT', 'Globale Schwelle', 'Globale Schwelle zwischen hell und dunkel', 0, 0, 1, 3, 1, 18),
  (20, 'NW ratio', 'Breitenverhältnis', 'N/W', 'Schmal-Breit-Verhältnis', 'Verhältnis von breiten zu schmalen Elementen', 0, 1, 0, 4, 1, 18),
  (21, 'Bar growth', 'Balkenzuwachs', 'BG', 'Balkenzuwachs', 'Abweichung der Balkenbreite vom Sollwert', 0, 1, 0, 4, 1, 18),
  (22, 'Axial nonuniformity', 'Axiale Ungleichmäßigkeit', 'AN', 'Axiale Ungleichmäßigkeit', 'Abweichung der Modulgröße zwischen den Achsen', 1, 0, 1, 3, 1, 18),
  (23, 'Grid nonuniformity', 'Gitter-Ungleichmäßigkeit', 'GN', 'Gitter-Ungleichmäßigkeit', 'Abweichung der Module vom idealen Gitter', 1, 0, 1, 3, 1, 18),
  (24, 'Unused EC', 'Ungenutzte Fehlerkorrektur', 'UEC', 'Ungenutzte Fehlerkorrektur', 'Anteil der nicht benötigten Fehlerkorrektur', 1, 0, 1, 3, 1, 18),
  (25, 'Fixed pattern damage', 'Beschädigung Suchmuster', 'FPD', 'Beschädigung Suchmuster', 'Beschädigung der festen Muster', 1, 0, 1, 3, 1, 18),
  (26, 'L1', 'L1', 'L1', 'L1 (linke Seite L-Muster)', 'Linke Seite des L-Suchmusters', 1, 0, 1, 3, 1, 18),
  (27, 'L2', 'L2', 'L2', 'L2 (untere Seite L-Muster)', 'Untere Seite des L-Suchmusters', 1, 0, 1, 3, 1, 18),
  (28, 'QZL1', 'QZL1', 'QZL1', 'QZL1 (linke Ruhezone)', 'Linke Ruhezone', 1, 0, 1, 3, 1, 18),
  (29, 'QZL2', 'QZL2', 'QZL2', 'QZL2 (untere Ruhezone)', 'Untere Ruhezone', 1, 0, 1, 3, 1, 18),
  (30, 'CTD', 'CTD', 'CTD', 'CTD (Taktspur-Beschädigung)', 'Beschädigung der Taktspur', 1, 0, 1, 3, 1, 18),
  (31, 'OCTASA', 'OCTASA', 'OCTASA', 'OCTASA (Taktspur und Vollfläche)', 'Taktspur und Vollfläche gesamt', 1, 0, 1, 3, 1, 18),
  (32, 'X print growth', 'Druckzuwachs X', 'PGX', 'Druckzuwachs X', 'Druckzuwachs in x Richtung', 0, 0, 1, 4, 1, 18),
  (33, 'Y print growth', 'Druckzuwachs Y', 'PGY', 'Druckzuwachs Y', 'Druckzuwachs in y Richtung', 0, 0, 1, 4, 1, 18),
  (34, 'Application standard', 'Anwendungsnorm', 'Std.', 'Anwendungsnorm', 'Norm der Anwendung', 0, 1, 1, 0, 0, 30),
  (35, 'Effective aperture', 'Wirksame Apertur', 'Apert.', 'Wirksame Apertur', 'Wirksame Messblende', 0, 1, 1, 0, 0, 18),
  (36, 'Lighting', 'Beleuchtung', 'Light', 'Beleuchtung', 'Art der Beleuchtung', 0, 1, 1, 0, 0, 18),
  (37, 'Field of view', 'Bildfeld', 'FoV', 'Bildfeld', 'Größe des Bildfelds', 0, 1, 1, 0, 0, 18),
  (38, 'Operator', 'Bediener', 'Oper.', 'Bediener', 'Bediener der Messung', 0, 1, 1, 0, 0, 20),
  (39, 'Date and time', 'Datum und Uhrzeit', 'Date', 'Datum und Uhrzeit', 'Zeitpunkt der Messung', 0, 1, 1, 0, 0, 25),
  (40, 'Last calibration', 'Letzte Kalibrierung', 'Cal.', 'Letzte Kalibrierung', 'Datum der letzten Kalibrierung', 0, 1, 1, 0, 0, 25),
  (41, 'Serial numbers', 'Seriennummern', 'S/N', 'Seriennummern', 'Seriennummern des Prüfgeräts', 0, 1, 1, 0, 0, 25),
  (42, 'Software product and version', 'Software', 'SW', 'Software und Version', 'Software und Version des Prüfgeräts', 0, 1, 1, 0, 0, 30),
  (43, 'Scan file', 'Scandatei', 'Scan', 'Scandatei', 'Datei mit dem Scan', 0, 1, 1, 0, 0, 25),
  (44, 'Edge determination', 'Kantenbestimmung', 'Edge', 'Kantenbestimmung', 'Anzahl der gefundenen Kanten', 1, 1, 0, 1, 1, 18),
  (45, 'Scan reflectance profile', 'Reflexionsprofil', 'SRP', 'Reflexionsprofil', 'Note des Reflexionsprofils', 0, 1, 0, 1, 1, 18),
  (46, 'Print contrast signal', 'Druckkontrastsignal', 'PCS', 'Druckkontrastsignal', 'Kontrast zwischen Balken und Lücken', 0, 1, 0, 1, 1, 18),
  (47, 'Magnification', 'Vergrößerung', 'Mag.', 'Vergrößerung', 'Vergrößerung im Verhältnis zur Nenngröße', 0, 1, 0, 4, 1, 18),
  (48, 'Bar width reduction', 'Balkenbreitenreduktion', 'BWR', 'Balkenbreitenreduktion', 'Vorgesehene Reduktion der Balkenbreite', 0, 1, 0, 4, 1, 18),
  (49, 'Symbol height', 'Symbolhöhe', 'SymH', 'Symbolhöhe', 'Höhe des Symbols', 0, 1, 1, 4, 1, 18),
  (50, 'Wavelength', 'Wellenlänge', 'WL', 'Wellenlänge', 'Wellenlänge der Beleuchtung', 0, 1, 1, 0, 1, 18),
  (51, 'Check digit', 'Prüfziffer', 'Check', 'Prüfziffer', 'Ergebnis der Prüfzifferkontrolle', 0, 1, 0, 2, 0, 18),
  (52, 'Left quiet zone', 'Ruhezone links', 'LQZ', 'Ruhezone links', 'Freiraum vor dem Code', 0, 1, 0, 4, 1, 18),
  (53, 'Right quiet zone', 'Ruhezone rechts', 'RQZ', 'Ruhezone rechts', 'Freiraum hinter dem Code', 0, 1, 0, 4, 1, 18),
  (54, 'Error correction level', 'Fehlerkorrekturstufe', 'ECL', 'Fehlerkorrekturstufe', 'Stufe der Fehlerkorrektur', 0, 0, 1, 2, 0, 18),
  (55, 'Mask pattern', 'Maskenmuster', 'Mask', 'Maskenmuster', 'Maskenmuster des QR Codes', 0, 0, 2, 2, 0, 18),
  (56, 'Print growth', 'Druckzuwachs', 'PG', 'Druckzuwachs', 'Druckzuwachs der Module', 0, 0, 1, 4, 1, 18),
  (57, 'Distortion', 'Verzerrung', 'Dist.', 'Verzerrung', 'Verzerrung des Symbols', 0, 0, 1, 3, 1, 18),
  (58, 'Version', 'Version', 'Ver.', 'Version', 'QR Code Version', 0, 0, 2, 1, 0, 20),
  (59, 'Version info', 'Version info', 'V.Info', 'Version Info', 'Version Information', 1, 0, 2, 0, 1, 20),
  (60, 'Format info', 'Format Info', 'F.Info', 'Format Info', 'Format Information', 1, 0, 2, 1, 0, 20),
  (61, 'Segment A1', 'Segment A1', 'A1', 'Segment A1', 'Segment A1', 1, 0, 2, 0, 1, 20),
  (62, 'Segment A2', 'Segment A2', 'A2', 'Segment A2', 'Segment A2', 1, 0, 2, 0, 1, 20),
  (63, 'Segment A3', 'Segment A3', 'A3', 'Segment A3', 'Segment A3', 1, 0, 2, 0, 1, 20),
  (64, 'Segment B1', 'Segment B1', 'B1', 'Segment B1', 'Segment B1', 1, 0, 2, 0, 1, 20),
  (65, 'Segment B2', 'Segment B2', 'B2', 'Segment B2', 'Segment B2', 1, 0, 2, 0, 1, 20),
  (66, 'Segment C', 'Segment C', 'C', 'Segment C', 'Segment C', 1, 0, 2, 0, 1, 20),
  (67, 'GS1 Pass/Fail', 'GS1 Datenstruktur', 'GS1 St.', 'GS1 Datenstruktur', 'GS1 Datenstruktur', 0, 1, 1, 2, 0, 18),
  (68, 'GS1 Data Structure Pass/Fail', 'GS1 Datenstruktur', 'GS1 St.', 'GS1 Datenstruktur', 'GS1 Datenstruktur', 0, 1, 1, 2, 0, 18),
  (69, 'Symbol letter grade', 'ANSI Grad', 'ANSI', 'ANSI X3.182 Grad', 'ANSI X3.182 Grad', 0, 0, 0, 0, 1, 12),
  (70, 'Symbol ANSI X3.182 Letter Grade', 'ANSI Grad', 'ANSI', 'ANSI X3.182 Grad', 'ANSI X3.182 Grad', 0, 0, 0, 0, 1, 12),
  (71, 'Cell height', 'X-Modul Höhe', 'CH', 'X-Modul Höhe', 'Größe des X-Moduls in y Richtung', 0, 0, 1, 4, 0, 18),
  (72, 'Cell width', 'X-Modul Breite', 'CW', 'X-Modul Breite', 'Größe des X-Moduls in x Richtung', 0, 0, 1, 4, 0, 18),
  (73, 'Total CW', 'Gesamtzahl Codewörter', 'Total CW', 'Gesamtzahl Codewörter', 'Gesamtzahl Codewörter', 0, 0, 1, 0, 0, 18),
  (74, 'Data CW', 'Daten Codewörter', 'Data CW', 'Daten Codewörter', 'Codewörter mit Dateninhalt', 0, 0, 1, 0, 0, 18),
  (75, 'Corrections', 'Korrekturen', 'Corrections', 'Korrekturen', 'Anzahl der Korrekturen', 0, 0, 1, 0, 0, 18),
  (76, 'Size', 'Größe', 'Size', 'Größe', 'Größe der Matrix', 0, 0, 1, 0, 0, 18),
  (77, 'Contrast uniformity', 'Kontrast Gleichmäßigkeit', 'CU', 'Kontrast Gleichmäßigkeit', 'Kontrast Gleichmäßigkeit', 0, 0, 1, 3, 0, 18),
  (78, 'CQmas remark', 'CQmas Bemerkung', 'CQrem', 'CQmas Bemerkung', 'zusätzliche Bemerkung durch Benutzer', 0, 1, 1, 0, 0, 40),
  (79, 'Uuid', 'Eindeutige ID', 'Uuid', 'Eindeutige ID', 'Eindeutige ID für Messung', 0, 1, 1, 0, 0, 20),
  (80, 'Angle', 'Winkel', 'Winkel', 'Winkel', 'Lage des Codes in Grad', 0, 0, 1, 0, 0, 18),
  (81, 'Structure', 'Struktur', 'Strukt', 'Struktur', 'Barcode Struktur bei 2D Codes', 1, 0, 1, 2, 0, 18);

INSERT IGNORE INTO ReportParam_en
  (ID, ParameterName, ParameterCaption, ParameterShort, ParameterLong, ParameterTooltip, AnsiColor, Show1D, Show2D, Section, ValueTyp, PrintWidth) VALUES
  (0, 'Overall grade', 'Overall grade', 'Overall', 'Overall grade', 'Overall grade of the measurement', 0, 1, 1, 0, 0, 25),
  (1, 'Reference', 'Reference', 'Ref.', 'Reference', 'Reference of the measurement', 0, 1, 1, 0, 0, 30),
  (2, 'additional Reference', 'Additional reference', 'Ref. 2', 'Additional reference', 'Additional reference of the measurement', 0, 1, 1, 0, 0, 30),
  (3, 'Warning', 'Warning', 'Warn.', 'Warning', 'Warning from the verifier', 0, 1, 1, 0, 0, 40),
  (4, 'Symbology', 'Symbology', 'Symb.', 'Symbology', 'Type of the code', 0, 1, 1, 0, 0, 25),
  (5, 'Decoded text', 'Decoded text', 'Decoded', 'Decoded text', 'Content of the code', 0, 1, 1, 0, 0, 40),
  (6, 'Xdim', 'X dimension', 'Xdim', 'X dimension', 'Width of the narrowest element', 0, 1, 1, 4, 1, 18),
  (7, 'Bar height', 'Bar height', 'BH', 'Bar height', 'Height of the bars', 0, 1, 0, 4, 1, 18),
  (8, 'Decode', 'Decode', 'Dec', 'Decode', 'Decode with the reference algorithm', 1, 1, 1, 1, 1, 18),
  (9, 'Contrast', 'Symbol contrast', 'SC', 'Symbol contrast', 'Difference between highest and lowest reflectance', 1, 1, 1, 1, 1, 18),
  (10, 'Min Reflect', 'Minimum reflectance', 'MinR', 'Minimum reflectance', 'Lowest reflectance relative to the highest', 1, 1, 0, 1, 1, 18),
  (11, 'Minimum EC', 'Minimum edge contrast', 'ECmin', 'Minimum edge contrast', 'Smallest contrast between adjacent elements', 1, 1, 0, 1, 1, 18),
  (12, 'Modulation', 'Modulation', 'MOD', 'Modulation', 'Edge contrast relative to symbol contrast', 1, 1, 1, 1, 1, 18),
  (13, 'Decodability', 'Decodability', 'Decod.', 'Decodability', 'Margin of the element widths to the decode limits', 1, 1, 0, 1, 1, 18),
  (14, 'Defects', 'Defects', 'Def.', 'Defects', 'Irregularities within the elements', 1, 1, 0, 1, 1, 18),
  (15, 'Quiet zone', 'Quiet zone', 'QZ', 'Quiet zone', 'Clear space before and after the code', 1, 1, 0, 1, 1, 18),
  (16, 'Reflectance margin', 'Reflectance margin', 'RM', 'Reflectance margin', 'Margin of the module reflectance to the threshold', 1, 0, 1, 3, 1, 18),
  (17, 'Rmin', 'Rmin', 'Rmin', 'Minimum reflectance value', 'Lowest reflectance in percent', 0, 1, 1, 1, 1, 18),
  (18, 'Rmax', 'Rmax', 'Rmax', 'Maximum reflectance value', 'Highest reflectance in percent', 0, 1, 1, 1, 1, 18),
  (19, 'GT', 'Global threshold', 'GT', 'Global threshold', 'Global threshold between light and dark', 0, 0, 1, 3, 1, 18),
  (20, 'NW ratio', 'N/W ratio', 'N/W', 'Narrow to wide ratio', 'Ratio of wide to narrow elements', 0, 1, 0, 4, 1, 18),
  (21, 'Bar growth', 'Bar growth', 'BG', 'Bar growth', 'Deviation of the bar width from nominal', 0, 1, 0, 4, 1, 18),
  (22, 'Axial nonuniformity', 'Axial nonuniformity', 'AN', 'Axial nonuniformity', 'Difference of the module size between the axes', 1, 0, 1, 3, 1, 18),
  (23, 'Grid nonuniformity', 'Grid nonuniformity', 'GN', 'Grid nonuniformity', 'Deviation of the modules from the ideal grid', 1, 0, 1, 3, 1, 18),
  (24, 'Unused EC', 'Unused error correction', 'UEC', 'Unused error correction', 'Share of error correction not needed', 1, 0, 1, 3, 1, 18),
  (25, 'Fixed pattern damage', 'Fixed pattern damage', 'FPD', 'Fixed pattern damage', 'Damage of the fixed patterns', 1, 0, 1, 3, 1, 18),
  (26, 'L1', 'L1', 'L1', 'L1 (left of L finder)', 'Left side of the L finder pattern', 1, 0, 1, 3, 1, 18),
  (27, 'L2', 'L2', 'L2', 'L2 (bottom of L finder)', 'Bottom side of the L finder pattern', 1, 0, 1, 3, 1, 18),
  (28, 'QZL1', 'QZL1', 'QZL1', 'QZL1 (left quiet zone)', 'Left quiet zone', 1, 0, 1, 3, 1, 18),
  (29, 'QZL2', 'QZL2', 'QZL2', 'QZL2 (bottom quiet zone)', 'Bottom quiet zone', 1, 0, 1, 3, 1, 18),
  (30, 'CTD', 'CTD', 'CTD', 'CTD (clock track damage)', 'Damage of the clock track', 1, 0, 1, 3, 1, 18),
  (31, 'OCTASA', 'OCTASA', 'OCTASA', 'OCTASA (overall clock track and solid area)', 'Overall clock track and solid area', 1, 0, 1, 3, 1, 18),
  (32, 'X print growth', 'X print growth', 'PGX', 'X print growth', 'Print growth in x direction', 0, 0, 1, 4, 1, 18),
  (33, 'Y print growth', 'Y print growth', 'PGY', 'Y print growth', 'Print growth in y direction', 0, 0, 1, 4, 1, 18),
  (34, 'Application standard', 'Application standard', 'Std.', 'Application standard', 'Standard of the application', 0, 1, 1, 0, 0, 30),
  (35, 'Effective aperture', 'Effective aperture', 'Apert.', 'Effective aperture', 'Effective measuring aperture', 0, 1, 1, 0, 0, 18),
  (36, 'Lighting', 'Lighting', 'Light', 'Lighting', 'Kind of lighting', 0, 1, 1, 0, 0, 18),
  (37, 'Field of view', 'Field of view', 'FoV', 'Field of view', 'Size of the field of view', 0, 1, 1, 0, 0, 18),
  (38, 'Operator', 'Operator', 'Oper.', 'Operator', 'Operator of the measurement', 0, 1, 1, 0, 0, 20),
  (39, 'Date and time', 'Date and time', 'Date', 'Date and time', 'Time of the measurement', 0, 1, 1, 0, 0, 25),
  (40, 'Last calibration', 'Last calibration', 'Cal.', 'Last calibration', 'Date of the last calibration', 0, 1, 1, 0, 0, 25),
  (41, 'Serial numbers', 'Serial numbers', 'S/N', 'Serial numbers', 'Serial numbers of the verifier', 0, 1, 1, 0, 0, 25),
  (42, 'Software product and version', 'Software', 'SW', 'Software product and version', 'Software product and version of the verifier', 0, 1, 1, 0, 0, 30),
  (43, 'Scan file', 'Scan file', 'Scan', 'Scan file', 'File holding the scan', 0, 1, 1, 0, 0, 25),
  (44, 'Edge determination', 'Edge determination', 'Edge', 'Edge determination', 'Number of edges found', 1, 1, 0, 1, 1, 18),
  (45, 'Scan reflectance profile', 'Scan reflectance profile', 'SRP', 'Scan reflectance profile', 'Grade of the scan reflectance profile', 0, 1, 0, 1, 1, 18),
  (46, 'Print contrast signal', 'Print contrast signal', 'PCS', 'Print contrast signal', 'Contrast between bars and spaces', 0, 1, 0, 1, 1, 18),
  (47, 'Magnification', 'Magnification', 'Mag.', 'Magnification', 'Size relative to the nominal size', 0, 1, 0, 4, 1, 18),
  (48, 'Bar width reduction', 'Bar width reduction', 'BWR', 'Bar width reduction', 'Intended reduction of the bar width', 0, 1, 0, 4, 1, 18),
  (49, 'Symbol height', 'Symbol height', 'SymH', 'Symbol height', 'Height of the symbol', 0, 1, 1, 4, 1, 18),
  (50, 'Wavelength', 'Wavelength', 'WL', 'Wavelength', 'Wavelength of the lighting', 0, 1, 1, 0, 1, 18),
  (51, 'Check digit', 'Check digit', 'Check', 'Check digit', 'Result of the check digit test', 0, 1, 0, 2, 0, 18),
  (52, 'Left quiet zone', 'Left quiet zone', 'LQZ', 'Left quiet zone', 'Clear space before the code', 0, 1, 0, 4, 1, 18),
  (53, 'Right quiet zone', 'Right quiet zone', 'RQZ', 'Right quiet zone', 'Clear space after the code', 0, 1, 0, 4, 1, 18),
  (54, 'Error correction level', 'Error correction level', 'ECL', 'Error correction level', 'Level of error correction', 0, 0, 1, 2, 0, 18),
  (55, 'Mask pattern', 'Mask pattern', 'Mask', 'Mask pattern', 'Mask pattern of the QR Code', 0, 0, 2, 2, 0, 18),
  (56, 'Print growth', 'Print growth', 'PG', 'Print growth', 'Print growth of the modules', 0, 0, 1, 4, 1, 18),
  (57, 'Distortion', 'Distortion', 'Dist.', 'Distortion', 'Distortion of the symbol', 0, 0, 1, 3, 1, 18),
  (58, 'Version', 'Version', 'Ver.', 'Version', 'QR Code Version', 0, 0, 2, 1, 0, 20),
  (59, 'Version info', 'Version info', 'V.Info', 'Version Info', 'Version Information', 1, 0, 2, 0, 1, 20),
  (60, 'Format info', 'Format Info', 'F.Info', 'Format Info', 'Format Information', 1, 0, 2, 1, 0, 20),
  (61, 'Segment A1', 'Segment A1', 'A1', 'Segment A1', 'Segment A1', 1, 0, 2, 0, 1, 20),
  (62, 'Segment A2', 'Segment A2', 'A2', 'Segment A2', 'Segment A2', 1, 0, 2, 0, 1, 20),
  (63, 'Segment A3', 'Segment A3', 'A3', 'Segment A3', 'Segment A3', 1, 0, 2, 0, 1, 20),
  (64, 'Segment B1', 'Segment B1', 'B1', 'Segment B1', 'Segment B1', 1, 0, 2, 0, 1, 20),
  (65, 'Segment B2', 'Segment B2', 'B2', 'Segment B2', 'Segment B2', 1, 0, 2, 0, 1, 20),
  (66, 'Segment C', 'Segment C', 'C', 'Segment C', 'Segment C', 1, 0, 2, 0, 1, 20),
  (67, 'GS1 Pass/Fail', 'GS1 Data Structure', 'GS1 St.', 'GS1 Data Structure', 'GS1 Data Structure', 0, 1, 1, 2, 0, 18),
  (68, 'GS1 Data Structure Pass/Fail', 'GS1 Data Structure', 'GS1 St.', 'GS1 Data Structure', 'GS1 Data Structure', 0, 1, 1, 2, 0, 18),
  (69, 'Symbol letter grade', 'ANSI grade', 'ANSI', 'ANSI X3.182 letter grade', 'ANSI X3.182 letter grade', 0, 0, 0, 0, 1, 12),
  (70, 'Symbol ANSI X3.182 Letter Grade', 'ANSI grade', 'ANSI', 'ANSI X3.182 letter grade', 'ANSI X3.182 letter grade', 0, 0, 0, 0, 1, 12),
  (71, 'Cell height', 'Cell height', 'CH', 'Cell height', 'X dimension for y', 0, 0, 1, 4, 0, 18),
  (72, 'Cell width', 'Cell width', 'CW', 'Cell width', 'X dimension for x', 0, 0, 1, 4, 0, 18),
  (73, 'Total CW', 'Total CW', 'Total CW', 'Total CW', 'Total number of Codewords', 0, 0, 1, 0, 0, 18),
  (74, 'Data CW', 'Data CW', 'Data CW', 'Data CW', 'Codewords with data content', 0, 0, 1, 0, 0, 18),
  (75, 'Corrections', 'Corrections', 'Corrections', 'Corrections', 'Number of corrections', 0, 0, 1, 0, 0, 18),
  (76, 'Size', 'Size', 'Size', 'Size', 'Size of the matrix', 0, 0, 1, 0, 0, 18),
  (77, 'Contrast uniformity', 'Contrast uniformity', 'CU', 'Contrast uniformity', 'Contrast uniformity', 0, 0, 1, 3, 0, 18),
  (78, 'CQmas remark', 'CQmas remark', 'CQrem', 'CQmas remark', 'additional remark from operator', 0, 1, 1, 0, 0, 40),
  (79, 'Uuid', 'Unique id', 'Uuid', 'Unique id', 'Unique id for measurement', 0, 1, 1, 0, 0, 20),
  (80, 'Angle', 'Angle', 'Angle', 'Angle', 'Position of the code in degrees', 0, 0, 1, 0, 0, 18),
  (81, 'Structure', 'Structure', 'Struct', 'Structure', 'Structure of 2D Codes', 1, 0, 1, 2, 0, 18);

-- GS1 reference of the Toolbox: group 1, category 1, subcategory 1 (ToolBoxView.GS1).
-- Item 1 are the menu tiles (xpssub1 to 3 their three lines), item 2 the buttons
-- under GS1 in the left panel (xpsitemname their text). xpstext is RTF; the
-- backslashes are doubled for the SQL string.
INSERT IGNORE INTO xps (xpsgroup, xpscategory, xpssubcategory, xpsitem, xpssubitem, xpsitemname, xpssub1, xpssub2, xpssub3, xpsdata, xpstext) VALUES
  (1, 1, 1, 1, 1, '00', 'AI (00)', 'SSCC', 'n2+n18', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (00) SSCC\\b0\\par\\fs22 Nummer der Versandeinheit (Serial Shipping Container Code): 18 Ziffern, die letzte ist eine Pr\\''fcfziffer.\\par}'),
  (1, 1, 1, 1, 2, '01', 'AI (01)', 'GTIN', 'n2+n14', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (01) GTIN\\b0\\par\\fs22 Globale Artikelnummer (Global Trade Item Number): 14 Ziffern, die letzte ist eine Pr\\''fcfziffer.\\par}'),
  (1, 1, 1, 1, 3, '10', 'AI (10)', 'Charge', 'n2+x..20', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (10) Charge\\b0\\par\\fs22 Chargen- oder Losnummer: bis zu 20 Zeichen, variabel lang; folgt ein weiteres Element, endet es mit FNC1.\\par}'),
  (1, 1, 1, 1, 4, '17', 'AI (17)', 'Verfalldatum', 'n2+n6', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (17) Verfalldatum\\b0\\par\\fs22 Verfalldatum als JJMMTT; TT = 00 steht f\\''fcr das Monatsende.\\par}'),
  (1, 1, 1, 1, 5, '21', 'AI (21)', 'Seriennummer', 'n2+x..20', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (21) Seriennummer\\b0\\par\\fs22 Seriennummer: bis zu 20 Zeichen, variabel lang.\\par}'),
  (1, 1, 1, 2, 1, 'GS1-128', '', '', '', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b GS1-128\\b0\\par\\fs22 Code 128 mit FNC1 direkt nach dem Startzeichen; die Daten sind Datenbezeichner (AI) und ihre Werte.\\par}'),
  (1, 1, 1, 2, 2, 'GS1 DataMatrix', '', '', '', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b GS1 DataMatrix\\b0\\par\\fs22 Data Matrix mit FNC1 als erstem Zeichen; die Daten sind Datenbezeichner (AI) und ihre Werte.\\par}');

INSERT IGNORE INTO xps_en (xpsgroup, xpscategory, xpssubcategory, xpsitem, xpssubitem, xpsitemname, xpssub1, xpssub2, xpssub3, xpsdata, xpstext) VALUES
  (1, 1, 1, 1, 1, '00', 'AI (00)', 'SSCC', 'n2+n18', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (00) SSCC\\b0\\par\\fs22 Serial Shipping Container Code: 18 digits, the last one a check digit.\\par}'),
  (1, 1, 1, 1, 2, '01', 'AI (01)', 'GTIN', 'n2+n14', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (01) GTIN\\b0\\par\\fs22 Global Trade Item Number: 14 digits, the last one a check digit.\\par}'),
  (1, 1, 1, 1, 3, '10', 'AI (10)', 'Batch/Lot', 'n2+x..20', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (10) Batch/Lot\\b0\\par\\fs22 Batch or lot number: up to 20 characters, variable length; ends with FNC1 when another element follows.\\par}'),
  (1, 1, 1, 1, 4, '17', 'AI (17)', 'Expiry date', 'n2+n6', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (17) Expiry date\\b0\\par\\fs22 Expiration date as YYMMDD; DD = 00 stands for the end of the month.\\par}'),
  (1, 1, 1, 1, 5, '21', 'AI (21)', 'Serial number', 'n2+x..20', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b AI (21) Serial number\\b0\\par\\fs22 Serial number: up to 20 characters, variable length.\\par}'),
  (1, 1, 1, 2, 1, 'GS1-128', '', '', '', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b GS1-128\\b0\\par\\fs22 Code 128 with FNC1 right after the start character; the data are application identifiers (AI) and their values.\\par}'),
  (1, 1, 1, 2, 2, 'GS1 DataMatrix', '', '', '', '', '{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs28\\b GS1 DataMatrix\\b0\\par\\fs22 Data Matrix with FNC1 as its first character; the data are application identifiers (AI) and their values.\\par}');
