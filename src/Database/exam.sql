-- 会考管理数据库（PostgreSQL）。程序给定的 SQL 按 SQL Server 的写法，这里补上它用到的 MID 和字符串 +。
CREATE FUNCTION mid(text, integer, integer) RETURNS text AS 'SELECT substr($1, $2, $3)' LANGUAGE sql IMMUTABLE;
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);

CREATE TABLE users (user_code varchar(20) PRIMARY KEY, user_name varchar(40) NOT NULL, rule_name varchar(40) NOT NULL, denied varchar(400) NOT NULL DEFAULT '');
CREATE TABLE 年级代码 (d varchar(10) PRIMARY KEY, m varchar(40) NOT NULL);
CREATE TABLE c_region (dm varchar(10) PRIMARY KEY, ms varchar(60) NOT NULL);
CREATE TABLE school (sch_code varchar(20) PRIMARY KEY, sch_name varchar(60) NOT NULL);
CREATE TABLE C_ExamPlace (dm varchar(10) PRIMARY KEY, ms varchar(60) NOT NULL);
CREATE TABLE ExamPlaeSch (exam_spot varchar(10) NOT NULL, sch_code varchar(20) NOT NULL);
CREATE TABLE ExamSub (hk_id varchar(10) NOT NULL, grade varchar(10) NOT NULL, subject varchar(10) NOT NULL);
CREATE TABLE StuOrderSub (stu_code varchar(20) NOT NULL, spot_num varchar(10) NOT NULL, room_num varchar(10) NOT NULL DEFAULT '',
  subject varchar(10) NOT NULL, des_subject varchar(40) NOT NULL, record_type varchar(1) NOT NULL DEFAULT '0');
CREATE TABLE Student (stu_code varchar(20) PRIMARY KEY, stu_name varchar(40) NOT NULL, reg_code varchar(10) NOT NULL, sch_code varchar(20) NOT NULL);
CREATE TABLE HisStudent (pkID varchar(20) PRIMARY KEY, Stu_Code varchar(20) NOT NULL, stu_name varchar(40) NOT NULL);

INSERT INTO users VALUES ('ADMIN', 'ADMIN', '系统管理员', ''), ('teacher', '王老师', '考务人员', 'itmSystemSet,bUserManage,bStudent');
-- 学生的年级是 '200' + 学号首位（UserInfo.GetGrade，frmAlterTable 的填法），年级代码与之相同
INSERT INTO 年级代码 VALUES ('2004', '2004级'), ('2005', '2005级'), ('2006', '2006级');
INSERT INTO c_region VALUES ('620', '甘肃省'), ('621', '兰州市'), ('622', '天水市');
INSERT INTO school VALUES ('621001', '兰州第一中学'), ('621002', '兰州第二中学'), ('622001', '天水第一中学');
INSERT INTO C_ExamPlace VALUES ('01', '兰州第一考点'), ('02', '天水第一考点');
INSERT INTO ExamPlaeSch VALUES ('01', '621001'), ('01', '621002'), ('02', '622001');
INSERT INTO ExamSub VALUES ('2026', '2005', 'YW'), ('2026', '2004', 'SX');
INSERT INTO StuOrderSub VALUES ('5001', '01', '001', 'YW', '语文', '0'), ('5002', '01', '002', 'YW', '语文', '0'),
  ('4001', '01', '003', 'SX', '数学', '1'), ('4002', '02', '001', 'SX', '数学', '0');
INSERT INTO Student VALUES ('5001', '张三', '621', '621001'), ('5002', '李四', '621', '621002'), ('4001', '王五', '621', '621001'), ('4002', '赵六', '622', '622001');
INSERT INTO HisStudent VALUES ('1', '3001', '钱七');
