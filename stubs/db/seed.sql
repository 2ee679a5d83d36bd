-- Stand-in data for the host program's database: a small practice relative to the day it is
-- loaded (CURDATE()), loaded by stubs/env.sh after schema.sql.
--  * 3 therapists 01BEHANDLER, 02BEHANDLER, 03BEHANDLER with a calendar day (flexkc) for every
--    day from the Monday three weeks before the current week to the Sunday four weeks after it.
--    Workday: 07:00-08:00 blocked, 08:00-12:00 eight free 30-minute slots, 12:00-13:00 blocked,
--    13:00-17:00 eight free 30-minute slots, 17:00-22:00 blocked (19 slots, BELEGT 19).
--    Weekends, and therapist 03 on Fridays: one blocked slot 07:00-22:00 (BELEGT 1).
--  * booked appointments: T = "Name, Vorname\<pat5.id>", N = prescription number (verordn.REZ_NR
--    or, for an old one, faktura.REZ_NR).
--  * their weekly templates (masken, ART 1..7) with one recurring appointment,
--  * 3 patients (pat5), 4 open prescriptions (verordn), 1 billed prescription (faktura).
-- Uses MariaDB's built-in sequence tables (seq_0_to_55).

SET NAMES utf8mb4;

-- ---------------------------------------------------------------- calendar days (flexkc)
SET @seed_start = CURDATE() - INTERVAL WEEKDAY(CURDATE()) DAY - INTERVAL 21 DAY;

INSERT INTO flexkc (BEHANDLER, DATUM, ART, BELEGT, TAGTEXT,
  T1, N1, TS1, TD1, TE1, T2, N2, TS2, TD2, TE2, T3, N3, TS3, TD3, TE3, T4, N4, TS4, TD4, TE4, T5, N5, TS5, TD5, TE5, T6, N6, TS6, TD6, TE6, T7, N7, TS7, TD7, TE7, T8, N8, TS8, TD8, TE8, T9, N9, TS9, TD9, TE9, T10, N10, TS10, TD10, TE10, T11, N11, TS11, TD11, TE11, T12, N12, TS12, TD12, TE12, T13, N13, TS13, TD13, TE13, T14, N14, TS14, TD14, TE14, T15, N15, TS15, TD15, TE15, T16, N16, TS16, TD16, TE16, T17, N17, TS17, TD17, TE17, T18, N18, TS18, TD18, TE18, T19, N19, TS19, TD19, TE19)
SELECT b.beh, @seed_start + INTERVAL s.seq DAY, WEEKDAY(@seed_start + INTERVAL s.seq DAY) + 1, 19, NULL,
  '', '@FREI', '07:00:00', '60', '08:00:00', '', '', '08:00:00', '30', '08:30:00', '', '', '08:30:00', '30', '09:00:00', '', '', '09:00:00', '30', '09:30:00', '', '', '09:30:00', '30', '10:00:00', '', '', '10:00:00', '30', '10:30:00', '', '', '10:30:00', '30', '11:00:00', '', '', '11:00:00', '30', '11:30:00', '', '', '11:30:00', '30', '12:00:00', '', '@FREI', '12:00:00', '60', '13:00:00', '', '', '13:00:00', '30', '13:30:00', '', '', '13:30:00', '30', '14:00:00', '', '', '14:00:00', '30', '14:30:00', '', '', '14:30:00', '30', '15:00:00', '', '', '15:00:00', '30', '15:30:00', '', '', '15:30:00', '30', '16:00:00', '', '', '16:00:00', '30', '16:30:00', '', '', '16:30:00', '30', '17:00:00', '', '@FREI', '17:00:00', '300', '22:00:00'
FROM seq_0_to_55 s
CROSS JOIN (SELECT '01BEHANDLER' AS beh UNION ALL SELECT '02BEHANDLER' UNION ALL SELECT '03BEHANDLER') b
WHERE WEEKDAY(@seed_start + INTERVAL s.seq DAY) < 5
  AND NOT (b.beh = '03BEHANDLER' AND WEEKDAY(@seed_start + INTERVAL s.seq DAY) = 4);

INSERT INTO flexkc (BEHANDLER, DATUM, ART, BELEGT, TAGTEXT, T1, N1, TS1, TD1, TE1)
SELECT b.beh, @seed_start + INTERVAL s.seq DAY, WEEKDAY(@seed_start + INTERVAL s.seq DAY) + 1, 1, NULL,
  '', '@FREI', '07:00:00', '900', '22:00:00'
FROM seq_0_to_55 s
CROSS JOIN (SELECT '01BEHANDLER' AS beh UNION ALL SELECT '02BEHANDLER' UNION ALL SELECT '03BEHANDLER') b
WHERE WEEKDAY(@seed_start + INTERVAL s.seq DAY) >= 5
   OR (b.beh = '03BEHANDLER' AND WEEKDAY(@seed_start + INTERVAL s.seq DAY) = 4);

-- booked appointments (slot 3 = 08:30, 4 = 09:00, 5 = 09:30, 7 = 10:30, 12 = 13:30, 14 = 14:30)
UPDATE flexkc SET T3 = 'Mustermann, Max\\1', N3 = 'KG1001'
 WHERE BEHANDLER = '01BEHANDLER' AND WEEKDAY(DATUM) IN (0, 2, 4) AND BELEGT = 19;
UPDATE flexkc SET T12 = 'Schmidt, Anna\\3', N12 = 'KG1002'
 WHERE BEHANDLER = '01BEHANDLER' AND WEEKDAY(DATUM) IN (0, 3) AND BELEGT = 19;
UPDATE flexkc SET T5 = 'Musterfrau, Erika\\2', N5 = 'MA2001'
 WHERE BEHANDLER = '02BEHANDLER' AND WEEKDAY(DATUM) IN (1, 3) AND BELEGT = 19;
UPDATE flexkc SET T14 = 'Mustermann, Max\\1', N14 = 'ER3001'
 WHERE BEHANDLER = '02BEHANDLER' AND WEEKDAY(DATUM) = 0 AND BELEGT = 19;
UPDATE flexkc SET T7 = 'Schmidt, Anna\\3', N7 = 'KG1002'
 WHERE BEHANDLER = '03BEHANDLER' AND WEEKDAY(DATUM) IN (2, 3) AND BELEGT = 19;
-- the billed prescription's treatments, in the first two weeks of the range
UPDATE flexkc SET T4 = 'Musterfrau, Erika\\2', N4 = 'KG0999'
 WHERE BEHANDLER = '03BEHANDLER' AND WEEKDAY(DATUM) = 1 AND BELEGT = 19 AND DATUM < @seed_start + INTERVAL 14 DAY;

-- ---------------------------------------------------------------- weekly templates (masken)
INSERT INTO masken (BEHANDLER, ART, BELEGT, TAGTEXT,
  T1, N1, TS1, TD1, TE1, T2, N2, TS2, TD2, TE2, T3, N3, TS3, TD3, TE3, T4, N4, TS4, TD4, TE4, T5, N5, TS5, TD5, TE5, T6, N6, TS6, TD6, TE6, T7, N7, TS7, TD7, TE7, T8, N8, TS8, TD8, TE8, T9, N9, TS9, TD9, TE9, T10, N10, TS10, TD10, TE10, T11, N11, TS11, TD11, TE11, T12, N12, TS12, TD12, TE12, T13, N13, TS13, TD13, TE13, T14, N14, TS14, TD14, TE14, T15, N15, TS15, TD15, TE15, T16, N16, TS16, TD16, TE16, T17, N17, TS17, TD17, TE17, T18, N18, TS18, TD18, TE18, T19, N19, TS19, TD19, TE19)
SELECT b.beh, a.seq, 19, NULL,
  '', '@FREI', '07:00:00', '60', '08:00:00', '', '', '08:00:00', '30', '08:30:00', '', '', '08:30:00', '30', '09:00:00', '', '', '09:00:00', '30', '09:30:00', '', '', '09:30:00', '30', '10:00:00', '', '', '10:00:00', '30', '10:30:00', '', '', '10:30:00', '30', '11:00:00', '', '', '11:00:00', '30', '11:30:00', '', '', '11:30:00', '30', '12:00:00', '', '@FREI', '12:00:00', '60', '13:00:00', '', '', '13:00:00', '30', '13:30:00', '', '', '13:30:00', '30', '14:00:00', '', '', '14:00:00', '30', '14:30:00', '', '', '14:30:00', '30', '15:00:00', '', '', '15:00:00', '30', '15:30:00', '', '', '15:30:00', '30', '16:00:00', '', '', '16:00:00', '30', '16:30:00', '', '', '16:30:00', '30', '17:00:00', '', '@FREI', '17:00:00', '300', '22:00:00'
FROM seq_1_to_5 a
CROSS JOIN (SELECT '01BEHANDLER' AS beh UNION ALL SELECT '02BEHANDLER' UNION ALL SELECT '03BEHANDLER') b
WHERE NOT (b.beh = '03BEHANDLER' AND a.seq = 5);

INSERT INTO masken (BEHANDLER, ART, BELEGT, TAGTEXT, T1, N1, TS1, TD1, TE1)
SELECT b.beh, a.seq, 1, NULL, '', '@FREI', '07:00:00', '900', '22:00:00'
FROM seq_1_to_7 a
CROSS JOIN (SELECT '01BEHANDLER' AS beh UNION ALL SELECT '02BEHANDLER' UNION ALL SELECT '03BEHANDLER') b
WHERE a.seq >= 6 OR (b.beh = '03BEHANDLER' AND a.seq = 5);

-- recurring appointment: therapist 02, Wednesdays 08:00
UPDATE masken SET T2 = 'Schmidt, Anna\\3', N2 = 'KG1002' WHERE BEHANDLER = '02BEHANDLER' AND ART = 3;

-- ---------------------------------------------------------------- patients and prescriptions
INSERT INTO pat5 (id, TITEL, ANREDE, V_NAME, N_NAME, STRASSE, LAND, PLZ, ORT, TELEFONP, TELEFONG, TELEFONM,
                  anamnese, pat_text, GEBOREN, Akutpat, Akutdat, THERAPEUT, Akutbis, Termine1, Termine2) VALUES
 (1, '', 'Herr', 'Max', 'Mustermann', 'Hauptstraße 1', 'D', '12345', 'Musterstadt', '01234 56789', '', '0170 1234567',
  'Knie links nach OP', 'bevorzugt vormittags', '1960-04-12', 'F', NULL, '', NULL, 'Mo Mi Fr', ''),
 (2, 'Dr.', 'Frau', 'Erika', 'Musterfrau', 'Lindenweg 5', 'D', '12345', 'Musterstadt', '01234 98765', '01234 55555', '',
  'Nackenschmerzen', '', '1975-09-30', 'F', NULL, '', NULL, 'Di Do', ''),
 (3, '', 'Frau', 'Anna', 'Schmidt', 'Am Markt 3', 'D', '12346', 'Nachbarort', '', '', '0151 7654321',
  'Rückenschmerzen LWS', 'Hausbesuch möglich', '1948-01-20', 'T', CURDATE() - INTERVAL 7 DAY, '01', CURDATE() + INTERVAL 21 DAY, '', '');

INSERT INTO verordn (REZ_NR, PAT_INTERN, REZ_DATUM, DRINGLICH, POS1, POS2, POS3, POS4,
                     KUERZEL1, KUERZEL2, KUERZEL3, KUERZEL4, ANZAHL1, ANZAHL2, ANZAHL3, ANZAHL4, PREISGRUPPE, TERMINE) VALUES
 ('KG1001', 1, CURDATE() - INTERVAL 24 DAY, 'F', 'X0501', 'X1501', '', '', 'KG', 'WT', '', '', 10, 10, NULL, NULL, 1, NULL),
 ('KG1002', 3, CURDATE() - INTERVAL 20 DAY, 'T', 'X0501', '', '', '', 'KG', '', '', '', 12, NULL, NULL, NULL, 1, NULL),
 ('MA2001', 2, CURDATE() - INTERVAL 18 DAY, 'F', 'X0106', 'X1501', '', '', 'KMT', 'WT', '', '', 6, 6, NULL, NULL, 1, NULL),
 ('ER3001', 1, CURDATE() - INTERVAL 10 DAY, 'F', 'X0102', '', '', '', 'MOT', '', '', '', 10, NULL, NULL, NULL, 2, NULL);

INSERT INTO faktura (REZ_NR, PAT_INTERN) VALUES ('KG0999', 2);
