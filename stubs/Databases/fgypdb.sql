-- Stand-in for the SQL Server catalog FGYPDB that src/PlugIn/ClassPlugIn.cs uses: a small working schema written
-- from this project's callers (outpatient and ward pharmacies, SQL Server's text + text), few sample rows.
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);

-- 类型 1 is a western drug (代码_费用类别表 in FGHISDB); doses and pack sizes are text, as the given SQL trims them
CREATE TABLE 代码_门诊药房 (
	药房代码 varchar, 药品代码 varchar, 类型 int, 药品名称 varchar, 基本剂量 varchar, 基本单位 varchar,
	零售价 numeric(10,2), 报销标志 varchar, 包装量 varchar, PRIMARY KEY (药房代码, 药品代码));
INSERT INTO 代码_门诊药房 VALUES
	('01', 'Y0001', 1, '阿莫西林胶囊', '0.25', 'g', 0.80, '1', '24'),
	('01', 'Y0002', 1, '维生素C片', '0.1', 'g', 0.05, '1', '100'),
	('01', 'Y0003', 1, '氯化钠注射液', '250', 'ml', 3.50, '1', '1'),
	('01', 'Y0004', 1, '葡萄糖注射液', '500', 'ml', 4.20, '1', '10');

CREATE TABLE 代码_病区药房 (
	药品代码 varchar PRIMARY KEY, 类型 int, 药品名称 varchar, 基本剂量 varchar, 基本单位 varchar, 大包装量 varchar);
INSERT INTO 代码_病区药房 VALUES
	('Y0001', 1, '阿莫西林胶囊', '0.25', 'g', '24'),
	('Y0003', 1, '氯化钠注射液', '250', 'ml', '1'),
	('Y0004', 1, '葡萄糖注射液', '500', 'ml', '10');
