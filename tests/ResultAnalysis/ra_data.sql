-- Test runs for the ResultAnalysis tests: 2 testers, 2 parts, 3 batches, 2 operators.
DELETE FROM tblVoltechResults WHERE RunID LIKE 'RA-%';
DELETE FROM tblVoltechRunID WHERE RunID LIKE 'RA-%';
DELETE FROM tblVoltechTestID WHERE TestID LIKE 'RA-%';
DELETE FROM tblVoltechATUnitID WHERE ATUnitID LIKE 'RA-%';
INSERT INTO tblVoltechATUnitID VALUES ('RA-AT1','AT3600','RA01','1.0'),('RA-AT2','ATi','RA02','2.0');
INSERT INTO tblVoltechTestID VALUES ('RA-T1','R','Ohm','R',0.004,0.006),('RA-T2','LS','H','LS',0.0009,0.0011),('RA-T3','POL','','POL',0,0);
INSERT INTO tblVoltechRunID VALUES
('RA-1','2024-03-04 08:00:00','2024-03-04 08:00:00','RA-AT1','RA-P1','RA-F1','RA-Anna','S001','RA-B1','PASS',0),
('RA-2','2024-03-04 09:00:00','2024-03-04 09:00:00','RA-AT1','RA-P1','RA-F1','RA-Anna','S002','RA-B1','FAIL',0),
('RA-3','2024-03-05 10:00:00','2024-03-05 10:00:00','RA-AT1','RA-P1','RA-F1','RA-Bernd','S003','RA-B1','RE-RUN',0),
('RA-4','2024-03-06 11:00:00','2024-03-06 11:00:00','RA-AT2','RA-P1','RA-F1','RA-Bernd','S004','RA-B2','PASS',0),
('RA-5','2024-03-07 12:00:00','2024-03-07 12:00:00','RA-AT2','RA-P2','RA-F2','RA-Bernd','S005','RA-B3','PASS',0),
('RA-6','2024-03-08 13:00:00','2024-03-08 13:00:00','RA-AT2','RA-P2','RA-F2','RA-Anna','S006','RA-B3','FAIL',0);
INSERT INTO tblVoltechResults VALUES
('RA-1-1','RA-1','RA-T1',1,'','','',0.0047,'0','PASS'),('RA-1-2','RA-1','RA-T2',2,'','','',0.00101,'0','PASS'),('RA-1-3','RA-1','RA-T3',3,'','','',0,'0','PASS'),
('RA-2-1','RA-2','RA-T1',1,'','','',0.0071,'0','FAIL'),('RA-2-2','RA-2','RA-T2',2,'','','',0.00099,'0','PASS'),('RA-2-3','RA-2','RA-T3',3,'','','',0,'0','PASS'),
('RA-3-1','RA-3','RA-T1',1,'','','',0.0052,'0','PASS'),('RA-3-2','RA-3','RA-T2',2,'','','',0.00103,'0','PASS'),('RA-3-3','RA-3','RA-T3',3,'','','',0,'0','PASS'),
('RA-4-1','RA-4','RA-T1',1,'','','',0.0049,'0','PASS'),('RA-4-2','RA-4','RA-T2',2,'','','',0.00097,'0','PASS'),('RA-4-3','RA-4','RA-T3',3,'','','',0,'0','PASS'),
('RA-5-1','RA-5','RA-T1',1,'','','',0.0050,'0','PASS'),('RA-5-2','RA-5','RA-T2',2,'','','',0.00100,'0','PASS'),('RA-5-3','RA-5','RA-T3',3,'','','',0,'0','PASS'),
('RA-6-1','RA-6','RA-T1',1,'','','',0.0048,'0','PASS'),('RA-6-2','RA-6','RA-T2',2,'','','',0.00131,'0','FAIL'),('RA-6-3','RA-6','RA-T3',3,'','','',0,'0','PASS');
