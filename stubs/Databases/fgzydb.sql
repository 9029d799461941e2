-- Stand-in for the SQL Server catalog FGZYDB that src/PlugIn/ClassPlugIn.cs uses: a small working schema written
-- from this project's callers (inpatient registrations), one sample row.
CREATE TABLE 住院_住院登记表 (住院号 varchar PRIMARY KEY, 所属病区 varchar, 所属科室 varchar, 床位号 varchar);
INSERT INTO 住院_住院登记表 VALUES ('Z0001', '一病区', '内科', '12');
