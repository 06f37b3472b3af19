-- Runs for the report/analysis tests (ReportTests): part RPT-P, 6 runs (the last FAIL), tests RPT-T1/RPT-T2; part RPT-Q, 1 run of RPT-T3.
DELETE FROM tblVoltechResults WHERE RunID LIKE 'RPT-%';
DELETE FROM tblVoltechRunID WHERE RunID LIKE 'RPT-%';
DELETE FROM tblVoltechTestID WHERE TestID LIKE 'RPT-%';
DELETE FROM tblVoltechATUnitID WHERE ATUnitID LIKE 'RPT-%';
INSERT INTO tblVoltechATUnitID VALUES ('RPT-AT','AT3600','RPT1','1.0');
INSERT INTO tblVoltechTestID VALUES ('RPT-T1','R','Ohm','R',4.5,5.5),('RPT-T2','LS','H','LS',0.0009,0.0011),('RPT-T3','C','F','C',0.0000009,0.0000011);
INSERT INTO tblVoltechRunID VALUES
('RPT-1','2024-05-10 08:00:00','2024-05-10 08:00:00','RPT-AT','RPT-P','RPT-F','RPT-Olga','N1','RPT-B','PASS',0),
('RPT-2','2024-05-10 09:00:00','2024-05-10 09:00:00','RPT-AT','RPT-P','RPT-F','RPT-Olga','N2','RPT-B','PASS',0),
('RPT-3','2024-05-10 10:00:00','2024-05-10 10:00:00','RPT-AT','RPT-P','RPT-F','RPT-Olga','N3','RPT-B','PASS',0),
('RPT-4','2024-05-10 11:00:00','2024-05-10 11:00:00','RPT-AT','RPT-P','RPT-F','RPT-Olga','N4','RPT-B','PASS',0),
('RPT-5','2024-05-10 12:00:00','2024-05-10 12:00:00','RPT-AT','RPT-P','RPT-F','RPT-Olga','N5','RPT-B','PASS',0),
('RPT-6','2024-05-10 13:00:00','2024-05-10 13:00:00','RPT-AT','RPT-P','RPT-F','RPT-Olga','N6','RPT-B','FAIL',0),
('RPT-7','2024-05-11 08:00:00','2024-05-11 08:00:00','RPT-AT','RPT-Q','RPT-F','RPT-Olga','N7','RPT-B','PASS',0);
INSERT INTO tblVoltechResults VALUES
('RPT-1-1','RPT-1','RPT-T1',1,'','','',5,'0','PASS'),
('RPT-1-2','RPT-1','RPT-T2',2,'','','',0.001,'0','PASS'),
('RPT-2-1','RPT-2','RPT-T1',1,'','','',5.2,'0','PASS'),
('RPT-2-2','RPT-2','RPT-T2',2,'','','',0.00102,'0','PASS'),
('RPT-3-1','RPT-3','RPT-T1',1,'','','',4.8,'0','PASS'),
('RPT-3-2','RPT-3','RPT-T2',2,'','','',0.00104,'0','PASS'),
('RPT-4-1','RPT-4','RPT-T1',1,'','','',5.1,'0','PASS'),
('RPT-4-2','RPT-4','RPT-T2',2,'','','',0.00106,'0','PASS'),
('RPT-5-1','RPT-5','RPT-T1',1,'','','',4.9,'0','PASS'),
('RPT-5-2','RPT-5','RPT-T2',2,'','','',0.00108,'0','PASS'),
('RPT-6-1','RPT-6','RPT-T1',1,'','','',5.6,'0','FAIL'),
('RPT-6-2','RPT-6','RPT-T2',2,'','','',0.00095,'0','PASS'),
('RPT-7-1','RPT-7','RPT-T3',1,'','','',1e-6,'0','PASS');
