-- Stand-in for the SQL Server catalog FGMZDB that src/PlugIn/ClassPlugIn.cs uses: a small working schema written
-- from this project's callers (outpatient registrations and the recipe ledger), few sample rows.
CREATE TABLE 门诊_挂号数据表 (门诊号 varchar PRIMARY KEY, 挂号编号 varchar, 挂号代码 varchar, 挂号科室 varchar);
INSERT INTO 门诊_挂号数据表 VALUES ('0000000002', 'G20240001', '01', '内科'), ('0000000003', 'G20240002', '02', '外科');

CREATE TABLE 门诊_处方临时帐 (
	处方编号 varchar, 门诊号 varchar, 开方日期 varchar, 开方时间 varchar, 挂号编号 varchar, 挂号代码 varchar,
	挂号科室 varchar, 医生科室 varchar, 医生工号 varchar, 录入工号 varchar, 药房代码 varchar, 草药帖数 int,
	处方序号 int, 类别 int, 代码 varchar, 名称 varchar, 规格 varchar, 单位 varchar, 剂量 varchar, 频次 varchar,
	途径 varchar, 单价 numeric(10,2), 数量 int, 报销标志 varchar, 核对标志 varchar, 项目备注 varchar,
	临床诊断 varchar, 时间要求 varchar);
