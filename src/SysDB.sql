-- The content of SysDB.sys, the program's local settings. The build turns it into the file beside part.exe.
CREATE TABLE SysPara (SysParaName nvarchar(50) PRIMARY KEY, SysParaValue nvarchar(255));
INSERT INTO SysPara VALUES ('连接字符串', 'data source=127.0.0.1;initial catalog=mzsf;user id=sa;PWD=mzsf2026');
INSERT INTO SysPara VALUES ('用户单位名称', '演示医院');
CREATE TABLE ReportSet (RptID int PRIMARY KEY, RptName nvarchar(50), RptLeft int, RptTop int);
INSERT INTO ReportSet VALUES (1, '门诊发票', 0, 0);
INSERT INTO ReportSet VALUES (2, '收费员当班报表', 0, 0);
