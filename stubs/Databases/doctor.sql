-- Stand-in for the SQL Server catalog DOCTOR that src/PlugIn/ClassPlugIn.cs uses: a small working schema written
-- from this project's callers (inpatient orders, their stops and cancels, BM_MakeLSH, DATEPART/GETDATE).
CREATE FUNCTION getdate() RETURNS timestamp LANGUAGE sql AS 'SELECT localtimestamp';
CREATE FUNCTION datepart(unit text, d timestamp) RETURNS int LANGUAGE sql AS $$
	SELECT floor(date_part(CASE lower(unit) WHEN 'yy' THEN 'year' WHEN 'mm' THEN 'month' WHEN 'dd' THEN 'day'
		WHEN 'hh' THEN 'hour' WHEN 'mi' THEN 'minute' WHEN 'ss' THEN 'second' END, d))::int $$;

CREATE TABLE 住院_新增医嘱表 (
	医嘱编号 int PRIMARY KEY, 相关医嘱 int, 所属病区 varchar, 所属科室 varchar, 住院号 varchar, 床位号 varchar,
	医嘱属性 varchar, 医嘱种类 varchar, 开方医生 varchar, 开始日期 varchar, 开始时间 varchar, 类别 int, 代码 varchar,
	名称 varchar, 规格 varchar, 剂量 varchar, 单位 varchar, 频次 varchar, 途径 varchar, 用法 varchar, 备注 varchar,
	自理标志 int, 提交日期 varchar, 提交时间 varchar, 处理标志 varchar);

CREATE TABLE 住院_医嘱废止表 (
	医嘱编号 int, 住院号 varchar, 停止日期 varchar, 停止时间 varchar, 停嘱医生 varchar,
	提交日期 varchar, 提交时间 varchar, 处理标志 int);

-- 处方编号 of a lab or exam request: the next number of its own series
CREATE SEQUENCE 处方流水号 START 800001;
CREATE FUNCTION BM_MakeLSH() RETURNS varchar LANGUAGE sql AS $$ SELECT nextval('处方流水号')::varchar $$;
