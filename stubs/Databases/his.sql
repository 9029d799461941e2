-- Stand-in for the Oracle schema HIS that src/PlugIn/FormSelect.cs reads: a small working schema written from
-- this project's callers (the external orders table ipmomdod), sample rows of one inpatient.
CREATE TABLE ipmomdod (
	patient_no varchar, mo_order int, comb_no varchar, mo_date timestamp, doc_code varchar, doc_name varchar,
	item_type varchar, type_name varchar, item_code varchar, item_name varchar, exec_dpnm varchar, use_name varchar,
	dfq_cexp varchar, use_days int, execute_date timestamp, dc_docnm varchar, dc_date timestamp, base_dose numeric,
	dose_unit varchar, dose_once numeric, min_unit varchar, subtbl_flag varchar);
-- item_type 2 becomes a NAMED order, 1 an ITEM (rows of one comb_no: one ITEM of SUBITEMs); subtbl_flag '1' is not listed
INSERT INTO ipmomdod VALUES
	('Z0001', 1, 'C01', '2024-05-01 09:30', '4037', '医生甲', '2', '临时医嘱', 'Y0001', '阿莫西林胶囊', '药房', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '0'),
	('Z0001', 2, 'C02', '2024-05-01 10:00', '4037', '医生甲', '1', '长期医嘱', 'Y0004', '葡萄糖注射液', '药房', '静滴', 'QD', 3, NULL, NULL, NULL, 500, 'ml', 250, 'ml', '0'),
	('Z0001', 3, 'C02', '2024-05-01 10:00', '4037', '医生甲', '1', '长期医嘱', 'Y0003', '氯化钠注射液', '药房', '静滴', 'QD', 3, NULL, NULL, NULL, 250, 'ml', 250, 'ml', '0'),
	('Z0001', 4, 'C03', '2024-05-02 08:00', '8008', '医生乙', '1', '临时医嘱', 'Y0001', '阿莫西林胶囊', '药房', '口服', 'TID', 1, NULL, NULL, NULL, 0.25, 'g', 0.5, '粒', '0'),
	('Z0001', 5, 'C04', '2024-05-02 08:00', '8008', '医生乙', '1', '长期医嘱', 'Y0001', '阿莫西林胶囊', '药房', '口服', 'BID', 1, NULL, NULL, NULL, 0.25, 'g', 0.25, '粒', '1'),
	('Z0001', 6, 'C05', '2024-06-01 08:00', '8008', '医生乙', '2', '长期医嘱', '.T00002', '一级护理', '内科', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL, '0');
