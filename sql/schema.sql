-- The five tables as FRVerbindung.ErstelleMysqlDB (ResultAnalysis2017) creates them.
CREATE TABLE IF NOT EXISTS TBLVoltechTestID(testID nvarChar(25), testMnemonic nvarchar(10), TestUnits nvarchar(10), CheckType nvarchar(5), MinLimit double, MaxLimit double) ;
CREATE TABLE IF NOT EXISTS TBLVoltechRunID(RunID nvarChar(25), Date datetime, Time datetime, ATUnitID nvarchar(25), PartID nvarchar(25), FixtureID varchar(25), OperatorID varchar(25), TransformerSerialNo nvarchar(25), BatchID nvarchar(25), OverallResult nvarchar(10), ProgID int);
CREATE TABLE IF NOT EXISTS TBLVoltechResults(ResultID nvarChar(25),  RunID nvarchar(25), TestID nvarchar(25), TestNo int, OC_Comp nvarchar(5), SC_Comp nvarchar(5), Load_Comp nvarchar(5), Result double, TestStatus nvarchar(5), PassFail nvarchar(5));
CREATE TABLE IF NOT EXISTS TBLVoltechATUnitID(ATUnitID nvarChar(25), UnitType nvarchar(10), UnitID nvarchar(10), FirmwareID nvarchar(10));
CREATE TABLE IF NOT EXISTS TblProgID(ID INT NOT NULL AUTO_INCREMENT , ProgName nvarchar(50), Datum datetime, PBin text, ProgPfad nvarchar(255), PRIMARY KEY (ID));
