-- Demo tournament database: a stand-in for the table-tennis tournament program that normally
-- creates and fills this database. It holds every table, view and column ElsaVia's queries read
-- (names as in the queries; DBAbfrage reads the table "groups" as "Playgroups") and a small
-- tournament: singles with groups and a knockout with 3rd place, doubles knockout, a team class
-- with team matches, schedule rows, placings and the settings rows.
DROP DATABASE IF EXISTS alderix_demo;
CREATE DATABASE alderix_demo CHARACTER SET utf8mb4;
USE alderix_demo;

CREATE TABLE tournament (Tour_ID INT PRIMARY KEY, Tour_Name VARCHAR(100) NOT NULL, Tour_Verband INT NOT NULL DEFAULT 0);
CREATE TABLE settings (Name VARCHAR(50) PRIMARY KEY, Value VARCHAR(200) NOT NULL);
CREATE TABLE kind (Kind_ID INT PRIMARY KEY, Kind_Name VARCHAR(50) NOT NULL);
CREATE TABLE matchtype (MaTy_ID INT PRIMARY KEY, MaTy_Name VARCHAR(50) NULL);
CREATE TABLE club (Club_Id INT PRIMARY KEY, Club_Name VARCHAR(100) NOT NULL, Club_Verband VARCHAR(50) NOT NULL DEFAULT '', Club_Region VARCHAR(50) NOT NULL DEFAULT '');
CREATE TABLE player (Play_Id INT PRIMARY KEY, Play_Club_Id INT NOT NULL, Play_TTR INT NULL, Play_StartNr INT NULL,
  Play_FirstName VARCHAR(50) NOT NULL, Play_LastName VARCHAR(50) NOT NULL, Play_FirstNameShort VARCHAR(10) NOT NULL, Play_Sex CHAR(1) NOT NULL);
CREATE TABLE type (Type_Id INT PRIMARY KEY, Type_Kind INT NOT NULL, Type_KOSize INT NULL, Type_Active INT NOT NULL DEFAULT 1,
  Type_Name VARCHAR(100) NOT NULL, Type_PrintName VARCHAR(100) NULL, Type_Sex CHAR(1) NOT NULL, Type_DritterPlatz INT NOT NULL DEFAULT 0,
  Type_Trostrunde INT NOT NULL DEFAULT 0, Type_TrostRundeSize INT NULL, Type_KomplettKO INT NOT NULL DEFAULT 0, Type_KORounds INT NULL,
  Type_Syst_ID INT NOT NULL DEFAULT 0);
CREATE TABLE typeperplayer (Typl_ID INT AUTO_INCREMENT PRIMARY KEY, Typl_Type_ID INT NOT NULL, Typl_Play_ID INT NOT NULL,
  Typl_Paid INT NOT NULL DEFAULT 0, Typl_Waitlist INT NOT NULL DEFAULT 0);
CREATE TABLE doubles (Doub_Id INT PRIMARY KEY, Doub_Play1_Id INT NOT NULL, Doub_Play2_Id INT NOT NULL, Doub_Type_Id INT NOT NULL);
CREATE TABLE team (Team_ID INT PRIMARY KEY, Team_Name VARCHAR(100) NOT NULL, Team_Club_ID INT NOT NULL, Team_Type_ID INT NOT NULL);
CREATE TABLE playerperteam (PPTe_ID INT AUTO_INCREMENT PRIMARY KEY, PPTe_Team_ID INT NOT NULL, PPTe_Play_ID INT NOT NULL);
CREATE TABLE tables (Tabl_Id INT PRIMARY KEY, Tabl_Name VARCHAR(20) NOT NULL);
CREATE TABLE Playgroups (Grou_ID INT PRIMARY KEY, Grou_Type_ID INT NOT NULL, Grou_Name VARCHAR(20) NOT NULL, Grou_GroupType INT NOT NULL DEFAULT 0);
CREATE TABLE playerpergroup (PPGr_ID INT AUTO_INCREMENT PRIMARY KEY, PPGr_Grou_ID INT NOT NULL, PPGr_Play_ID INT NOT NULL, PPGr_Position INT NOT NULL,
  PPGr_Games VARCHAR(10) NULL, PPGr_Sets VARCHAR(10) NULL, PPGr_Points VARCHAR(10) NULL, PPGr_Buchholz VARCHAR(10) NULL,
  PPGr_FeinBuchholz VARCHAR(10) NULL, PPGr_TTR VARCHAR(10) NULL, PPGr_VsPos1 VARCHAR(10) NULL, PPGr_VsPos2 VARCHAR(10) NULL, PPGr_VsPos3 VARCHAR(10) NULL, PPGr_VsPos4 VARCHAR(10) NULL, PPGr_VsPos5 VARCHAR(10) NULL, PPGr_VsPos6 VARCHAR(10) NULL, PPGr_VsPos7 VARCHAR(10) NULL, PPGr_VsPos8 VARCHAR(10) NULL, PPGr_VsPos9 VARCHAR(10) NULL, PPGr_VsPos10 VARCHAR(10) NULL, PPGr_VsPos11 VARCHAR(10) NULL, PPGr_VsPos12 VARCHAR(10) NULL, PPGr_VsPos13 VARCHAR(10) NULL, PPGr_VsPos14 VARCHAR(10) NULL, PPGr_VsPos15 VARCHAR(10) NULL, PPGr_VsPos16 VARCHAR(10) NULL);
CREATE TABLE teamsystem (TeSy_ID INT PRIMARY KEY, TeSy_Name VARCHAR(50) NOT NULL);
CREATE TABLE teamsystemmatches (TeSM_ID INT PRIMARY KEY, TeSM_TeSy_ID INT NOT NULL, TeSM_Round INT NOT NULL,
  TeSM_Play1 VARCHAR(5) NOT NULL, TeSM_Play2 VARCHAR(5) NOT NULL, TeSM_Kind INT NOT NULL);
CREATE TABLE matches (Matc_ID INT PRIMARY KEY, Matc_Type_ID INT NOT NULL, Matc_Grou_ID INT NOT NULL, Matc_Parent_ID INT NOT NULL DEFAULT 0,
  Matc_TeSM_ID INT NOT NULL DEFAULT 0, Matc_Nr INT NOT NULL, Matc_RoundNumber INT NOT NULL DEFAULT 0, Matc_MaTy_ID INT NULL,
  Matc_Tabl_ID INT NOT NULL DEFAULT 0, Matc_IsPlaying INT NOT NULL DEFAULT 0, Matc_Hidden INT NOT NULL DEFAULT 0,
  Matc_Play1_ID INT NOT NULL DEFAULT 0, Matc_Play2_ID INT NOT NULL DEFAULT 0, Matc_Winner_ID INT NOT NULL DEFAULT 0,
  Matc_Sets1 INT NOT NULL DEFAULT 0, Matc_Sets2 INT NOT NULL DEFAULT 0, Matc_Result VARCHAR(20) NOT NULL DEFAULT '',
  Matc_ResultRaw VARCHAR(100) NOT NULL DEFAULT '', Matc_ResultTeam1 INT NOT NULL DEFAULT 0, Matc_ResultTeam2 INT NOT NULL DEFAULT 0,
  Matc_StartTime DATETIME NULL, Matc_Timestamp TIMESTAMP NULL DEFAULT NULL);
CREATE TABLE schedule (Sche_ID INT AUTO_INCREMENT PRIMARY KEY, Sche_Grou_ID INT NOT NULL DEFAULT 0, Sche_MatchNr INT NOT NULL DEFAULT 0,
  Sche_RoundNumber INT NOT NULL DEFAULT 0, Sche_Matc_ID INT NOT NULL DEFAULT 0, Sche_Date DATETIME NULL, Sche_Tabl_Name VARCHAR(20) NULL);
CREATE TABLE platzierungen (Plat_ID INT AUTO_INCREMENT PRIMARY KEY, Plat_Type_ID INT NOT NULL, Plat_Grou_ID INT NOT NULL DEFAULT 999,
  Plat_Position INT NOT NULL, Plat_Play1_ID INT NOT NULL);

-- Everyone who can stand in a group: players, doubles (id + 100000) and teams (id + 1000000).
CREATE VIEW view_allplayers5 AS
  SELECT p.Play_Id AS playerid, c.Club_Name AS Club, c.Club_Verband AS verband, c.Club_Region AS region
    FROM player p JOIN club c ON c.Club_Id = p.Play_Club_Id
  UNION ALL
  SELECT d.Doub_Id + 100000, CONCAT(c1.Club_Name, ' / ', c2.Club_Name), c1.Club_Verband, c1.Club_Region
    FROM doubles d JOIN player p1 ON p1.Play_Id = d.Doub_Play1_Id JOIN club c1 ON c1.Club_Id = p1.Play_Club_Id
    JOIN player p2 ON p2.Play_Id = d.Doub_Play2_Id JOIN club c2 ON c2.Club_Id = p2.Play_Club_Id
  UNION ALL
  SELECT t.Team_ID + 1000000, c.Club_Name, c.Club_Verband, c.Club_Region FROM team t JOIN club c ON c.Club_Id = t.Team_Club_ID;

INSERT INTO tournament (Tour_ID, Tour_Name, Tour_Verband) VALUES
  (1, 'Demo Open 2026', 0);
INSERT INTO settings (Name, Value) VALUES
  ('TournamentID', '4711'),
  ('NameClicktt', 'Demo Open'),
  ('StartDate', '2026-12-12'),
  ('Ort', 'Musterstadt');
INSERT INTO kind (Kind_ID, Kind_Name) VALUES
  (1, 'Einzel'),
  (2, 'Doppel'),
  (3, 'Mixed'),
  (4, 'Mannschaft');
INSERT INTO matchtype (MaTy_ID, MaTy_Name) VALUES
  (1, 'Halbfinale'),
  (2, 'Finale'),
  (3, 'Spiel um Platz 3');
INSERT INTO club (Club_Id, Club_Name, Club_Verband, Club_Region) VALUES
  (1, 'TTC Musterstadt', 'TTVN', 'Nord'),
  (2, 'TSV Beispielhausen', 'TTVN', 'Süd'),
  (3, 'SV Probedorf', 'WTTV', 'West'),
  (4, 'TTF Demohausen', 'WTTV', 'Ost');
INSERT INTO player (Play_Id, Play_Club_Id, Play_TTR, Play_StartNr, Play_FirstName, Play_LastName, Play_FirstNameShort, Play_Sex) VALUES
  (1, 1, 1900, 1, 'Anton', 'Adler', 'A.', 'M'),
  (2, 2, 1875, 2, 'Bernd', 'Brandt', 'B.', 'M'),
  (3, 3, 1850, 3, 'Carl', 'Claußen', 'C.', 'M'),
  (4, 4, 1825, 4, 'Dieter', 'Dörr', 'D.', 'M'),
  (5, 1, 1800, 5, 'Emil', 'Engel', 'E.', 'M'),
  (6, 2, 1775, 6, 'Fritz', 'Fuchs', 'F.', 'M'),
  (7, 3, 1750, 7, 'Gustav', 'Graf', 'G.', 'M'),
  (8, 4, 1725, 8, 'Heinz', 'Hahn', 'H.', 'M'),
  (9, 1, 1700, 9, 'Ingo', 'Imhof', 'I.', 'M'),
  (10, 2, 1675, 10, 'Jens', 'Jäger', 'J.', 'M'),
  (11, 3, 1650, 11, 'Klaus', 'Kühn', 'K.', 'M'),
  (12, 4, 1625, 12, 'Lars', 'Lang', 'L.', 'M'),
  (13, 1, 1600, 13, 'Max', 'Maier', 'M.', 'M'),
  (14, 2, 1575, 14, 'Nils', 'Neumann', 'N.', 'M');
INSERT INTO type (Type_Id, Type_Kind, Type_KOSize, Type_Name, Type_PrintName, Type_Sex, Type_DritterPlatz, Type_Trostrunde, Type_KomplettKO, Type_Syst_ID) VALUES
  (1, 1, 4, 'Herren Einzel', 'Herren Einzel', 'M', 1, 0, 0, 0),
  (2, 2, 4, 'Herren Doppel', 'Herren Doppel', 'M', 0, 0, 0, 0),
  (3, 4, 0, 'Mannschaft', 'Mannschaft Herren', 'M', 0, 0, 0, 0);
INSERT INTO typeperplayer (Typl_Type_ID, Typl_Play_ID, Typl_Paid, Typl_Waitlist) VALUES
  (1, 1, 1, 0),
  (1, 2, 1, 0),
  (1, 3, 1, 0),
  (1, 4, 1, 0),
  (1, 5, 1, 0),
  (1, 6, 1, 0),
  (1, 7, 1, 0),
  (1, 8, 0, 1);
INSERT INTO doubles (Doub_Id, Doub_Play1_Id, Doub_Play2_Id, Doub_Type_Id) VALUES
  (1, 1, 2, 2),
  (2, 3, 4, 2),
  (3, 5, 6, 2),
  (4, 7, 8, 2);
INSERT INTO team (Team_ID, Team_Name, Team_Club_ID, Team_Type_ID) VALUES
  (1, 'TTC Musterstadt I', 1, 3),
  (2, 'TSV Beispielhausen I', 2, 3),
  (3, 'SV Probedorf I', 3, 3);
INSERT INTO playerperteam (PPTe_Team_ID, PPTe_Play_ID) VALUES
  (1, 9),
  (1, 10),
  (2, 11),
  (2, 12),
  (3, 13),
  (3, 14);
INSERT INTO tables (Tabl_Id, Tabl_Name) VALUES
  (1, 'T-1'),
  (2, 'T-2'),
  (3, 'T-3'),
  (4, 'T-4'),
  (5, 'T-5'),
  (6, 'T-6'),
  (7, 'T-7'),
  (8, 'T-8'),
  (9, 'T-9'),
  (10, 'T-10');
INSERT INTO Playgroups (Grou_ID, Grou_Type_ID, Grou_Name, Grou_GroupType) VALUES
  (1, 1, 'A', 0),
  (2, 1, 'B', 0),
  (3, 3, 'A', 0);
INSERT INTO playerpergroup (PPGr_Grou_ID, PPGr_Play_ID, PPGr_Position, PPGr_Games, PPGr_Sets, PPGr_Points, PPGr_VsPos1, PPGr_VsPos2, PPGr_VsPos3, PPGr_VsPos4) VALUES
  (1, 1, 1, '3 : 0', '9 : 3', '41 : 39', 'X', '3 : 1', '3 : 1', '3 : 1'),
  (1, 2, 2, '2 : 1', '7 : 5', '42 : 38', '1 : 3', 'X', '3 : 1', '3 : 1'),
  (1, 3, 3, '1 : 2', '5 : 7', '43 : 37', '1 : 3', '1 : 3', 'X', '3 : 1'),
  (1, 4, 4, '0 : 3', '3 : 9', '44 : 36', '1 : 3', '1 : 3', '1 : 3', 'X'),
  (2, 5, 1, '3 : 0', '9 : 3', '41 : 39', 'X', '3 : 1', '3 : 1', '3 : 1'),
  (2, 6, 2, '2 : 1', '7 : 5', '42 : 38', '1 : 3', 'X', '3 : 1', '3 : 1'),
  (2, 7, 3, '1 : 2', '5 : 7', '43 : 37', '1 : 3', '1 : 3', 'X', '3 : 1'),
  (2, 8, 4, '0 : 3', '3 : 9', '44 : 36', '1 : 3', '1 : 3', '1 : 3', 'X'),
  (3, 1000001, 1, '2 : 0', '3 : 1', '8 : 7', NULL, NULL, NULL, NULL),
  (3, 1000002, 2, '1 : 1', '2 : 2', '7 : 8', NULL, NULL, NULL, NULL),
  (3, 1000003, 3, '0 : 1', '1 : 3', '6 : 9', NULL, NULL, NULL, NULL);
INSERT INTO teamsystem (TeSy_ID, TeSy_Name) VALUES
  (1, 'Zweier-Mannschaft');
INSERT INTO teamsystemmatches (TeSM_ID, TeSM_TeSy_ID, TeSM_Round, TeSM_Play1, TeSM_Play2, TeSM_Kind) VALUES
  (1, 1, 1, 'A', 'X', 1),
  (2, 1, 2, 'B', 'Y', 1),
  (3, 1, 3, 'A', 'Y', 1);
INSERT INTO matches (Matc_ID, Matc_Type_ID, Matc_Grou_ID, Matc_Parent_ID, Matc_TeSM_ID, Matc_Nr, Matc_RoundNumber, Matc_MaTy_ID, Matc_Tabl_ID, Matc_IsPlaying, Matc_Play1_ID, Matc_Play2_ID, Matc_Winner_ID, Matc_Sets1, Matc_Sets2, Matc_Result, Matc_ResultRaw, Matc_ResultTeam1, Matc_ResultTeam2, Matc_Timestamp) VALUES
  (1, 1, 1, 0, 0, 1, 1, NULL, 0, 0, 1, 2, 1, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (2, 1, 1, 0, 0, 2, 1, NULL, 0, 0, 3, 4, 3, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (3, 1, 1, 0, 0, 3, 2, NULL, 0, 0, 1, 3, 1, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (4, 1, 1, 0, 0, 4, 2, NULL, 0, 0, 2, 4, 2, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (5, 1, 1, 0, 0, 5, 3, NULL, 0, 0, 1, 4, 1, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (6, 1, 1, 0, 0, 6, 3, NULL, 0, 0, 2, 3, 2, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (7, 1, 2, 0, 0, 1, 1, NULL, 0, 0, 5, 6, 5, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (8, 1, 2, 0, 0, 2, 1, NULL, 0, 0, 7, 8, 7, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (9, 1, 2, 0, 0, 3, 2, NULL, 0, 0, 5, 7, 5, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (10, 1, 2, 0, 0, 4, 2, NULL, 0, 0, 6, 8, 6, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (11, 1, 2, 0, 0, 5, 3, NULL, 0, 0, 5, 8, 5, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (12, 1, 2, 0, 0, 6, 3, NULL, 0, 0, 6, 7, 6, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, '2026-12-12 10:00:00'),
  (101, 1, 999, 0, 0, 2001, 2, 1, 0, 0, 1, 6, 1, 3, 0, '3:0', '11=5,11=6,11=9', 0, 0, NOW()),
  (102, 1, 999, 0, 0, 2002, 2, 1, 0, 0, 5, 2, 5, 3, 2, '3:2', '11=9,9=11,11=7,8=11,11=6', 0, 0, NOW()),
  (103, 1, 999, 0, 0, 1001, 1, 2, 1, 0, 1, 5, 1, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, NOW()),
  (104, 1, 999, 0, 0, 50001, 1, 3, 2, 0, 6, 2, 2, 1, 3, '1:3', '7=11,11=9,8=11,6=11', 0, 0, NOW()),
  (201, 2, 999, 0, 0, 2001, 2, NULL, 0, 0, 100001, 100004, 100001, 3, 0, '3:0', '11=3,11=4,11=5', 0, 0, NOW()),
  (202, 2, 999, 0, 0, 2002, 2, NULL, 0, 0, 100002, 100003, 100003, 0, 3, '0:3', '5=11,6=11,7=11', 0, 0, NOW()),
  (203, 2, 999, 0, 0, 1001, 1, NULL, 0, 0, 100001, 100003, 100003, 2, 3, '2:3', '11=8,8=11,11=9,9=11,7=11', 0, 0, NOW()),
  (301, 3, 3, 0, 0, 1, 1, NULL, 0, 0, 1000001, 1000002, 1000001, 0, 0, '', '', 2, 1, NOW()),
  (302, 3, 3, 0, 0, 2, 2, NULL, 0, 0, 1000001, 1000003, 1000001, 0, 0, '', '', 2, 1, NOW()),
  (303, 3, 3, 0, 0, 3, 3, NULL, 10, 1, 1000002, 1000003, 0, 0, 0, '', '', 1, 0, NULL),
  (311, 3, 3, 301, 1, 1, 1, NULL, 0, 0, 9, 11, 9, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, NULL),
  (312, 3, 3, 301, 2, 2, 2, NULL, 0, 0, 10, 12, 12, 1, 3, '1:3', '7=11,11=9,8=11,6=11', 0, 0, NULL),
  (313, 3, 3, 301, 3, 3, 3, NULL, 0, 0, 9, 12, 9, 3, 2, '3:2', '11=9,9=11,11=7,8=11,11=6', 0, 0, NULL),
  (314, 3, 3, 302, 1, 1, 1, NULL, 0, 0, 9, 13, 9, 3, 0, '3:0', '11=5,11=6,11=9', 0, 0, NULL),
  (315, 3, 3, 302, 2, 2, 2, NULL, 0, 0, 10, 14, 14, 0, 3, '0:3', '5=11,6=11,7=11', 0, 0, NULL),
  (316, 3, 3, 302, 3, 3, 3, NULL, 0, 0, 9, 14, 9, 3, 1, '3:1', '11=7,9=11,11=5,11=8', 0, 0, NULL),
  (317, 3, 3, 303, 1, 1, 1, NULL, 0, 0, 11, 13, 11, 3, 0, '3:0', '11=5,11=6,11=9', 0, 0, NULL),
  (318, 3, 3, 303, 2, 2, 2, NULL, 0, 0, 12, 14, 0, 0, 0, '', '', 0, 0, NULL);
INSERT INTO schedule (Sche_Grou_ID, Sche_MatchNr, Sche_RoundNumber, Sche_Matc_ID, Sche_Date, Sche_Tabl_Name) VALUES
  (1, 1, 1, 0, '2026-12-12 10:00:00', 'T-1'),
  (1, 2, 1, 0, '2026-12-12 10:00:00', 'T-2'),
  (1, 3, 2, 0, '2026-12-12 11:00:00', 'T-1'),
  (1, 4, 2, 0, '2026-12-12 11:00:00', 'T-2'),
  (1, 5, 3, 0, '2026-12-12 12:00:00', 'T-1'),
  (1, 6, 3, 0, '2026-12-12 12:00:00', 'T-2'),
  (0, 0, 0, 101, '2026-12-12 14:00:00', 'T-1'),
  (0, 0, 0, 102, '2026-12-12 14:00:00', 'T-2'),
  (0, 0, 0, 103, '2026-12-12 15:00:00', 'T-1'),
  (0, 0, 0, 104, '2026-12-12 15:00:00', 'T-2'),
  (0, 0, 0, 303, '2026-12-12 15:30:00', 'T-10');
INSERT INTO platzierungen (Plat_Type_ID, Plat_Grou_ID, Plat_Position, Plat_Play1_ID) VALUES
  (1, 999, 1, 1),
  (1, 999, 2, 5),
  (1, 999, 3, 2),
  (1, 999, 4, 6),
  (2, 999, 1, 100003),
  (2, 999, 2, 100001),
  (2, 999, 3, 100002),
  (2, 999, 3, 100004);
