-- Rows the program needs to start and log in. Loaded by setup-db.sh after schema.sql; rows that
-- exist already are kept (INSERT IGNORE), so a second run changes nothing.
SET NAMES utf8mb4;

-- Absence reasons (Enums.GrundID); FirmaID 0 = for every company.
INSERT IGNORE INTO istgrund (ID, FirmaID, Zeichen, Name, Farbe, GanztagsGrund, NichtInDropdown, Ist_IstZeit, Visible) VALUES
    (0, 0, '', 'Keine Abwesenheit', -1, 0, 1, 0, 0),
    (1, 0, 'OK', 'Anwesend', -7278960, 0, 1, 1, 1),
    (2, 0, 'K', 'Krank', -40121, 1, 0, 1, 1),
    (3, 0, 'ZA', 'Zeitausgleich', -7876870, 0, 0, 1, 1),
    (4, 0, 'A', 'Arzt', -24454, 0, 0, 1, 1),
    (5, 0, 'AMT', 'Amt', -2572328, 0, 0, 1, 1),
    (6, 0, 'URL', 'Urlaub', -10496, 1, 0, 1, 1),
    (7, 0, 'PU', 'Pflegeurlaub', -744352, 1, 0, 1, 1),
    (8, 0, 'SU', 'Sonderurlaub', -1120086, 1, 0, 1, 1),
    (9, 0, 'FT', 'Feiertag', -4144960, 1, 0, 1, 1),
    (10, 0, 'BS', 'Berufsschule', -5383962, 1, 0, 1, 1),
    (11, 0, 'FB', 'Fortbildung', -5185306, 0, 0, 1, 1),
    (12, 0, 'KAR', 'Karenz', -2252579, 1, 0, 0, 1),
    (13, 0, 'DF', 'Dienstfreistellung', -1644806, 1, 0, 1, 1),
    (14, 0, 'MS', 'Mutterschutz', -18751, 1, 0, 0, 1),
    (15, 0, 'ASP', 'Aspirantenkurs', -5247250, 1, 0, 1, 1),
    (16, 0, 'RZ', 'Ruhezeit', -2894893, 0, 0, 0, 1),
    (20, 0, 'DT', 'Diensttausch', -989556, 0, 0, 0, 1),
    (21, 0, 'HO', 'Homeoffice/Auswärts', -6751336, 0, 0, 1, 1),
    (22, 0, 'Q', 'Quarantäne', -360334, 1, 0, 1, 1),
    (23, 0, 'SBZ', 'Sonderbetreuungszeit', -9543, 1, 0, 1, 1),
    (24, 0, 'KA', 'Kurzarbeit', -4343957, 0, 0, 0, 1);

-- Comments of absence account bookings (Absences.AbwKommentarId).
INSERT IGNORE INTO abwkommentar (ID, Name) VALUES
    (0, ''), (1, 'Übertrag'), (2, 'Jahresanspruch'), (3, 'Jahresanspruch (Aliquot)'), (4, 'Pauschale'),
    (100, 'manuelle Korrektur'), (101, 'Übertrag (Anpass.)'), (102, 'Gruppenbuchung'),
    (200, 'Dienstausmaßänderung'), (205, 'Turnusdifferenz'), (210, 'Anpassung (Karenz)'),
    (300, 'Jahresabschluss'), (310, 'Jahresabschluss (Austritt)');

-- Contract types of firma_adinfo (frmAdminPanel.enContractType; 1 = Demo, see Firma.GetFirmaWechseln IsDemoExpired).
INSERT IGNORE INTO firma_adinfo_status (ID, Name, Sort) VALUES (1, 'Demo', 1), (2, 'Vertrag', 2);

-- Rights that rights groups can be given (Rights.vb); administrators have all of them anyway.
-- The keys without a dot are the categories that Verwaltung › Berechtigungen (RightsList) shows the others under.
INSERT IGNORE INTO usradm_rights (ID, `Key`, Name) VALUES
    (1, 'Absence', 'Abwesenheiten'),
    (4, 'Deviation', 'Turnusabweichungen'),
    (7, 'Presence', 'Anwesenheiten'),
    (20, 'Member', 'Mitarbeiter'),
    (40, 'Nightshift', 'Nachtdienste'),
    (50, 'Reports', 'Auswertungen'),
    (100, 'PrintManager', 'Druckmanager'),
    (200, 'Turnus', 'Turnus'),
    (300, 'MonthlyReport', 'Monatszettel'),
    (400, 'Calendar', 'Terminkalender'),
    (500, 'Echtzeitverwaltung', 'Echtzeitverwaltung'),
    (2, 'Absence.Edit', 'Abwesenheiten bearbeiten'),
    (3, 'Absence.Confirm', 'Abwesenheiten bestätigen'),
    (5, 'Deviation.Edit', 'Turnusabweichungen bearbeiten'),
    (6, 'Deviation.Confirm', 'Turnusabweichungen bestätigen'),
    (8, 'Presence.Edit', 'Anwesenheiten bearbeiten'),
    (21, 'Member.Manage', 'Mitarbeiter verwalten'),
    (22, 'Member.Create', 'Mitarbeiter anlegen'),
    (23, 'Member.ShowArchive', 'Mitarbeiterarchiv anzeigen'),
    (24, 'Member.DoArchive', 'Mitarbeiter archivieren'),
    (41, 'Nightshift.Edit', 'Nachtdienste bearbeiten'),
    (51, 'Reports.Accountlist', 'Kontenliste'),
    (52, 'Reports.Nightshiftlist', 'Nachtdienstliste'),
    (53, 'Reports.Sickleavelist', 'Krankenstandsliste'),
    (54, 'Reports.JobSums', 'Tätigkeitssummen'),
    (101, 'PrintManager.MonthlyReports', 'Monatszettel drucken'),
    (201, 'Turnus.Read', 'Turnus anzeigen'),
    (202, 'Turnus.Edit', 'Turnus bearbeiten'),
    (301, 'MonthlyReport.Read', 'Monatszettel anzeigen'),
    (302, 'MonthlyReport.Edit', 'Monatszettel bearbeiten'),
    (402, 'Calendar.Write', 'Terminkalender bearbeiten'),
    (501, 'Echtzeitverwaltung.Import', 'Echtzeiten importieren'),
    (502, 'Echtzeitverwaltung.History', 'Echtzeitverlauf');

-- Company 1 in its company group, made as a new company is made: with the demo contract of a fresh
-- installation, which ends one month after this seed is first loaded (no edition, no licence).
SELECT sf_NeueFirma('Musterfirmengruppe', 1, 'Musterfirma', 'Musterfirma') INTO @neueFirma;

INSERT IGNORE INTO abteilung (ID, FirmaID, Name, DateUpdate, DateCreate) VALUES
    (1, 1, 'Offizin', NOW(), NOW()), (2, 1, 'Labor', NOW(), NOW()), (3, 1, 'Verwaltung', NOW(), NOW());
INSERT IGNORE INTO funktion (ID, FirmaID, Name, Kurz, DateUpdate, DateCreate) VALUES
    (1, 1, 'Pharmazeut', 'PH', NOW(), NOW()), (2, 1, 'PKA', 'PKA', NOW(), NOW()), (3, 1, 'Hilfskraft', 'HK', NOW(), NOW());
INSERT IGNORE INTO taetigkeit (ID, FirmaID, Name, Kurz, Farbe, Bereitschaft, DateUpdate, DateCreate) VALUES
    (1, 1, 'Dienst', 'D', -7278960, 0, NOW(), NOW()),
    (2, 1, 'Bereitschaftsdienst', 'BD', -7876870, 1, NOW(), NOW()),
    (3, 1, 'Schulung', 'S', -5185306, 0, NOW(), NOW());

-- Logins: admin / Chronos2025 (administrator of company 1) and benutzer / Benutzer2025.
-- PwdHash is what LoginHelper.ConfirmPassword checks: Base64(SHA-256(UTF-8 password + salt bytes)),
-- PwdSalt is Base64 of 32 non-zero random bytes (Obsidian.CreateSaltBase64). Passwort holds the password as
-- the program writes it (String.Crypt); GetPasswort decrypts it for the password dialog and the employee editor.
INSERT IGNORE INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, TaetigkeitID, FunktionID, AbteilungID, EintrittsDatum,
                                Benutzername, Passwort, PwdSalt, PwdHash, DateUpdate, DateCreate) VALUES
    (1, 1, 'Administrator', 'Chronos', 1, 1, 1, MAKEDATE(YEAR(CURDATE()), 1), 'admin', '7izLPhpezuwlPATG1yE/aidj1rAAoOhqp/L0YyT4ezM=',
     'G2LPlqFgn0e9sD4QEz2NlC2p4cjSTZ1elleGEpa3HUU=',
     TO_BASE64(UNHEX(SHA2(CONCAT('Chronos2025', FROM_BASE64('G2LPlqFgn0e9sD4QEz2NlC2p4cjSTZ1elleGEpa3HUU=')), 256))), NOW(), NOW()),
    (2, 1, 'Muster', 'Max', 1, 2, 1, MAKEDATE(YEAR(CURDATE()), 1), 'benutzer', 'xM8yedlzCXzDC2H7HUp8C5ycVihmV4fDBtYtN9CDJIk=',
     'L2edMLcr9RU846jakOjHA+zjk8l22Z4sXinatjB5HD4=',
     TO_BASE64(UNHEX(SHA2(CONCAT('Benutzer2025', FROM_BASE64('L2edMLcr9RU846jakOjHA+zjk8l22Z4sXinatjB5HD4=')), 256))), NOW(), NOW());
INSERT IGNORE INTO admin (AdminFirmaID, MitarbeiterID) VALUES (1, 1);
