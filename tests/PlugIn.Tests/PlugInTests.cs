// Tests of the plug-in's work through ClassPlugIn and FormSelect, as a doctors' workstation calls them,
// on the local PostgreSQL databases that db-setup.sh loads from stubs/Databases. FormSelect needs a display (xvfb-run).
using System;
using System.Data;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Xml;
using Npgsql;
using PlugIn;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// Tests the plug-in through ClassPlugIn and FormSelect on the live PostgreSQL databases and reads
/// the results back with plain SQL. Each test builds ACTION or GLOBAL XML from the string helpers
/// below, submits it through PrescribeSubmit or an Upload_ method found by reflection, and compares
/// the table rows, joined by Text, with one expected string. The constructor empties the written
/// tables and resets the static ClassPlugIn.TBase.old门诊号 before each test, because xUnit makes a
/// new instance per test. The assembly attribute turns off parallel runs because every test shares
/// these tables and that static field.
/// </summary>
public class PlugInTests
{
	/// <summary>
	/// Identity strings hold "name,value" pairs split by "||"; Recipe needs the 门诊号 pair and
	/// Prescribe needs the 住院号 pair, as SubmitWithoutPatientIdIsRefused shows.
	/// </summary>
	const string Outpatient = "患者,张三||门诊号,0000000002", Inpatient = "患者,李四||住院号,Z0001";
	/// <summary>
	/// Empty execute, stop and cancel attributes that every ITEM and NAMED carries; the submit
	/// fills Executor and ExecuteTime, and the stop and cancel tests set StopTime or CancelTime
	/// before submitting again.
	/// </summary>
	const string Flags = "ExecuteTime=\"\" Executor=\"\" StopDoctor=\"\" StopTime=\"\" StopUMID=\"\" CancelDoctor=\"\" CancelTime=\"\" CancelUMID=\"\"";
	/// <summary>
	/// Read once when the class loads, in the yyyyMMdd form that 开方日期, 开始日期 and 停止日期 hold, e.g.
	/// 20240501.
	/// </summary>
	static readonly string Today = DateTime.Now.ToString("yyyyMMdd");

	/// <summary>
	/// Runs before every test: the en-US culture makes sure the plug-in writes its dates in the
	/// workstations' form whatever the thread culture is.
	/// </summary>
	public PlugInTests()
	{
		// Dates and times in another form than the workstations' yyyy-M-d and H:mm:ss
		Thread.CurrentThread.CurrentCulture = CultureInfo.DefaultThreadCurrentCulture = CultureInfo.GetCultureInfo("en-US");
		Sql("fgmzdb", "DELETE FROM 门诊_处方临时帐");
		Sql("doctor", "DELETE FROM 住院_新增医嘱表; DELETE FROM 住院_医嘱废止表");
		// The field is static, so without this reset one test's last 门诊号 would carry into the next
		// test's upload numbering.
		ClassPlugIn.TBase.old门诊号 = null;
	}

	/// <summary>
	/// Opens a new connection for each call; Fill opens and closes it. Several statements separated
	/// by ';' run in one call. The fallback string matches OleDbConnection.Server, so the plug-in
	/// and the tests reach the same server.
	/// </summary>
	static DataTable Sql(string db, string sql)
	{
		NpgsqlConnectionStringBuilder b = new NpgsqlConnectionStringBuilder(Environment.GetEnvironmentVariable("HIS_PG") ?? "Host=localhost;Port=5432;Username=app;Password=app");
		b.Database = db;
		DataTable t = new DataTable();
		using (NpgsqlConnection c = new NpgsqlConnection(b.ConnectionString)) new NpgsqlDataAdapter(sql, c).Fill(t);
		return t;
	}
	// The rows as "col col|col col"
	static string Text(DataTable t) { return string.Join("|", t.Rows.Cast<DataRow>().Select(r => string.Join(" ", r.ItemArray))); }
	/// <summary>
	/// Reads the current value of a counter in 编码_流水号; the tests read it after a submit (the number
	/// just used) or before one (new numbers start one above it).
	/// </summary>
	static int Counter(string name) { return (int)Sql("fghisdb", "SELECT 编码序号 FROM 编码_流水号 WHERE 编码名称='" + name + "'").Rows[0][0]; }

	/// <summary>
	/// mark goes to 项目备注 for outpatients (皮试后) and turns into 自理标志 1 for inpatients when it is 自备.
	/// </summary>
	static string Sub(string code, string name, string dose, string mark = "") { return "<SUBITEM><Mark>" + mark + "</Mark><Name>" + name + "</Name><OneDosage>" + dose + "</OneDosage><Code>" + code + "</Code></SUBITEM>"; }
	/// <summary>
	/// Duration is fixed at 3 天; inpatient tests leave total and assembly empty.
	/// </summary>
	static string Item(string frequency, string usage, string total, string assembly, params string[] subs)
	{
		return "<ITEM TotalDosage=\"" + total + "\" AssemblyCount=\"" + assembly + "\" Usage=\"" + usage + "\" Frequency=\"" + frequency + "\" LastTime=\"3\" LastTimeUnit=\"天\" " + Flags + ">" + string.Concat(subs) + "</ITEM>";
	}
	/// <summary>
	/// A NAMED order carries no dosage or usage, only its code, name and frequency.
	/// </summary>
	static string Named(string code, string name, string frequency) { return "<NAMED Usage=\"\" Frequency=\"" + frequency + "\" LastTime=\"\" LastTimeUnit=\"\" " + Flags + "><Mark/><Name>" + name + "</Name><Code>" + code + "</Code></NAMED>"; }
	/// <summary>
	/// A null type leaves out RecipeType entirely, which the submit refuses as a format error; the
	/// signer's name picks the doctor whose 工号 and department go into the rows.
	/// </summary>
	static XmlElement Action(string type, string doctor, params string[] orders)
	{
		XmlDocument doc = new XmlDocument();
		doc.LoadXml("<ACTION" + (type == null ? "" : " RecipeType=\"" + type + "\"") + "><SIGNATURE><SIGNER><SignerName>" + doctor + "</SignerName><SignTime>2024-5-1</SignTime></SIGNER></SIGNATURE>" + string.Concat(orders) + "</ACTION>");
		return doc.DocumentElement;
	}
	/// <summary>
	/// Arguments go by prefix: "stop:" is 5 characters and "cancel:" is 7, and the rest is passed
	/// on unchanged; the drugstore "01" becomes 药房代码.
	/// </summary>
	static string Submit(string ids, XmlElement action, params string[] stopsThenCancels)
	{
		string[] stops = stopsThenCancels.Where(s => s.StartsWith("stop:")).Select(s => s.Substring(5)).ToArray();
		string[] cancels = stopsThenCancels.Where(s => s.StartsWith("cancel:")).Select(s => s.Substring(7)).ToArray();
		return new ClassPlugIn().PrescribeSubmit(ids, action, stops, cancels, "01");
	}
	/// <summary>
	/// The exact reply of PrescribeSubmit, lines joined by \r\n, for the count of submitted,
	/// stopped and cancelled orders.
	/// </summary>
	static string Message(int done, int stopped, int cancelled) { return done + " 条医嘱(组)提交完毕。\r\n" + stopped + " 条医嘱(组)已停止。\r\n" + cancelled + " 条医嘱(组)已作废。"; }
	static string Attr(XmlNode n, string name) { return n.Attributes[name].Value; }

	/// <summary>
	/// The 门诊号 sits in SUBITEM/标识号; FormSelect gets an empty one because it works from its 住院号
	/// field.
	/// </summary>
	static XmlDocument Global(string clinicNo)
	{
		XmlDocument doc = new XmlDocument();
		doc.LoadXml("<GLOBAL UHID=\"[医生甲]\"><SUBITEM><标识号><门诊号>" + clinicNo + "</门诊号></标识号></SUBITEM></GLOBAL>");
		return doc;
	}
	/// <summary>
	/// Invoking the method by reflection wraps anything it throws in TargetInvocationException, so
	/// these tests rely on Upload_ methods returning their error text.
	/// </summary>
	static string Upload(string item, string clinicNo, string medic = "4037")
	{
		ClassPlugIn p = new ClassPlugIn();
		p.PlugInMedicID = medic;
		return (string)typeof(ClassPlugIn).GetMethod("Upload_" + item).Invoke(p, new object[] { Global(clinicNo).DocumentElement, null });
	}

	[Fact]
	public void RecipeWritesSingleItemsAndGroupsAndMarksThemExecuted()
	{
		// Quantities traced: Y0001 (0.25G*24) has AssemblyCount 2, giving 数量 2; in the group Y0004
		// gives 1×3/10 = 0.3, rounded up to 1, and Y0003 gives 1×3/1 = 3.
		XmlElement a = Action("Recipe", "医生甲", Item("TID", "口服", "3", "2", Sub("Y0001", "阿莫西林胶囊", "2")),
			Item("QD", "静滴", "3", "", Sub("Y0004", "葡萄糖注射液", "1", "皮试后"), Sub("Y0003", "氯化钠注射液", "1")));
		Assert.Equal(Message(2, 0, 0), Submit(Outpatient, a));
		string no = Counter("临时处方编号").ToString();
		Assert.Equal(no + " 0000000002 " + Today + " G20240001 内科 4037 01 1 Y0001 阿莫西林胶囊 0.25G*24 2 tid 口服 0.80 2 |"
			+ no + " 0000000002 " + Today + " G20240001 内科 4037 01 2 Y0004 葡萄糖注射液 500ML*10 1 qd 静滴 4.20 1 皮试后|"
			+ no + " 0000000002 " + Today + " G20240001 内科 4037 01 3 Y0003 氯化钠注射液 250ML*1 1 qd 静滴 3.50 3 ",
			Text(Sql("fgmzdb", "SELECT 处方编号, 门诊号, 开方日期, 挂号编号, 医生科室, 医生工号, 药房代码, 处方序号, 代码, 名称, 规格, 剂量, 频次, 途径, 单价, 数量, 项目备注 FROM 门诊_处方临时帐 ORDER BY 处方序号")));
		// ChildNodes[0] is SIGNATURE, so orders start at 1; Executor holds 处方编号|处方序号 of the
		// written row.
		Assert.Equal(no + "|1", Attr(a.ChildNodes[1], "Executor"));
		Assert.Equal(no + "|2", Attr(a.ChildNodes[2], "Executor"));
		Assert.StartsWith(DateTime.Now.ToString("yyyy-M-d"), Attr(a.ChildNodes[2], "ExecuteTime"));
	}

	[Fact]
	public void RecipeQuantitiesFollowPackageSize()
	{
		// single: 包装量 1 gives TotalDosage x AssemblyCount, else AssemblyCount or TotalDosage / 包装量; group: OneDosage x TotalDosage / 包装量; rounded up, 剂量 each item's own
		Submit(Outpatient, Action("Recipe", "医生甲", Item("TID", "口服", "3", "2", Sub("Y0003", "氯化钠注射液", "1")), Item("TID", "口服", "30", "", Sub("Y0001", "阿莫西林胶囊", "1")),
			Item("QD", "静滴", "5", "", Sub("Y0004", "葡萄糖注射液", "4"), Sub("Y0004", "葡萄糖注射液", "5"), Sub("Y0003", "氯化钠注射液", "2"))));
		// Traced: Y0003 3×2 = 6; Y0001 30/24 = 1.25, rounded up to 2; Y0004 4×5/10 = 2 and 5×5/10
		// = 2.5, rounded up to 3; Y0003 2×5/1 = 10.
		Assert.Equal("Y0003 6 1|Y0001 2 1|Y0004 2 4|Y0004 3 5|Y0003 10 2", Text(Sql("fgmzdb", "SELECT 代码, 数量, 剂量 FROM 门诊_处方临时帐 ORDER BY 处方序号")));
	}

	[Fact]
	public void RecipeStopsAndCancelsDeleteTheEarlierRowsAndAreCounted()
	{
		XmlElement a = Action("Recipe", "医生甲", Item("TID", "口服", "3", "2", Sub("Y0001", "阿莫西林胶囊", "2")),
			Item("QD", "静滴", "3", "", Sub("Y0004", "葡萄糖注射液", "1"), Sub("Y0003", "氯化钠注射液", "1")));
		Submit(Outpatient, a);
		((XmlElement)a.ChildNodes[1]).SetAttribute("StopTime", "2024-5-1 10:00:00");
		((XmlElement)a.ChildNodes[2]).SetAttribute("CancelTime", "2024-5-1 10:00:00");
		// Appending through InnerXml reparses the children but keeps their Executor and stop or
		// cancel attributes, so only the new order counts as submitted.
		a.InnerXml += Item("TID", "口服", "1", "1", Sub("Y0002", "维生素C片", "1"));
		// The cancelled group has two SUBITEMs and counts as 2; the stopped and cancelled rows are
		// deleted, leaving only Y0002.
		Assert.Equal(Message(1, 1, 2), Submit(Outpatient, a));
		Assert.Equal("Y0002", Text(Sql("fgmzdb", "SELECT 代码 FROM 门诊_处方临时帐")));
	}

	[Fact]
	public void InpatientOrdersWriteNamedSingleItemAndGroup()
	{
		// Read before the submit, so the four new rows take id+1 to id+4.
		int id = Counter("ZY_医嘱编号");
		XmlElement a = Action("Prescribe", "医生乙", Named(".T00002", "一级护理", "QD"), Item("TID", "口服", "", "", Sub("Y0001", "阿莫西林胶囊", "0.5", "自备")),
			Item("QD", "静滴", "", "", Sub("Y0004", "葡萄糖注射液", "0.5"), Sub("Y0003", "氯化钠注射液", "1")));
		Assert.Equal(Message(3, 0, 0), Submit(Inpatient, a));
		// 床位号 12 and 开方医生 8008 come from the database for Z0001 and 医生乙; single orders leave 相关医嘱
		// empty, hence the double space, while both group rows point to the group's first id,
		// id+3.
		string head = " 一病区 内科 Z0001 12 8008 " + Today + " ";
		Assert.Equal((id + 1) + " " + head + "治疗 T00002 一级护理 次 1 日 次  0|"
			+ (id + 2) + " " + head + "西药 Y0001 阿莫西林胶囊 0.25G*24 0.5 g tid 口服 1|"
			+ (id + 3) + " " + (id + 3) + head + "西药 Y0004 葡萄糖注射液 500ML*10 0.5 ml qd 静滴 0|"
			+ (id + 4) + " " + (id + 3) + head + "西药 Y0003 氯化钠注射液 250ML*1 1 ml qd 静滴 0",
			Text(Sql("doctor", "SELECT 医嘱编号, 相关医嘱, 所属病区, 所属科室, 住院号, 床位号, 开方医生, 开始日期, 医嘱种类, 代码, 名称, 规格, 剂量, 单位, 频次, 途径, 自理标志 FROM 住院_新增医嘱表 ORDER BY 1")));
		Assert.Equal(new[] { (id + 1).ToString(), (id + 2).ToString(), (id + 3) + "|" + (id + 4) }, a.ChildNodes.Cast<XmlNode>().Skip(1).Select(n => Attr(n, "Executor")));
	}

	[Fact]
	public void InpatientOrdersAreTemporaryForFrequencyDotOrExamKinds()
	{
		// Frequency "." or a code beginning ".J" makes an order 临时; the leading dot is dropped
		// from the stored code (J00103).
		Submit(Inpatient, Action("Prescribe", "医生乙", Item(".", "口服", "", "", Sub("Y0001", "阿莫西林胶囊", "1")), Item("QD", "", "", "", Sub(".J00103", "腹部彩超", "1")),
			Named(".T00002", "一级护理", "QD"), Item("BID", "静滴", "", "", Sub("Y0003", "氯化钠注射液", "1"))));
		Assert.Equal("Y0001 临时 |J00103 临时 qd|T00002 长期 次|Y0003 长期 bid", Text(Sql("doctor", "SELECT 代码, 医嘱属性, 频次 FROM 住院_新增医嘱表 ORDER BY 医嘱编号")));
	}

	[Fact]
	public void AnnexOrdersTakeTheDischargeRoute()
	{
		// Drug orders of an Annex take 途径 出院, while the NAMED order keeps its empty route.
		Assert.Equal(Message(3, 0, 0), Submit(Inpatient, Action("Annex", "医生乙", Named(".T00002", "一级护理", "QD"), Item("TID", "口服", "", "", Sub("Y0001", "阿莫西林胶囊", "1")),
			Item("QD", "静滴", "", "", Sub("Y0004", "葡萄糖注射液", "1"), Sub("Y0003", "氯化钠注射液", "1")))));
		Assert.Equal("T00002 |Y0001 出院|Y0004 出院|Y0003 出院", Text(Sql("doctor", "SELECT 代码, 途径 FROM 住院_新增医嘱表 ORDER BY 医嘱编号")));
	}

	[Fact]
	public void InpatientStopsAndCancelsAreRecordedAndCountedPerCall()
	{
		ClassPlugIn plugIn = new ClassPlugIn();
		// Each entry is split on '|'; the middle part is the time and may be empty. Stops and
		// cancels are both written to 住院_医嘱废止表.
		Assert.Equal(Message(0, 1, 2), plugIn.PrescribeSubmit(Inpatient, Action("Prescribe", "医生乙"), new[] { "1001||1001" }, new[] { "1002||1002", "1003|2024-5-2 8:00:00|1003" }, "01"));
		// A second call with none returns zeros, so the counts start again for each call.
		Assert.Equal(Message(0, 0, 0), plugIn.PrescribeSubmit(Inpatient, Action("Prescribe", "医生乙"), new string[0], new string[0], "01"));
		// a patient's first stop, with no time of its own, is dated with the submit
		Assert.Equal("1001 Z0001 8008 " + Today + "|1002 Z0001 8008 " + Today + "|1003 Z0001 8008 20240502",
			Text(Sql("doctor", "SELECT 医嘱编号, 住院号, 停嘱医生, 停止日期 FROM 住院_医嘱废止表 ORDER BY 1")));
	}

	[Fact]
	public void DurationSetsTodaysOrdersLongTermAndDotFrequencyTemporary()
	{
		// '?' marks rows not yet classified; only rows dated today are changed, so row 3 keeps
		// '?'.
		Sql("doctor", "INSERT INTO 住院_新增医嘱表 (医嘱编号, 医嘱属性, 频次, 开始日期) VALUES (1, '?', 'qd', '" + Today + "'), (2, '?', '.', '" + Today + "'), (3, '?', 'qd', '20240101')");
		new ClassPlugIn().updatePrescribeDurationProperty();
		Assert.Equal("1 长期|2 临时|3 ?", Text(Sql("doctor", "SELECT 医嘱编号, 医嘱属性 FROM 住院_新增医嘱表 ORDER BY 1")));
	}

	[Fact]
	public void UploadWritesOneRequestRow()
	{
		Assert.Equal("'血常规', 申请成功", Upload("血常规", "0000000002"));
		// 处方编号 begins with 8, 开方时间 is six digits and 类别 is 5; the rest is fixed by the
		// registration and doctor rows for 0000000002 and 4037.
		Assert.Matches("^8\\d+ 0000000002 " + Today + " \\d{6} G20240001 01 内科 内科 4037 4037 1 5 H00042 血常规 次 次 15.00 1 1 1$",
			Text(Sql("fgmzdb", "SELECT 处方编号, 门诊号, 开方日期, 开方时间, 挂号编号, 挂号代码, 挂号科室, 医生科室, 医生工号, 录入工号, 处方序号, 类别, 代码, 名称, 规格, 单位, 单价, 数量, 报销标志, 核对标志 FROM 门诊_处方临时帐")));
	}

	[Fact]
	public void EveryUploadItemIsRequested()
	{
		// Finds every public Upload_ method; a method requesting several items returns one line
		// per item, joined by '\n'.
		string[] answers = typeof(ClassPlugIn).GetMethods().Where(m => m.Name.StartsWith("Upload_")).SelectMany(m => Upload(m.Name.Substring(7), "0000000002").Split('\n')).ToArray();
		Assert.Equal(23, answers.Length);	// 15 methods, 肝功能一号 to 三号 with 5, 4 and 2 items
		Assert.All(answers, a => Assert.EndsWith(" 申请成功", a));
		// Each success line matches exactly one written row.
		Assert.Equal(answers.Length, Sql("fgmzdb", "SELECT * FROM 门诊_处方临时帐").Rows.Count);
	}

	[Fact]
	public void UploadSequenceRisesForAPatientAndRestartsForTheNext()
	{
		Assert.Equal("'r谷氨酰转汰酶GGT', 申请成功\n'乳酸脱氢酶LDH', 申请成功", Upload("肝功能三号", "0000000002"));
		// Counts sessions on both databases, including the probe's own connection, which is the
		// same for both readings.
		Func<object> connections = () => Sql("fgmzdb", "SELECT count(*) FROM pg_stat_activity WHERE datname IN ('fgmzdb', 'doctor')").Rows[0][0];
		object open = connections();
		Upload("血常规", "0000000002");
		Upload("凝血三项", "0000000003");
		DataTable t = Sql("fgmzdb", "SELECT 处方编号, 门诊号, 处方序号, 代码 FROM 门诊_处方临时帐 ORDER BY 门诊号, 处方序号");
		// Sorted by 门诊号 and then 处方序号: rows 0 to 2 belong to 0000000002 (two 肝功能三号 items, then
		// 血常规) and row 3 to 0000000003.
		string first = t.Rows[0][0].ToString(), next = t.Rows[3][0].ToString();
		Assert.NotEqual(first, next);
		// One 处方编号 is shared while the same patient goes on, with 处方序号 1, 2, 3; the next patient
		// gets a new 处方编号 and starts again at 1.
		Assert.Equal(first + " 0000000002 1 031505|" + first + " 0000000002 2 031501|" + first + " 0000000002 3 H00042|" + next + " 0000000003 1 H00220", Text(t));
		Assert.Equal(open, connections());	// each upload closes what it opened
	}

	[Fact]
	public void UploadErrorsReturnTheirMessage()
	{
		Assert.Equal("无法获取挂号信息，因为在门诊_挂号数据表中不存在门诊号为: '0000009999',的数据", Upload("血常规", "0000009999"));
		Assert.Equal("无法获取医生信息，因为在代码_医生信息表中不存在工号为: 9999的数据", Upload("血常规", "0000000002", "9999"));
		// zgUpload常规 is called directly, so its Exception reaches Assert.Throws without the
		// reflection wrapper.
		Assert.Equal("无法获取项目信息，因为在代码_收费项目表中不存在代码为: X99999的数据", Assert.Throws<Exception>(() => new ClassPlugIn { PlugInMedicID = "4037" }.zgUpload常规(Global("0000000002").DocumentElement, null, "X99999")).Message);
		// None of the three failures leaves a row behind.
		Assert.Equal(0, Sql("fgmzdb", "SELECT * FROM 门诊_处方临时帐").Rows.Count);
	}

	[Fact]
	public void SubmitWithoutPatientIdIsRefused()
	{
		// Each recipe type checks for its own identifier.
		Assert.Equal("无法获得门诊号标识，请检查原因。", Submit("患者,张三||住院号,Z0001", Action("Recipe", "医生甲")));
		Assert.Equal("无法获得住院号标识，请检查原因。", Submit(Outpatient, Action("Prescribe", "医生乙")));
	}

	[Fact]
	public void SubmitWithoutRecipeTypeIsRefused()
	{
		Assert.Equal("医嘱或者处方数据格式出现错误。", Submit(Outpatient, Action(null, "医生甲", Item("TID", "口服", "1", "1", Sub("Y0001", "阿莫西林胶囊", "1")))));
	}

	[Fact]
	public void UnknownDrugOrDoctorStopsTheSubmit()
	{
		// The empty quotes stand where the drugstore's missing name would appear; no row is
		// written in either database.
		Assert.Equal("无法获得类型信息或指定药房没有\"\"。", Submit(Outpatient, Action("Recipe", "医生甲", Item("TID", "口服", "1", "1", Sub("Y9999", "无此药", "1")))));
		Assert.Equal("无法获得医生姓名或工号。", Submit(Inpatient, Action("Prescribe", "医生丙", Item("TID", "口服", "", "", Sub("Y0001", "阿莫西林胶囊", "1")))));
		Assert.Equal(0, Sql("fgmzdb", "SELECT * FROM 门诊_处方临时帐").Rows.Count + Sql("doctor", "SELECT * FROM 住院_新增医嘱表").Rows.Count);
	}

	[Fact]
	public void ClinicRecordStartsTheUploaderWithItsSample()
	{
		// The path is built from this source file's folder, so it does not depend on the test
		// runner's working directory.
		string host = Path.GetFullPath(Path.Combine(Folder(), "../../examples/PlugInHost/bin/Debug/PlugInHost.exe"));
		string log = Path.GetTempFileName();
		ProcessStartInfo start = new ProcessStartInfo("mono", "\"" + host + "\" record");
		start.UseShellExecute = false;
		// MONO_IOMAP lets Mono resolve paths that differ in case or use backslashes;
		// EXTERNAL_PROGRAM_LOG names the file that receives the line of the started program.
		start.EnvironmentVariables["MONO_IOMAP"] = "all";
		start.EnvironmentVariables["EXTERNAL_PROGRAM_LOG"] = log;
		Process.Start(start).WaitForExit();
		// Polls up to 100 times every 100 ms, about 10 s, because the log can be written after the
		// host has exited.
		for (int i = 0; i < 100 && new FileInfo(log).Length == 0; i++) Thread.Sleep(100);
		// Expected: the program, its sample file and its working folder, separated by tabs.
		Assert.Equal("XXZZ.exe\t接口样例.xml\t" + Path.Combine(Path.GetDirectoryName(host), "亿可思"), File.ReadAllText(log).Trim());
	}

	/// <summary>
	/// CallerFilePath puts in this file's compile-time path.
	/// </summary>
	static string Folder([CallerFilePath] string source = "") { return Path.GetDirectoryName(source); }

	// Shows the form, whose Load queries on a pool thread, and closes it once 插入 is enabled again
	static FormSelect Select(string patient = "Z0001")
	{
		CultureInfo culture = (CultureInfo)CultureInfo.GetCultureInfo("zh-CN").Clone();
		culture.DateTimeFormat.ShortDatePattern = "yyyy-M-d";	// the workstations' short date pattern
		// GetActionNode's GenTime is expected as 2024-5-1 10:00, which needs this pattern; the
		// next test's constructor resets the culture.
		Thread.CurrentThread.CurrentCulture = CultureInfo.DefaultThreadCurrentCulture = culture;
		// Makes any control access from the pool-thread query throw instead of passing unnoticed.
		System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = true;
		FormSelect form = new FormSelect(Global("").DocumentElement);
		form.住院号 = patient;
		form.StartTime = new DateTime(2024, 5, 1);
		form.EndTime = new DateTime(2024, 5, 31);
		System.Windows.Forms.Control insert = form.Controls["button1"];
		System.Windows.Forms.Timer wait = new System.Windows.Forms.Timer { Interval = 100 };
		int ticks = 0;
		// Closes once 插入 is enabled, or gives up after 100 ticks of 100 ms; a form shown with
		// ShowDialog is hidden, not disposed, so its list can still be read.
		wait.Tick += delegate { if (insert.Enabled || ++ticks > 100) { wait.Stop(); form.Close(); } };
		form.Shown += delegate { wait.Start(); };
		form.ShowDialog();
		return form;
	}

	[Fact]
	public void FormSelectListsTheRangeAndBuildsTheCheckedGroup()
	{
		FormSelect form = Select();
		// Lists Z0001's May orders by group (column 0) and name (column 3); checking row 1 takes
		// the whole C02 group.
		Assert.Equal("C01 阿莫西林胶囊|C02 葡萄糖注射液|C02 氯化钠注射液|C03 阿莫西林胶囊", string.Join("|", form.listViewSelect.Items.Cast<System.Windows.Forms.ListViewItem>().Select(i => i.SubItems[0].Text + " " + i.SubItems[3].Text)));
		form.listViewSelect.Items[1].Checked = true;
		XmlNode node = form.GetActionNode();
		Assert.Equal("Prescribe 2024-5-1 10:00", Attr(node, "RecipeType") + " " + Attr(node, "GenTime"));
		Assert.Equal("<SIGNER><SignerName>医生甲</SignerName><SignTime>2024-5-1</SignTime><SignerUMID>4037</SignerUMID></SIGNER>", node.FirstChild.FirstChild.OuterXml);
		// SIGNATURE holds 5 children, and the action holds SIGNATURE plus one ITEM for the group.
		Assert.Equal(5, node.FirstChild.ChildNodes.Count);
		XmlNode item = node.ChildNodes[1];
		Assert.Equal("ITEM 静滴 QD 3 天 2", item.Name + " " + Attr(item, "Usage") + " " + Attr(item, "Frequency") + " " + Attr(item, "LastTime") + " " + Attr(item, "LastTimeUnit") + " " + node.ChildNodes.Count);
		Assert.Equal("葡萄糖注射液 Y0004 500 ml 0.5 ml|氯化钠注射液 Y0003 250 ml 1 ml", string.Join("|", item.ChildNodes.Cast<XmlNode>().Select(s =>
			string.Join(" ", new[] { "Name", "Code", "PackDosage", "PackUnit", "OneDosage", "OneDosageUnit" }.Select(n => s.SelectSingleNode(n).InnerText)))));
	}

	[Fact]
	public void GetActionNodeMakesDrugRowsNamedAndItemRowsItems()
	{
		FormSelect form = Select();
		form.listViewSelect.Items[0].Checked = true;
		XmlNode named = form.GetActionNode().ChildNodes[1];
		// Row 0 is a single drug row and becomes a NAMED order with frequency "." and an Office
		// element.
		Assert.Equal("NAMED . 阿莫西林胶囊 Y0001 药房", named.Name + " " + Attr(named, "Frequency") + " " + named.SelectSingleNode("Name").InnerText + " " + named.SelectSingleNode("Code").InnerText + " " + named.SelectSingleNode("Office").InnerText);
		form.listViewSelect.Items[3].Checked = true;
		XmlNode item = form.GetActionNode().ChildNodes[1];
		Assert.Equal("ITEM . 口服 1 2", item.Name + " " + Attr(item, "Frequency") + " " + Attr(item, "Usage") + " " + item.ChildNodes.Count + " " + item.SelectSingleNode("SUBITEM/OneDosage").InnerText);
		// a drug row between two item rows of one group
		Sql("his", "DELETE FROM ipmomdod WHERE patient_no='Z0002'; INSERT INTO ipmomdod (patient_no, mo_order, comb_no, mo_date, doc_code, doc_name, item_type, item_code, item_name, subtbl_flag) VALUES "
			+ "('Z0002', 1, 'C06', '2024-05-03', '4037', '医生甲', '1', 'Y0004', '葡萄糖注射液', '0'), ('Z0002', 2, 'C06', '2024-05-03', '4037', '医生甲', '2', 'Y0001', '阿莫西林胶囊', '0'), ('Z0002', 3, 'C06', '2024-05-03', '4037', '医生甲', '1', 'Y0003', '氯化钠注射液', '0')");
		form = Select("Z0002");
		form.listViewSelect.Items[0].Checked = true;
		// Both type 1 rows merge into one ITEM, and the drug row between them follows as its own
		// NAMED.
		Assert.Equal("ITEM Y0004 Y0003|NAMED Y0001", string.Join("|", form.GetActionNode().ChildNodes.Cast<XmlNode>().Skip(1).Select(n => n.Name + " " + string.Join(" ", n.SelectNodes(".//Code").Cast<XmlNode>().Select(c => c.InnerText)))));
	}

	[Fact]
	public void CheckingARowChecksItsGroupOnly()
	{
		FormSelect form = Select();
		Func<string> checkedRows = () => string.Join(" ", form.listViewSelect.CheckedItems.Cast<System.Windows.Forms.ListViewItem>().Select(i => i.Index));
		// With nothing checked there is no node.
		Assert.Null(form.GetActionNode());
		form.listViewSelect.Items[2].Checked = true;
		// Checking row 2 also checks row 1, its group partner.
		Assert.Equal("1 2", checkedRows());
		form.listViewSelect.Items[0].Checked = true;
		// Checking another group clears the earlier one, so only one group stays checked.
		Assert.Equal("0", checkedRows());
		form.listViewSelect.Items[0].Checked = false;
		Assert.Equal("", checkedRows());
	}
}
