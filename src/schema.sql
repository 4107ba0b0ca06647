-- The SQL Server database of the program: the tables and columns that its forms read and write, with sample rows.
-- Plain T-SQL; the SQL Server stand-in (stubs/sqlserver) builds its database from this script.
CREATE TABLE P_Mzks (MzksID int PRIMARY KEY, MzksName nvarchar(20));
CREATE TABLE P_Doctor (DctID int PRIMARY KEY, Name nvarchar(20), Code nvarchar(10), HelpFail nvarchar(10), MzksID int, IsWorking bit);
CREATE TABLE P_yjks (yjksID int PRIMARY KEY, yjksName nvarchar(20));
CREATE TABLE P_FeeCodeCR (MzFeeID int PRIMARY KEY, Name nvarchar(20), Code nvarchar(10), HelpFail nvarchar(10), yjksID int);
CREATE TABLE CRFee (SxCode nvarchar(20), ValeName nvarchar(20), DctID int, MzksID int, MzFeeID int, FeePelf money, yjksID int, UserID int, UserTime datetime, IsJz bit, IsBack bit DEFAULT 0, YearMonth nvarchar(6));
CREATE TABLE setcode (codelb nvarchar(10) PRIMARY KEY, usernum int, zwdate datetime);
CREATE TABLE P_User (UserID int PRIMARY KEY, UserCode nvarchar(10), UserName nvarchar(20), Userdm nvarchar(4), Password nvarchar(20));

INSERT INTO P_Mzks VALUES (1, '内科'), (2, '外科'), (3, '儿科');
INSERT INTO P_Doctor VALUES (1, '张明', 'ZM01', 'zm', 1, 1), (2, '张华', 'ZM02', 'zh', 2, 1), (3, '李丽', 'LL01', 'll', 3, 1), (4, '王强', 'WQ01', 'wq', 1, 0);
INSERT INTO P_yjks VALUES (1, '化验室'), (2, '放射科'), (3, '药房');
INSERT INTO P_FeeCodeCR VALUES (1, '血常规', 'XCG1', 'xcg', 1), (2, '尿常规', 'XCG2', 'ncg', 1), (3, '胸部透视', 'XBTS', 'xbts', 2), (4, '西药费', 'XYF', 'xyf', 3);
INSERT INTO P_User VALUES (1, '001', '李收费', '01', '123'), (2, '002', '王收费', '02', '456');
INSERT INTO setcode VALUES ('mzZy', 0, '2026-01-01 00:00:00.000'), ('mzZt', 0, '2026-01-01 00:00:00.000');
