-- Stand-in for the SQL Server catalog FGHISDB that src/PlugIn/ClassPlugIn.cs uses: a small working schema written
-- from this project's callers (number series, doctors, fee items and kinds, ISNULL/DATEPART/GETDATE), few sample rows.
CREATE FUNCTION getdate() RETURNS timestamp LANGUAGE sql AS 'SELECT localtimestamp';
CREATE FUNCTION datepart(unit text, d timestamp) RETURNS int LANGUAGE sql AS $$
	SELECT floor(date_part(CASE lower(unit) WHEN 'yy' THEN 'year' WHEN 'mm' THEN 'month' WHEN 'dd' THEN 'day'
		WHEN 'hh' THEN 'hour' WHEN 'mi' THEN 'minute' WHEN 'ss' THEN 'second' END, d))::int $$;
CREATE FUNCTION isnull(v anyelement, otherwise anyelement) RETURNS anyelement LANGUAGE sql AS 'SELECT coalesce(v, otherwise)';

CREATE TABLE 编码_流水号 (编码名称 varchar PRIMARY KEY, 编码序号 int NOT NULL);
INSERT INTO 编码_流水号 VALUES ('ZY_医嘱编号', 1000), ('临时处方编号', 5000);

CREATE TABLE 代码_医生信息表 (医生工号 varchar PRIMARY KEY, 医生姓名 varchar, 医生科室 varchar);
INSERT INTO 代码_医生信息表 VALUES ('4037', '医生甲', '内科'), ('8008', '医生乙', '外科');

-- 部门 '1' is the laboratory: inpatient orders by name or .code skip its items
CREATE TABLE 代码_收费项目表 (
	代码 varchar PRIMARY KEY, 类别 int, 名称 varchar, 规格 varchar, 单位 varchar, 单价 numeric(10,2), 报销标志 varchar, 部门 varchar);
INSERT INTO 代码_收费项目表 VALUES
	('H00042', 5, '血常规', '次', '次', 15.00, '1', '1'),
	('H00220', 5, '凝血三项', '次', '次', 60.00, '1', '1'),
	('031501', 5, '乳酸脱氢酶LDH', '项', '项', 8.00, '1', '1'),
	('031505', 5, 'r谷氨酰转汰酶GGT', '项', '项', 8.00, '1', '1'),
	('031201', 5, '总蛋白TP', '项', '项', 8.00, '1', '1'),
	('031202', 5, '白蛋白Alb', '项', '项', 8.00, '1', '1'),
	('032380', 5, '前白蛋白PAB透射比浊', '项', '项', 8.00, '1', '1'),
	('031604', 5, '总胆汁酸', '项', '项', 8.00, '1', '1'),
	('031602', 5, '总胆红素', '项', '项', 8.00, '1', '1'),
	('031603', 5, '直接胆红素', '项', '项', 8.00, '1', '1'),
	('031514', 5, 'ALP', '项', '项', 8.00, '1', '1'),
	('031506', 5, '丙氨酸氨基转移酶ALT', '项', '项', 8.00, '1', '1'),
	('031507', 5, '门冬氨算基转移酶AST', '项', '项', 8.00, '1', '1'),
	('H00059', 5, '肾功', '次', '次', 30.00, '1', '1'),
	('j00076', 5, '电解质', '次', '次', 30.00, '1', '1'),
	('H00043', 5, '尿十联', '次', '次', 10.00, '1', '1'),
	('H00045', 5, '大便常规', '次', '次', 5.00, '1', '1'),
	('H00030', 5, '钾K钠N氯C', '次', '次', 20.00, '1', '1'),
	('013752', 6, '带电脑的多导联心电图', '次', '次', 30.00, '1', '3'),
	('F00029', 6, '全片感绿片1417', '张', '张', 40.00, '1', '3'),
	('J00005', 6, 'B超', '次', '次', 60.00, '1', '3'),
	('J00002', 6, '胃镜', '次', '次', 200.00, '1', '3'),
	('J00103', 6, '腹部彩超', '次', '次', 120.00, '1', '3'),
	('T00001', 7, '雾化吸入', '次', '次', 10.00, '1', '2'),
	('T00002', 7, '一级护理', '日', '日', 20.00, '1', '2');

CREATE TABLE 代码_费用类别表 (类别 int PRIMARY KEY, 项目种类 varchar);
INSERT INTO 代码_费用类别表 VALUES (1, '西药'), (5, '化验'), (6, '检查'), (7, '治疗');
