-- Database of the program (MariaDB 10.11): the tables, views, functions, procedures and triggers
-- that its SQL uses. Loaded by setup-db.sh; tables that exist already are kept.
-- Conventions the SQL relies on: ids and 0/1 flags are signed INT (never TINYINT(1)), '1900-01-01'
-- is the empty date, Geloschen 0 live / 2 deleted, strings are NOT NULL DEFAULT ''.

-- ---------------------------------------------------------------------------------------------
-- Tables
-- ---------------------------------------------------------------------------------------------

CREATE TABLE IF NOT EXISTS `_dev_errorlog_clients` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `CompanyID` INT,
  `UserID` INT,
  `Version` VARCHAR(10),
  `Description` TEXT,
  `Stacktrace` TEXT,
  `LastActions` TEXT,
  `DateCreate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `abteilung` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Farbe` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `abwkommentar` (
  `ID` INT NOT NULL,
  `Name` VARCHAR(100) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `abwkonten` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Id_Head` INT NOT NULL DEFAULT 0,
  `MitarbeiterID` INT,
  `TurnusID` INT NOT NULL DEFAULT 0,
  `GrundID` INT,
  `Tagesdatum` DATE,
  `Wert` DECIMAL(10,4) NOT NULL DEFAULT 0,
  `AbwKommentarID` INT,
  `ManKommentar` VARCHAR(255) NOT NULL DEFAULT '',
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateCalc` DATE NOT NULL DEFAULT '1900-01-01',
  `DateUpdate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `DateCreate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (`ID`),
  KEY (`MitarbeiterID`,`GrundID`,`Tagesdatum`),
  KEY (`Id_Head`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `admin` (
  `AdminFirmaID` INT NOT NULL,
  `MitarbeiterID` INT NOT NULL,
  `DateCreate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (`AdminFirmaID`,`MitarbeiterID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `admin_global` (
  `MitarbeiterID` INT NOT NULL,
  PRIMARY KEY (`MitarbeiterID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `cal_item` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `StartTime` DATETIME,
  `EndTime` DATETIME,
  `ARGB` INT NOT NULL DEFAULT 0,
  `Subject` VARCHAR(100) NOT NULL DEFAULT '',
  `PatternStyle` INT NOT NULL DEFAULT 0,
  `PatternARGB` INT NOT NULL DEFAULT 0,
  `LastEditor_MitarbeiterID` INT,
  `Body` TEXT,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `feiertage` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Datum` DATE,
  `Name` VARCHAR(100) NOT NULL,
  PRIMARY KEY (`ID`),
  UNIQUE KEY (`Datum`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `firma` (
  `ID` INT NOT NULL,
  `Short` VARCHAR(20) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `NameIntern` VARCHAR(255) NOT NULL DEFAULT '',
  `Adresse1` VARCHAR(255) NOT NULL DEFAULT '',
  `Adresse2` VARCHAR(255) NOT NULL DEFAULT '',
  `PLZ` INT NOT NULL DEFAULT 0,
  `Ort` VARCHAR(100) NOT NULL DEFAULT '',
  `Telefon` VARCHAR(50) NOT NULL DEFAULT '',
  `Farbe` INT NOT NULL DEFAULT 0,
  `FirmengruppeID` INT,
  `ApoSMS_User` VARCHAR(100) NOT NULL DEFAULT '',
  `ApoSMS_Pwd` VARCHAR(255) NOT NULL DEFAULT '',
  `AnzEditTage_User` INT NOT NULL DEFAULT 0,
  `AnzEditTage_Admin` INT NOT NULL DEFAULT 0,
  `URL_AliquotOnCreate` INT NOT NULL DEFAULT 0,
  `Token` VARCHAR(64) NOT NULL DEFAULT '',
  `Deviation_PreCheckIn` INT NOT NULL DEFAULT 0,
  `Deviation_PostCheckIn` INT NOT NULL DEFAULT 0,
  `Deviation_PreCheckOut` INT NOT NULL DEFAULT 0,
  `Deviation_PostCheckOut` INT NOT NULL DEFAULT 0,
  `Edition` INT NOT NULL DEFAULT 0,
  `IsLockedOut` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`),
  KEY (`FirmengruppeID`),
  KEY (`Token`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `firma_adinfo` (
  `ID` INT NOT NULL,
  `InstallDate` DATE NULL,
  `DemoEndDate` DATE NULL,
  `InvoiceStartDate` DATE NULL,
  `InvoiceEndDate` DATE NULL,
  `Comment` TEXT NULL,
  `ContractType` INT NOT NULL,
  `WaWi` VARCHAR(50) NOT NULL DEFAULT '',
  `mod_iCal` INT NOT NULL DEFAULT 0,
  `mod_PlannerDisplay` INT NOT NULL DEFAULT 0,
  `mod_Gantner` INT NOT NULL DEFAULT 0,
  `mod_InstantMessenger` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `firma_adinfo_status` (
  `ID` INT NOT NULL,
  `Name` VARCHAR(50) NOT NULL DEFAULT '',
  `Sort` INT NOT NULL DEFAULT 99,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `firma_flags_date` (
  `FirmaID` INT NOT NULL,
  `Flag` VARCHAR(50) NOT NULL,
  `Value` DATETIME NULL,
  PRIMARY KEY (`FirmaID`,`Flag`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `firma_settings` (
  `FirmaID` INT NOT NULL,
  `Key` VARCHAR(100) NOT NULL,
  `Value` VARCHAR(1000) NOT NULL DEFAULT '',
  PRIMARY KEY (`FirmaID`,`Key`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `firmengruppe` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Adresse1` VARCHAR(255) NOT NULL DEFAULT '',
  `Adresse2` VARCHAR(255) NOT NULL DEFAULT '',
  `PLZ` INT NOT NULL DEFAULT 0,
  `Ort` VARCHAR(100) NOT NULL DEFAULT '',
  `Telefon` VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `funktion` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Kurz` VARCHAR(10) NOT NULL DEFAULT '',
  `ShowKurz` INT NOT NULL DEFAULT 0,
  `MinAnzMode` INT NOT NULL DEFAULT 0,
  `MinAnz` INT NOT NULL DEFAULT 0,
  `MinAnzAdvancedFrom` TIME NOT NULL DEFAULT '00:00:00',
  `MinAnzAdvancedTo` TIME NOT NULL DEFAULT '00:00:00',
  `MinAnzAdvanced` VARCHAR(255) NOT NULL DEFAULT '',
  `Farbe` INT NOT NULL DEFAULT 0,
  `AllowFeeEdit` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `istgrund` (
  `ID` INT NOT NULL,
  `FirmaID` INT NOT NULL DEFAULT 0,
  `Zeichen` VARCHAR(10) NOT NULL DEFAULT '',
  `Name` VARCHAR(100) NOT NULL DEFAULT '',
  `Farbe` INT NOT NULL DEFAULT 0,
  `GanztagsGrund` INT NOT NULL DEFAULT 0,
  `NichtInDropdown` INT NOT NULL DEFAULT 0,
  `Ist_IstZeit` INT NOT NULL DEFAULT 0,
  `Visible` INT NOT NULL DEFAULT 1,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `istgrund_farbe` (
  `IstGrundID` INT NOT NULL,
  `FirmaID` INT NOT NULL,
  `Farbe` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`IstGrundID`,`FirmaID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `istgrund_firma` (
  `GrundId` INT NOT NULL,
  `FirmaId` INT NOT NULL,
  `Visible` INT NOT NULL DEFAULT 1,
  PRIMARY KEY (`GrundId`,`FirmaId`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `istzeiten` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `MitarbeiterID` INT,
  `LZ50` DOUBLE NOT NULL DEFAULT 0,
  `LZ75` DOUBLE NOT NULL DEFAULT 0,
  `LZ100` DOUBLE NOT NULL DEFAULT 0,
  `IstZeit` DOUBLE NOT NULL DEFAULT 0,
  `Kommt` DATETIME NOT NULL DEFAULT '1900-01-01',
  `Geht` DATETIME NOT NULL DEFAULT '1900-01-01',
  `Beginn` DATETIME NOT NULL,
  `Ende` DATETIME NOT NULL,
  `TaetigkeitID` INT NOT NULL DEFAULT 0,
  `MABestaetigt` DATETIME NOT NULL DEFAULT '1900-01-01',
  `ChefBestaetigt` DATETIME NOT NULL DEFAULT '1900-01-01',
  `GrundID` INT NOT NULL DEFAULT 1,
  `Status` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (`ID`),
  KEY (`MitarbeiterID`,`Beginn`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `istzeiten_imp` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `MitarbeiterID` INT NOT NULL DEFAULT 0,
  `ExterneMAID` VARCHAR(50) NOT NULL DEFAULT '',
  `FirmaToken` VARCHAR(64) NOT NULL DEFAULT '',
  `Zeitstempel` DATETIME NOT NULL,
  `KoGe` INT NOT NULL DEFAULT 0,
  `GrundID` INT NOT NULL DEFAULT 0,
  `Hostname` VARCHAR(100) NOT NULL DEFAULT '',
  `LocalIP` VARCHAR(50) NOT NULL DEFAULT '',
  `Status` INT NOT NULL DEFAULT 0,
  `BrotherID` INT NOT NULL DEFAULT 0,
  `DateCreate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `istzeiten_imp_log` (
  `ID` INT NOT NULL,
  `MitarbeiterID` INT NOT NULL DEFAULT 0,
  `ExterneMAID` VARCHAR(50) NOT NULL DEFAULT '',
  `FirmaToken` VARCHAR(64) NOT NULL DEFAULT '',
  `Zeitstempel` DATETIME NOT NULL,
  `KoGe` INT NOT NULL DEFAULT 0,
  `GrundID` INT NOT NULL DEFAULT 0,
  `Hostname` VARCHAR(100) NOT NULL DEFAULT '',
  `LocalIP` VARCHAR(50) NOT NULL DEFAULT '',
  `Status` INT NOT NULL DEFAULT 0,
  `BrotherID` INT NOT NULL DEFAULT 0,
  `DateCreate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `istzeiten_log` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `MitarbeiterID` INT,
  `LZ50` DOUBLE,
  `LZ75` DOUBLE,
  `LZ100` DOUBLE,
  `IstZeit` DOUBLE,
  `Kommt` DATETIME,
  `Beginn` DATETIME,
  `Geht` DATETIME,
  `Ende` DATETIME,
  `TaetigkeitID` INT,
  `MABestaetigt` DATETIME,
  `ChefBestaetigt` DATETIME,
  `GrundID` INT,
  `Status` INT,
  `Bearbeiter` VARCHAR(100),
  `Aktion` VARCHAR(255),
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `kvitems` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Bezeichnung` VARCHAR(255) NOT NULL DEFAULT '',
  `KVType` INT NOT NULL DEFAULT 0,
  `NAZ_Beginn` TIME NULL,
  `NAZ_Ende` TIME NULL,
  `NAZ_SA_Beginn` TIME NULL,
  `NAZ_SA_Ende` TIME NULL,
  `NAZ_2412_Ende` TIME NULL,
  `NAZ_3112_Ende` TIME NULL,
  `NAZ_d` DECIMAL(10,4) NULL,
  `NAZ_w` DECIMAL(10,4) NULL,
  `DrUnit` INT NULL,
  `DrInMonths` DECIMAL(10,4) NULL,
  `DrInWeeks` DECIMAL(10,4) NULL,
  `maxNAZ_d_DR` DECIMAL(10,4) NULL,
  `maxNAZ_w_DR` DECIMAL(10,4) NULL,
  `maxUebertragPos_DR` DECIMAL(10,4) NULL,
  `maxUebertragNeg_DR` DECIMAL(10,4) NULL,
  `HAZ_d` DECIMAL(10,4) NULL,
  `HAZ_w` DECIMAL(10,4) NULL,
  `MaxHAZab_d_DR` DECIMAL(10,4) NULL,
  `MaxHAZab_w_DR` DECIMAL(10,4) NULL,
  `HAZab_w` DECIMAL(10,4) NULL,
  `minPause_1hWV` DECIMAL(10,4) NULL,
  `UeZ` DECIMAL(10,4) NULL,
  `UeZ_20bis6_SoFT` DECIMAL(10,4) NULL,
  `LZ_VM_Beginn` TIME NULL,
  `LZ_VM_Ende` TIME NULL,
  `LZ_VM` DECIMAL(10,4) NULL,
  `LZ_NM_Beginn` TIME NULL,
  `LZ_NM_Ende` TIME NULL,
  `LZ_NM` DECIMAL(10,4) NULL,
  `LZ_20bis6_SoFT` DECIMAL(10,4) NULL,
  `LZ_8Dec` DECIMAL(10,4) NULL,
  `LZ_Sa_NM_Beginn` TIME NULL,
  `LZ_Sa_NM_Ende` TIME NULL,
  `LZ_Sa_NM` DECIMAL(10,4) NULL,
  `LZ_Sa_beforeChristmas` DECIMAL(10,4) NULL,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `log_user` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Name` VARCHAR(255) NOT NULL,
  PRIMARY KEY (`ID`),
  UNIQUE KEY (`Name`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `mail_empfaenger` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Mail_NachrichtID` INT,
  `MitarbeiterID` INT,
  `Gesehen` DATETIME NOT NULL DEFAULT '1900-01-01',
  `Gelesen` DATETIME NOT NULL DEFAULT '1900-01-01',
  `Bestaetigt` DATETIME NOT NULL DEFAULT '1900-01-01',
  `Geloschen` INT NOT NULL DEFAULT 0,
  `FolderId` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`),
  KEY (`MitarbeiterID`),
  KEY (`Mail_NachrichtID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `mail_folder` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `UserId` INT,
  `Name` VARCHAR(100) NOT NULL DEFAULT '',
  `SortOrder` INT NOT NULL DEFAULT 0,
  `IsPosteingang` INT NOT NULL DEFAULT 0,
  `Deleted` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `mail_nachricht` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Sender_MitarbeiterID` INT NOT NULL DEFAULT 0,
  `Betreff` VARCHAR(250) NOT NULL DEFAULT '',
  `Body` MEDIUMTEXT,
  `BodySize` INT NOT NULL DEFAULT 0,
  `Important` INT NOT NULL DEFAULT 0,
  `ReadOnly` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `FolderId` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `membergroups` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `membergroups_members` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `MemberGroupID` INT,
  `MitarbeiterID` INT,
  PRIMARY KEY (`ID`),
  UNIQUE KEY (`MemberGroupID`,`MitarbeiterID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `mitarbeiter` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `ExterneMAID` VARCHAR(50) NOT NULL DEFAULT '',
  `Nachname` VARCHAR(100) NOT NULL DEFAULT '',
  `Vorname` VARCHAR(100) NOT NULL DEFAULT '',
  `FirmaID` INT,
  `TaetigkeitID` INT NOT NULL DEFAULT 0,
  `FunktionID` INT NOT NULL DEFAULT 0,
  `AbteilungID` INT NOT NULL DEFAULT 0,
  `Adresse1` VARCHAR(255) NOT NULL DEFAULT '',
  `Adresse2` VARCHAR(255) NOT NULL DEFAULT '',
  `PLZ` INT NOT NULL DEFAULT 0,
  `Ort` VARCHAR(100) NOT NULL DEFAULT '',
  `Email` VARCHAR(255) NOT NULL DEFAULT '',
  `Mobil` VARCHAR(50) NOT NULL DEFAULT '',
  `AnredeID` INT NOT NULL DEFAULT 0,
  `TitelID` INT NOT NULL DEFAULT 0,
  `Kuerzel` VARCHAR(20) NOT NULL DEFAULT '',
  `Geburtsdatum` DATE NOT NULL DEFAULT '1900-01-01',
  `VersNr` DECIMAL(12,0) NULL,
  `EintrittsDatum` DATE NOT NULL DEFAULT '1900-01-01',
  `AustrittsDatum` DATE NOT NULL DEFAULT '1900-01-01',
  `FeiertageLautID` INT NOT NULL DEFAULT 0,
  `IsGleitzeit` INT NOT NULL DEFAULT 0,
  `Farbe` INT NOT NULL DEFAULT 0,
  `Kommentar` VARCHAR(255) NOT NULL DEFAULT '',
  `Benutzername` VARCHAR(250) NOT NULL DEFAULT '',
  `Passwort` VARCHAR(255) NOT NULL DEFAULT '',
  `LastLoginDate` DATETIME NOT NULL DEFAULT '1900-01-01',
  `LastPasswordChangedDate` DATETIME NOT NULL DEFAULT '1900-01-01',
  `IsApproved` INT NOT NULL DEFAULT 0,
  `FailedPasswordAttemptCount` INT NOT NULL DEFAULT 0,
  `IsLockedOut` INT NOT NULL DEFAULT 0,
  `LastLockedOutDate` DATETIME NOT NULL DEFAULT '1900-01-01',
  `IsAutoBook` INT NOT NULL DEFAULT 0,
  `URL_IsAutoCalc` INT NOT NULL DEFAULT 0,
  `URL_IsSechsteWoche` INT NOT NULL DEFAULT 0,
  `URL_SechsteWoche` DATE NOT NULL DEFAULT '1900-01-01',
  `URL_IsSiebteWoche` INT NOT NULL DEFAULT 0,
  `URL_SiebteWoche` DATE NOT NULL DEFAULT '1900-01-01',
  `URL_SiebteWocheEnde` DATE NOT NULL DEFAULT '1900-01-01',
  `URL_IsNeuerAnspruch` INT NOT NULL DEFAULT 0,
  `URL_NeuerAnspruch` DATE NOT NULL DEFAULT '1900-01-01',
  `URL_MonateAliquot` INT NOT NULL DEFAULT 0,
  `IsAlternativeDRStart` INT NOT NULL DEFAULT 0,
  `AlternativeDRStart` DATE NOT NULL DEFAULT '1900-01-01',
  `Token` VARCHAR(255) NOT NULL DEFAULT '',
  `LohnverrMAID` INT NOT NULL DEFAULT 0,
  `Notes` TEXT NULL,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  `PwdHash` VARCHAR(100) NOT NULL DEFAULT '' INVISIBLE,
  `PwdSalt` VARCHAR(100) NOT NULL DEFAULT '' INVISIBLE,
  PRIMARY KEY (`ID`),
  KEY (`FirmaID`),
  KEY (`Benutzername`),
  KEY (`Token`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `mitarbeiter_fp` (
  `MitarbeiterID` INT NOT NULL,
  `FingerType` INT NOT NULL,
  `Template` BLOB NULL,
  `Image` MEDIUMBLOB NULL,
  `Quality` INT NOT NULL DEFAULT 0,
  `CompareIndex` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`MitarbeiterID`,`FingerType`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `mitarbeiter_image` (
  `MitarbeiterID` INT NOT NULL,
  `Image` MEDIUMBLOB NOT NULL,
  `ImageSizeKB` DOUBLE NULL,
  PRIMARY KEY (`MitarbeiterID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `nachtdienst` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `NachtdienstType` INT NOT NULL DEFAULT 0,
  `Beginn` DATE NULL,
  `MyGrp` INT NOT NULL DEFAULT 0,
  `MaxGrp` INT NOT NULL DEFAULT 0,
  `AmountDays` INT NOT NULL DEFAULT 0,
  `DiffDays` INT NOT NULL DEFAULT 0,
  `WDTag` INT NOT NULL DEFAULT 0,
  `WDTagSo` INT NOT NULL DEFAULT 0,
  `WECombine` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `nachtdienst_dienste` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `MitarbeiterID` INT NOT NULL DEFAULT 0,
  `Datum` DATE,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`),
  UNIQUE KEY (`FirmaID`,`Datum`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `nachtdienst_manuell` (
  `FirmaID` INT NOT NULL,
  `Datum` DATE NOT NULL,
  `Status` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`FirmaID`,`Datum`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `nachtdienst_taxgr_ma` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `TaxGrpID` INT,
  `MitarbeiterID` INT,
  `Datum` DATE,
  `Anzahl` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `nachtdienst_taxgruppen` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Kurz` VARCHAR(10) NOT NULL DEFAULT '',
  `Name` VARCHAR(100) NOT NULL DEFAULT '',
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `plannernotes` (
  `FirmaID` INT NOT NULL,
  `Datum` DATE NOT NULL,
  `Value` TEXT NULL,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`FirmaID`,`Datum`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `responsibility` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Name` VARCHAR(250) NOT NULL DEFAULT '',
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `responsibility_ma` (
  `ResponsibilityID` INT NOT NULL,
  `MitarbeiterID` INT NOT NULL,
  PRIMARY KEY (`ResponsibilityID`,`MitarbeiterID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `salesperhour` (
  `FirmaID` INT NOT NULL,
  `Date` DATE NOT NULL,
  `Hour` INT NOT NULL,
  `Amount` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`FirmaID`,`Date`,`Hour`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `salesperhour_imp` (
  `FirmaToken` VARCHAR(64) NOT NULL,
  `date` DATE NOT NULL,
  `hour` INT NOT NULL,
  `amount` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`FirmaToken`,`date`,`hour`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `schoolvacation` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Beginn` DATE,
  `Ende` DATE,
  `Kommentar` VARCHAR(250) NOT NULL DEFAULT '',
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `sessions` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `ConnectionID` BIGINT NOT NULL DEFAULT 0,
  `MitarbeiterID` INT NOT NULL DEFAULT 0,
  `FirmaID` INT,
  `Computername` VARCHAR(100) NOT NULL DEFAULT '',
  `AppVersion` VARCHAR(50) NOT NULL DEFAULT '',
  `Screenresolution` VARCHAR(20) NOT NULL DEFAULT '',
  `Processor` VARCHAR(255) NOT NULL DEFAULT '',
  `LoginZeit` DATETIME,
  PRIMARY KEY (`ID`),
  KEY (`Computername`,`FirmaID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `sessions_log` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Computername` VARCHAR(100),
  `AppVersion` VARCHAR(50),
  `Loginzeit` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `sollzeiten_abwesend` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `MitarbeiterID` INT,
  `Beginn` DATETIME NOT NULL,
  `Ende` DATETIME NOT NULL,
  `Kommentar` VARCHAR(255) NOT NULL DEFAULT '',
  `KommentarSichtbarkeit` INT NOT NULL DEFAULT 0,
  `SumSoll` DECIMAL(10,4) NOT NULL DEFAULT 0,
  `MABestaetigt` DATETIME NOT NULL DEFAULT '1900-01-01',
  `ChefBestaetigt` DATETIME NOT NULL DEFAULT '1900-01-01',
  `ChefBestaetigtUserId` INT NOT NULL DEFAULT 0,
  `GrundID` INT,
  `Status` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `LetzteAktion` VARCHAR(255) NOT NULL DEFAULT '',
  `loguser_Updater` INT NOT NULL DEFAULT 0,
  `loguser_Creator` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  `DateCreate` DATETIME NOT NULL DEFAULT CURRENT_TIMESTAMP,
  PRIMARY KEY (`ID`),
  KEY (`MitarbeiterID`,`Beginn`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `sollzeiten_ohneturnus` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `MitarbeiterID` INT,
  `SollArbeitszeit` DOUBLE NOT NULL DEFAULT 0,
  `LZ50` DOUBLE NOT NULL DEFAULT 0,
  `LZ75` DOUBLE NOT NULL DEFAULT 0,
  `LZ100` DOUBLE NOT NULL DEFAULT 0,
  `SollArbeitszeit_SumTag` DOUBLE NOT NULL DEFAULT 0,
  `Beginn` DATETIME NOT NULL,
  `Ende` DATETIME NOT NULL,
  `TaetigkeitID` INT NOT NULL DEFAULT 0,
  `GrundID` INT NOT NULL DEFAULT 0,
  `MABestaetigt` DATETIME NOT NULL DEFAULT '1900-01-01',
  `ChefBestaetigt` DATETIME NOT NULL DEFAULT '1900-01-01',
  `Kommentar` VARCHAR(255) NOT NULL DEFAULT '',
  `KommentarSichtbarkeit` INT NOT NULL DEFAULT 0,
  `Status` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `LetzteAktion` VARCHAR(255) NOT NULL DEFAULT '',
  `loguser_Updater` INT NOT NULL DEFAULT 0,
  `loguser_Creator` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`),
  KEY (`MitarbeiterID`,`Beginn`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `sz_deviation_rep` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `MitarbeiterID` INT,
  `MABestaetigt` DATETIME NULL,
  `ChefBestaetigt` DATETIME NULL,
  `Kommentar` TEXT NULL,
  `KommentarSichtbarkeit` INT NOT NULL DEFAULT 0,
  `Status` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `loguser_Updater` INT NOT NULL DEFAULT 0,
  `loguser_Creator` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `sz_deviation_rep_lines` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Sz_Deviation_RepID` INT,
  `Time_Start` TIME NOT NULL,
  `Time_End` TIME NOT NULL,
  `TaetigkeitID` INT NOT NULL DEFAULT 0,
  `GrundID` INT NOT NULL DEFAULT 0,
  `EditState` INT NULL,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `sz_deviation_rep_meta` (
  `Sz_Deviation_RepID` INT NOT NULL,
  `Date_Start` DATE NOT NULL,
  `Date_End` DATE NOT NULL,
  `Repeat_Interval` INT NOT NULL DEFAULT 1,
  PRIMARY KEY (`Sz_Deviation_RepID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `taetigkeit` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT,
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Kurz` VARCHAR(10) NOT NULL DEFAULT '',
  `ShowKurz` INT NOT NULL DEFAULT 0,
  `MinAnzMode` INT NOT NULL DEFAULT 0,
  `MinAnz` INT NOT NULL DEFAULT 0,
  `MinAnzAdvancedFrom` TIME NOT NULL DEFAULT '00:00:00',
  `MinAnzAdvancedTo` TIME NOT NULL DEFAULT '00:00:00',
  `MinAnzAdvanced` VARCHAR(255) NOT NULL DEFAULT '',
  `Farbe` INT NOT NULL DEFAULT 0,
  `ForceColor` INT NOT NULL DEFAULT 0,
  `Visible` INT NOT NULL DEFAULT 1,
  `Bereitschaft` INT NOT NULL DEFAULT 0,
  `AllIn` INT NOT NULL DEFAULT 0,
  `PayoutLZ` INT NOT NULL DEFAULT 0,
  `IgnoreOverlap` INT NOT NULL DEFAULT 0,
  `Turnus1` INT NOT NULL DEFAULT 0,
  `ShowKurzInPlaner` INT NOT NULL DEFAULT 0,
  `Geloschen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `titel` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `turnus` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `MitarbeiterID` INT,
  `Beginn` DATE NOT NULL,
  `Ende` DATE NULL,
  `Rythmus` INT NOT NULL DEFAULT 1,
  `Wochenstunden` DOUBLE NOT NULL DEFAULT 0,
  `IsWeeklyDiff` INT NOT NULL DEFAULT 0,
  `WeeklyDiff` DOUBLE NOT NULL DEFAULT 0,
  `UseWorkWeeks` INT NOT NULL DEFAULT 0,
  `KVitem` INT NOT NULL DEFAULT 0,
  `ExcludeLZ` INT NOT NULL DEFAULT 0,
  `Abgeschlossen` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`),
  KEY (`MitarbeiterID`,`Beginn`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `turnustag` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `TurnusID` INT,
  `TurnusWoche` INT NOT NULL DEFAULT 1,
  `WeekOrder` INT NOT NULL DEFAULT 0,
  `Tag` INT NOT NULL,
  `SollArbeitszeit` DOUBLE NOT NULL DEFAULT 0,
  `LZ50` DOUBLE NOT NULL DEFAULT 0,
  `LZ75` DOUBLE NOT NULL DEFAULT 0,
  `LZ100` DOUBLE NOT NULL DEFAULT 0,
  `SollArbeitszeit_SumTag` DOUBLE NOT NULL DEFAULT 0,
  `Beginn` TIME NOT NULL,
  `Ende` TIME NOT NULL,
  `TaetigkeitID` INT NOT NULL DEFAULT 0,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`),
  KEY (`TurnusID`,`TurnusWoche`,`Tag`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `usr_flags_date` (
  `MitarbeiterID` INT NOT NULL,
  `Flag` VARCHAR(50) NOT NULL,
  `Value` DATETIME NULL,
  PRIMARY KEY (`MitarbeiterID`,`Flag`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `usr_groups` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(30) NOT NULL DEFAULT '',
  `Beschreibung` VARCHAR(100) NOT NULL DEFAULT '',
  `Visible` INT NOT NULL DEFAULT 1,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `usr_settings` (
  `MitarbeiterID` INT NOT NULL,
  `Key` VARCHAR(100) NOT NULL,
  `Value` VARCHAR(1000) NOT NULL DEFAULT '',
  PRIMARY KEY (`MitarbeiterID`,`Key`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `usradm_groups` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `FirmaID` INT NOT NULL DEFAULT 0,
  `Name` VARCHAR(30) NOT NULL DEFAULT '',
  `Beschreibung` VARCHAR(100) NOT NULL DEFAULT '',
  `GroupType` INT NOT NULL DEFAULT 0,
  `Visible` INT NOT NULL DEFAULT 1,
  `DateUpdate` DATETIME,
  `DateCreate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `usradm_groups_man` (
  `UsrAdm_GroupsID` INT NOT NULL,
  `MitarbeiterID` INT NOT NULL,
  PRIMARY KEY (`UsrAdm_GroupsID`,`MitarbeiterID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `usradm_groups_rights` (
  `UsrAdm_GroupsID` INT NOT NULL,
  `UsrAdm_RightsID` INT NOT NULL,
  PRIMARY KEY (`UsrAdm_GroupsID`,`UsrAdm_RightsID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `usradm_groups_usr` (
  `UsrAdm_GroupsID` INT NOT NULL,
  `MitarbeiterID` INT NOT NULL,
  `DateUpdate` DATETIME NULL,
  PRIMARY KEY (`UsrAdm_GroupsID`,`MitarbeiterID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `usradm_rights` (
  `ID` INT NOT NULL,
  `Key` VARCHAR(100) NOT NULL DEFAULT '',
  `Name` VARCHAR(255) NOT NULL DEFAULT '',
  `Visible` INT NOT NULL DEFAULT 1,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `version` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Program` VARCHAR(50),
  `ReleaseType` VARCHAR(20),
  `Major` INT,
  `Minor` INT,
  `Release` INT,
  `Build` INT,
  `MinMajor` INT,
  `MinMinor` INT,
  `MinRelease` INT,
  `MinBuild` INT,
  `Changelog` TEXT NULL,
  `DateUpdate` DATETIME,
  PRIMARY KEY (`ID`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `versions_clients` (
  `CompanyID` INT NOT NULL,
  `Name` VARCHAR(100) NOT NULL,
  `ScreenResolution` VARCHAR(50) NOT NULL DEFAULT '',
  `OS` VARCHAR(100) NOT NULL DEFAULT '',
  `InstalledNetFrameworks` TEXT NULL,
  `UsedDbDriver` VARCHAR(50) NOT NULL DEFAULT '',
  `DateUpdate` DATETIME,
  PRIMARY KEY (`CompanyID`,`Name`)
) ENGINE=InnoDB;

CREATE TABLE IF NOT EXISTS `workweek` (
  `FirmaID` INT NOT NULL,
  `IsAktiv` INT NOT NULL DEFAULT 0,
  `Beginn` DATE NULL,
  `Rythmus` INT NOT NULL DEFAULT 2,
  PRIMARY KEY (`FirmaID`)
) ENGINE=InnoDB;

-- ---------------------------------------------------------------------------------------------
-- Views
-- ---------------------------------------------------------------------------------------------

-- Logins per day (Auswertungen.GetLogins).
CREATE OR REPLACE VIEW `vw_login_statistik` AS
SELECT DATE(Loginzeit) AS Tagesdatum, COUNT(*) AS Logins
FROM sessions_log
GROUP BY DATE(Loginzeit)
ORDER BY Tagesdatum DESC;

-- Public holidays Monday to Friday per week, keyed by the week's Monday (Turnus.SetTurnusDiffLines).
CREATE OR REPLACE VIEW `vw_feiertage_weeks` AS
SELECT DATE_SUB(Datum, INTERVAL WEEKDAY(Datum) DAY) AS StartOfWeek, SUM(WEEKDAY(Datum) < 5) AS FT_Weekday
FROM feiertage
GROUP BY StartOfWeek;

DELIMITER $$

-- ---------------------------------------------------------------------------------------------
-- Functions
-- ---------------------------------------------------------------------------------------------

-- Roster day of a date: Monday 1 .. Sunday 7 (turnustag.Tag).
CREATE OR REPLACE FUNCTION `TURNUSTAG`(d DATE) RETURNS INT
    DETERMINISTIC NO SQL
RETURN WEEKDAY(d) + 1$$

-- Roster week (1 .. rythmus) of day d in a rotation of rythmus weeks whose first week is the
-- week (Monday to Sunday) that holds beginn.
CREATE OR REPLACE FUNCTION `TURNUSWOCHE`(beginn DATE, rythmus INT, d DATE) RETURNS INT
    DETERMINISTIC NO SQL
BEGIN
    DECLARE w INT DEFAULT FLOOR((DATEDIFF(d, beginn) + WEEKDAY(beginn)) / 7);
    IF IFNULL(rythmus, 0) < 1 THEN RETURN 1; END IF;
    RETURN MOD(MOD(w, rythmus) + rythmus, rythmus) + 1;
END$$

-- Balance of an absence account (6 Urlaub, 3 Zeitausgleich, ...) between two days: the account
-- bookings (abwkonten) minus the times booked with that reason (istzeiten); the surcharge hours
-- count as well when the company setting Absence\AbsenceHasLZ is 1 (as in Abwesenheit.GetAbwKonto).
CREATE OR REPLACE FUNCTION `sf_GetAbwGrundSaldo_ByID_V9`(pMitarbeiterID INT, pGrundID INT, pVon DATETIME, pBis DATETIME)
    RETURNS DECIMAL(12,4)
    READS SQL DATA
BEGIN
    DECLARE hasLZ INT DEFAULT 0;
    DECLARE credit DECIMAL(12,4);
    DECLARE used DOUBLE;
    SELECT IFNULL(MAX(fs.Value = '1'), 0) INTO hasLZ
    FROM firma_settings fs JOIN mitarbeiter m ON m.FirmaID = fs.FirmaID
    WHERE m.ID = pMitarbeiterID AND fs.`Key` LIKE 'Absence_AbsenceHasLZ';

    SELECT IFNULL(SUM(Wert), 0) INTO credit FROM abwkonten
    WHERE MitarbeiterID = pMitarbeiterID AND GrundID = pGrundID AND Geloschen = 0
      AND Tagesdatum BETWEEN DATE(pVon) AND pBis;

    SELECT IFNULL(SUM(IstZeit + IF(hasLZ = 1, LZ50 + LZ75 + LZ100, 0)), 0) INTO used FROM istzeiten
    WHERE MitarbeiterID = pMitarbeiterID AND GrundID = pGrundID
      AND Beginn >= DATE(pVon) AND Beginn <= pBis;

    RETURN credit - used;
END$$

-- Target hours of one employee from day beginn to day ende: per day the confirmed one-off roster
-- deviations (sollzeiten_ohneturnus, status 3 or 10) when there are any, otherwise the roster day
-- (turnus/turnustag) of the roster in force, which a public holiday sets to 0.
CREATE OR REPLACE FUNCTION `sf_GetSoll_BetweenDatesV4`(pMitarbeiterID INT, pBeginn DATETIME, pEnde DATETIME)
    RETURNS DOUBLE
    READS SQL DATA
BEGIN
    DECLARE d DATE DEFAULT DATE(pBeginn);
    DECLARE total DOUBLE DEFAULT 0;
    DECLARE daySoll DOUBLE;
    WHILE d <= DATE(pEnde) DO
        SELECT SUM(SollArbeitszeit) INTO daySoll FROM sollzeiten_ohneturnus
        WHERE MitarbeiterID = pMitarbeiterID AND Beginn >= d AND Beginn < d + INTERVAL 1 DAY
          AND Geloschen = 0 AND Status IN (3, 10);
        IF daySoll IS NULL AND NOT EXISTS (SELECT 1 FROM feiertage WHERE Datum = d) THEN
            SELECT SUM(tt.SollArbeitszeit) INTO daySoll
            FROM (SELECT ID, Beginn, Rythmus FROM turnus
                  WHERE MitarbeiterID = pMitarbeiterID AND Beginn <= d AND (Ende IS NULL OR Ende >= d)
                  ORDER BY Beginn DESC LIMIT 1) t
            JOIN turnustag tt ON tt.TurnusID = t.ID
            WHERE tt.TurnusWoche = TURNUSWOCHE(t.Beginn, t.Rythmus, d) AND tt.Tag = TURNUSTAG(d);
        END IF;
        SET total = total + IFNULL(daySoll, 0);
        SET d = d + INTERVAL 1 DAY;
    END WHILE;
    RETURN total;
END$$

-- Vacation account movements after day d that are known already: bookings dated later, vacation
-- booked later, and the target hours of approved vacation still to come (status 2 or 10).
CREATE OR REPLACE FUNCTION `sf_GetFutureVacationSaldo`(pMitarbeiterID INT, d DATE)
    RETURNS DECIMAL(12,4)
    READS SQL DATA
BEGIN
    DECLARE credit DECIMAL(12,4);
    DECLARE used DOUBLE;
    DECLARE planned DOUBLE;
    SELECT IFNULL(SUM(Wert), 0) INTO credit FROM abwkonten
    WHERE MitarbeiterID = pMitarbeiterID AND GrundID = 6 AND Geloschen = 0 AND Tagesdatum > d;
    SELECT IFNULL(SUM(IstZeit), 0) INTO used FROM istzeiten
    WHERE MitarbeiterID = pMitarbeiterID AND GrundID = 6 AND Beginn >= d + INTERVAL 1 DAY;
    SELECT IFNULL(SUM(sf_GetSoll_BetweenDatesV4(pMitarbeiterID, GREATEST(DATE(Beginn), d + INTERVAL 1 DAY), Ende)), 0) INTO planned
    FROM sollzeiten_abwesend
    WHERE MitarbeiterID = pMitarbeiterID AND GrundID = 6 AND Geloschen = 0 AND Status IN (2, 10) AND Ende >= d + INTERVAL 1 DAY;
    RETURN credit - used - planned;
END$$

-- Hours of the week (Monday to Sunday) that holds day d, counted as the time sheet counts a day
-- (reasons with Ist_IstZeit=1, surcharges included, all-in activities left out).
CREATE OR REPLACE FUNCTION `sf_GetWeekSumV2`(pMitarbeiterID INT, d DATE)
    RETURNS DOUBLE
    READS SQL DATA
BEGIN
    DECLARE monday DATE DEFAULT d - INTERVAL WEEKDAY(d) DAY;
    RETURN (SELECT IFNULL(SUM(i.IstZeit + i.LZ50 + i.LZ75 + i.LZ100), 0)
            FROM istzeiten i
            JOIN istgrund ig ON ig.ID = i.GrundID AND ig.Ist_IstZeit = 1
            LEFT JOIN taetigkeit t ON t.ID = i.TaetigkeitID
            WHERE i.MitarbeiterID = pMitarbeiterID AND IFNULL(t.AllIn, 0) = 0
              AND i.Beginn >= monday AND i.Beginn < monday + INTERVAL 7 DAY);
END$$

-- New company FID in the company group named FGName (created when there is none), with the
-- firma_adinfo row of a fresh installation: demo contract (ContractType 1) for one month from
-- today. Returns the company number, or a message when the number is taken.
CREATE OR REPLACE FUNCTION `sf_NeueFirma`(pFGName VARCHAR(255), pFID INT, pNameIntern VARCHAR(255), pName VARCHAR(255))
    RETURNS VARCHAR(255)
    MODIFIES SQL DATA
BEGIN
    DECLARE fg INT;
    IF EXISTS (SELECT 1 FROM firma WHERE ID = pFID) THEN
        RETURN CONCAT('Firma ', pFID, ' existiert bereits.');
    END IF;
    SELECT MIN(ID) INTO fg FROM firmengruppe WHERE Name = pFGName;
    IF fg IS NULL THEN
        INSERT INTO firmengruppe (Name) VALUES (pFGName);
        SET fg = LAST_INSERT_ID();
    END IF;
    INSERT INTO firma (ID, FirmengruppeID, Name, NameIntern, Token, DateUpdate, DateCreate)
    VALUES (pFID, fg, pName, pNameIntern, REPLACE(UUID(), '-', ''), NOW(), NOW());
    INSERT INTO firma_adinfo (ID, InstallDate, DemoEndDate, ContractType)
    VALUES (pFID, CURDATE(), CURDATE() + INTERVAL 1 MONTH, 1);
    RETURN pFID;
END$$

-- ---------------------------------------------------------------------------------------------
-- Procedures
-- ---------------------------------------------------------------------------------------------

-- Sets @Eintritt (entry date) and @Beginn_UJ (start of the vacation year that holds day d: the
-- last anniversary of URL_NeuerAnspruch, or of the entry date, on or before d) for the statements
-- that follow in the same batch. Returns no result set.
CREATE OR REPLACE PROCEDURE `sp_LoadAnnualVacation_TimeWindow_V2`(pMitarbeiterID INT, d DATE)
BEGIN
    DECLARE urlStart DATE;
    SET @Eintritt = NULL, @Beginn_UJ = NULL;
    SELECT EintrittsDatum, IF(URL_IsNeuerAnspruch = 1, URL_NeuerAnspruch, EintrittsDatum)
    INTO @Eintritt, urlStart
    FROM mitarbeiter WHERE ID = pMitarbeiterID;
    SET @Beginn_UJ = urlStart + INTERVAL TIMESTAMPDIFF(YEAR, urlStart, d) YEAR;
END$$

-- Books the annual vacation entitlement (abwkonten GrundID 6, AbwKommentarID 2 Jahresanspruch)
-- of the vacation year that holds day d for an employee with automatic vacation (URL_IsAutoCalc):
-- the weekly hours of the roster in force at the start of that year times 5 weeks, 6 from
-- URL_SechsteWoche on. An existing entitlement of that year stays unless pForceUpdate is 1.
CREATE OR REPLACE PROCEDURE `sp_SetAnnualVacation_V3`(pMitarbeiterID INT, d DATE, pForceUpdate INT)
BEGIN
    DECLARE isAuto INT DEFAULT 0;
    DECLARE weeks INT DEFAULT 5;
    DECLARE hours DOUBLE;
    SELECT URL_IsAutoCalc, IF(URL_IsSechsteWoche = 1 AND URL_SechsteWoche > '1900-01-01' AND URL_SechsteWoche <= d, 6, 5)
    INTO isAuto, weeks
    FROM mitarbeiter WHERE ID = pMitarbeiterID AND Geloschen = 0;
    IF isAuto = 1 THEN
        CALL sp_LoadAnnualVacation_TimeWindow_V2(pMitarbeiterID, d);
        SELECT Wochenstunden INTO hours FROM turnus
        WHERE MitarbeiterID = pMitarbeiterID AND Beginn < @Beginn_UJ + INTERVAL 1 YEAR
        ORDER BY Beginn > @Beginn_UJ, IF(Beginn > @Beginn_UJ, Beginn, NULL), Beginn DESC LIMIT 1;
        IF pForceUpdate = 1 THEN
            UPDATE abwkonten SET Geloschen = 2, DateUpdate = NOW()
            WHERE MitarbeiterID = pMitarbeiterID AND GrundID = 6 AND AbwKommentarID = 2
              AND Tagesdatum = @Beginn_UJ AND Geloschen = 0;
        END IF;
        IF IFNULL(hours, 0) > 0 AND NOT EXISTS (SELECT 1 FROM abwkonten
                WHERE MitarbeiterID = pMitarbeiterID AND GrundID = 6 AND AbwKommentarID = 2
                  AND Tagesdatum = @Beginn_UJ AND Geloschen = 0) THEN
            INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID, ManKommentar, DateCalc)
            VALUES (pMitarbeiterID, 6, @Beginn_UJ, hours * weeks, 2, 'von System', CURDATE());
        END IF;
    END IF;
END$$

-- sp_SetAnnualVacation_V3 for every active employee of a company.
CREATE OR REPLACE PROCEDURE `sp_SetAnnualVacation_ByCompany_V3`(pFirmaID INT, d DATE, pForceUpdate INT)
BEGIN
    DECLARE done INT DEFAULT 0;
    DECLARE uid INT;
    DECLARE cur CURSOR FOR SELECT ID FROM mitarbeiter WHERE FirmaID = pFirmaID AND Geloschen = 0 AND URL_IsAutoCalc = 1;
    DECLARE CONTINUE HANDLER FOR NOT FOUND SET done = 1;
    OPEN cur;
    next_user: LOOP
        FETCH cur INTO uid;
        IF done = 1 THEN LEAVE next_user; END IF;
        CALL sp_SetAnnualVacation_V3(uid, d, pForceUpdate);
    END LOOP;
    CLOSE cur;
END$$

-- Night-shift break as time off in lieu (company setting Absence\NightshiftBreakIsZa): on a day
-- of night duty (nachtdienst_dienste) the gaps between the employee's booked attendance times of
-- that day are credited to the ZA account (GrundID 3, AbwKommentarID 205 ND Pausenzuschlag). The
-- credit of that day is worked out anew on every call.
CREATE OR REPLACE PROCEDURE `sp_UpdateNightshiftPauseOnDate`(pCompanyId INT, pMitarbeiterID INT, d DATE)
BEGIN
    DECLARE pause DOUBLE;
    UPDATE abwkonten SET Geloschen = 2, DateUpdate = NOW()
    WHERE MitarbeiterID = pMitarbeiterID AND GrundID = 3 AND AbwKommentarID = 205
      AND ManKommentar = 'ND Pausenzuschlag' AND Tagesdatum = d AND Geloschen = 0;
    IF EXISTS (SELECT 1 FROM nachtdienst_dienste WHERE FirmaID = pCompanyId AND MitarbeiterID = pMitarbeiterID AND Datum = d) THEN
        SELECT (TIMESTAMPDIFF(MINUTE, MIN(Beginn), MAX(Ende)) - SUM(TIMESTAMPDIFF(MINUTE, Beginn, Ende))) / 60 INTO pause
        FROM istzeiten
        WHERE MitarbeiterID = pMitarbeiterID AND GrundID = 1 AND Beginn >= d AND Beginn < d + INTERVAL 1 DAY;
        IF pause > 0 THEN
            INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID, ManKommentar, DateCalc)
            VALUES (pMitarbeiterID, 3, d, pause, 205, 'ND Pausenzuschlag', CURDATE());
        END IF;
    END IF;
END$$

-- Ends every roster of an employee on the day before the next one begins; the last stays open.
CREATE OR REPLACE PROCEDURE `sp_SetTurnusEnds`(pMitarbeiterID INT)
BEGIN
    UPDATE turnus t
    LEFT JOIN (SELECT t1.ID, MIN(t2.Beginn) AS NextBeginn
               FROM turnus t1 JOIN turnus t2 ON t2.MitarbeiterID = t1.MitarbeiterID AND t2.Beginn > t1.Beginn
               WHERE t1.MitarbeiterID = pMitarbeiterID
               GROUP BY t1.ID) n ON n.ID = t.ID
    SET t.Ende = n.NextBeginn - INTERVAL 1 DAY
    WHERE t.MitarbeiterID = pMitarbeiterID;
END$$

-- Puts the archived clock-ins/outs of an employee between beginn and ende back into
-- istzeiten_imp for another import (the insert trigger pairs them again).
CREATE OR REPLACE PROCEDURE `sp_RestoreIstZeiten_Imp`(pUserId INT, pBeginn DATETIME, pEnde DATETIME)
BEGIN
    INSERT INTO istzeiten_imp (ID, MitarbeiterID, ExterneMAID, FirmaToken, Zeitstempel, KoGe, GrundID, Hostname, LocalIP, Status, BrotherID, DateCreate)
    SELECT ID, MitarbeiterID, ExterneMAID, FirmaToken, Zeitstempel, KoGe, GrundID, Hostname, LocalIP, 0, 0, DateCreate
    FROM istzeiten_imp_log
    WHERE MitarbeiterID = pUserId AND Zeitstempel BETWEEN pBeginn AND pEnde
    ORDER BY Zeitstempel;
    DELETE FROM istzeiten_imp_log WHERE MitarbeiterID = pUserId AND Zeitstempel BETWEEN pBeginn AND pEnde;
END$$

-- Takes the uploaded staff requirement per hour (salesperhour_imp) of the company with this token
-- into salesperhour; rows with an hour outside 0..23 or a negative amount are dropped.
CREATE OR REPLACE PROCEDURE `sp_SalesPerHourValidation`(pFirmaToken VARCHAR(64))
BEGIN
    INSERT INTO salesperhour (FirmaID, `Date`, `Hour`, Amount)
    SELECT f.ID, i.`date`, i.`hour`, i.amount
    FROM salesperhour_imp i JOIN firma f ON f.Token = i.FirmaToken
    WHERE i.FirmaToken = pFirmaToken AND pFirmaToken <> '' AND i.`hour` BETWEEN 0 AND 23 AND i.amount >= 0
    ON DUPLICATE KEY UPDATE Amount = VALUES(Amount);
    DELETE FROM salesperhour_imp WHERE FirmaToken = pFirmaToken;
END$$

-- ---------------------------------------------------------------------------------------------
-- Triggers
-- ---------------------------------------------------------------------------------------------

-- Booked times of an employee must not overlap, unless one of the activities has IgnoreOverlap.
-- The SIGNAL reaches the program as error 1644 (MySqlSignalException, frmEchtzeitverwaltung).
CREATE OR REPLACE TRIGGER `istzeiten_bi` BEFORE INSERT ON `istzeiten` FOR EACH ROW
BEGIN
    IF NOT EXISTS (SELECT 1 FROM taetigkeit WHERE ID = NEW.TaetigkeitID AND IgnoreOverlap = 1)
       AND EXISTS (SELECT 1 FROM istzeiten i LEFT JOIN taetigkeit t ON t.ID = i.TaetigkeitID
                   WHERE i.MitarbeiterID = NEW.MitarbeiterID AND i.ID <> IFNULL(NEW.ID, 0)
                     AND i.Beginn < NEW.Ende AND i.Ende > NEW.Beginn AND IFNULL(t.IgnoreOverlap, 0) = 0) THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Die Zeiten überschneiden sich mit bereits erfassten Zeiten.';
    END IF;
END$$

CREATE OR REPLACE TRIGGER `istzeiten_bu` BEFORE UPDATE ON `istzeiten` FOR EACH ROW
BEGIN
    IF (NEW.Beginn <> OLD.Beginn OR NEW.Ende <> OLD.Ende OR NEW.MitarbeiterID <> OLD.MitarbeiterID OR NEW.TaetigkeitID <> OLD.TaetigkeitID)
       AND NOT EXISTS (SELECT 1 FROM taetigkeit WHERE ID = NEW.TaetigkeitID AND IgnoreOverlap = 1)
       AND EXISTS (SELECT 1 FROM istzeiten i LEFT JOIN taetigkeit t ON t.ID = i.TaetigkeitID
                   WHERE i.MitarbeiterID = NEW.MitarbeiterID AND i.ID <> NEW.ID
                     AND i.Beginn < NEW.Ende AND i.Ende > NEW.Beginn AND IFNULL(t.IgnoreOverlap, 0) = 0) THEN
        SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Die Zeiten überschneiden sich mit bereits erfassten Zeiten.';
    END IF;
END$$

-- A clock-in/out from an outside terminal names the company token and the employee's ExterneMAID:
-- the employee is looked up (Status 92 company not found, 91 employee not found), and a "geht"
-- (KoGe 2) is paired with the employee's last open "kommt" (KoGe 1) through BrotherID.
CREATE OR REPLACE TRIGGER `istzeiten_imp_bi` BEFORE INSERT ON `istzeiten_imp` FOR EACH ROW
BEGIN
    IF NEW.MitarbeiterID = 0 THEN
        IF NOT EXISTS (SELECT 1 FROM firma WHERE Token = NEW.FirmaToken AND NEW.FirmaToken <> '') THEN
            SET NEW.Status = 92;
        ELSE
            SET NEW.MitarbeiterID = IFNULL((SELECT m.ID FROM mitarbeiter m JOIN firma f ON f.ID = m.FirmaID
                                            WHERE f.Token = NEW.FirmaToken AND m.ExterneMAID = NEW.ExterneMAID
                                              AND m.ExterneMAID <> '' AND m.Geloschen = 0 LIMIT 1), 0);
            IF NEW.MitarbeiterID = 0 THEN SET NEW.Status = 91; END IF;
        END IF;
    END IF;
    IF NEW.KoGe = 2 AND NEW.MitarbeiterID > 0 THEN
        SET NEW.BrotherID = IFNULL((SELECT k.ID FROM istzeiten_imp k
                                    WHERE k.MitarbeiterID = NEW.MitarbeiterID AND k.KoGe = 1 AND k.Zeitstempel <= NEW.Zeitstempel
                                      AND NOT EXISTS (SELECT 1 FROM istzeiten_imp g WHERE g.BrotherID = k.ID)
                                    ORDER BY k.Zeitstempel DESC LIMIT 1), 0);
    END IF;
END$$

-- Deleted clock-ins/outs are archived (Terminal.GetImportArchive, sp_RestoreIstZeiten_Imp).
CREATE OR REPLACE TRIGGER `istzeiten_imp_ad` AFTER DELETE ON `istzeiten_imp` FOR EACH ROW
    REPLACE INTO istzeiten_imp_log (ID, MitarbeiterID, ExterneMAID, FirmaToken, Zeitstempel, KoGe, GrundID, Hostname, LocalIP, Status, BrotherID, DateCreate)
    VALUES (OLD.ID, OLD.MitarbeiterID, OLD.ExterneMAID, OLD.FirmaToken, OLD.Zeitstempel, OLD.KoGe, OLD.GrundID, OLD.Hostname, OLD.LocalIP, OLD.Status, OLD.BrotherID, OLD.DateCreate)$$

-- A session that gets a user is a login (Firma.GetLoginLog, vw_login_statistik).
CREATE OR REPLACE TRIGGER `sessions_ai` AFTER INSERT ON `sessions` FOR EACH ROW
    IF NEW.MitarbeiterID > 0 THEN
        INSERT INTO sessions_log (FirmaID, Computername, AppVersion, Loginzeit) VALUES (NEW.FirmaID, NEW.Computername, NEW.AppVersion, NOW());
    END IF$$

CREATE OR REPLACE TRIGGER `sessions_au` AFTER UPDATE ON `sessions` FOR EACH ROW
    IF NEW.MitarbeiterID > 0 AND NEW.MitarbeiterID <> OLD.MitarbeiterID THEN
        INSERT INTO sessions_log (FirmaID, Computername, AppVersion, Loginzeit) VALUES (NEW.FirmaID, NEW.Computername, NEW.AppVersion, NOW());
    END IF$$

DELIMITER ;
