/*
 * Takes order and prescription data from a doctor workstation as XML and writes it into hospital
 * database tables over OLE DB, returning a result text to the caller. PrescribeSubmit reads the
 * RecipeType attribute and picks one of two paths. "Recipe" goes to the outpatient path: it draws
 * one prescription number, deletes stopped and cancelled rows, and inserts each ITEM into
 * 门诊_处方临时帐. "Prescribe" and "Annex" go to the inpatient path: it records stops and cancels in
 * 住院_医嘱废止表 and inserts orders into 住院_新增医嘱表, with one drawn sequence per row. Both paths share
 * instance fields that the lookup helpers fill in a fixed order, and they write ExecuteTime and
 * Executor back into each submitted node so later calls skip it and can address it. Separately,
 * the Upload_ methods use TUploadClinicApply over TDbEx to insert one fee item per call, and
 * TUpdatePrescribeDurationProperty rewrites 医嘱属性 for orders starting today or later.
 */
using System;
using System.Text;
using System.Collections;
using System.Xml;
using System.Data;
using System.Windows.Forms;

using System.Data.OracleClient;
using System.Data.OleDb;

namespace PlugIn
{
	/// <summary>
	/// 数据库连接类
	/// </summary>
	public class ClassPlugIn
	{

		/// <summary>
		/// Runs the nested attribute rewrite once on a fresh instance; each call builds its own
		/// connection through initDb.
		/// </summary>
		public void updatePrescribeDurationProperty()
		{
			TUpdatePrescribeDurationProperty o = new TUpdatePrescribeDurationProperty();
			o.doIt();
		}
		/// <summary>
		/// Resets 医嘱属性 in 住院_新增医嘱表 for orders starting today or later, taking "today" from the
		/// database server's GETDATE.
		/// </summary>
		public class TUpdatePrescribeDurationProperty
		{
			public void initDb()
			{
				// TDbEx reads strConn only inside init, so the string has to be assigned before
				// init is called.
				dbManDoctor.strConn = "Provider=SQLOLEDB.1;user id=hisuser;data source=hisdb.example;password=YOUR_PASSWORD;Initial Catalog=DOCTOR";
				dbManDoctor.init();
			}
			public void getDot(XmlNode xmlGlobal )
			{
				XmlNode ndF = TXml.getSingleNode(xmlGlobal,"//ITEM/@Frequency");
				String fr = ndF.InnerText;
			}
			/// <summary>
			/// Order matters: getToday queries through dbManDoctor, so initDb must run first. The
			/// second update must follow the first, so rows whose 频次 is '.' end as '临时' after every
			/// matching row was first set to '长期'.
			/// </summary>
			public void doIt()
			{
				initDb();
				getToday();
				// today is embedded as an eight-digit yyyymmdd string, the same form
				// PrescribeSubmitPrescribe writes into 开始日期, so the text comparison follows date
				// order.
				dbManDoctor.sql = "update 住院_新增医嘱表 set 医嘱属性='长期' where 开始日期>='" + today + "'";
				dbManDoctor.doSql();
				dbManDoctor.sql = "update 住院_新增医嘱表 set 医嘱属性='临时' where 频次='.' and 开始日期>='" + today + "'";
				dbManDoctor.doSql();

			}
			/// <summary>
			/// Builds today from three separate DATEPART queries on the server. Month and day are
			/// left-padded, so month 3 and day 7 become "03" and "07" and the result always has
			/// eight characters.
			/// </summary>
			public void getToday()
			{
				dbManDoctor.sql = "select DATEPART(yy, GETDATE())  value";
				string year = dbManDoctor.getTable().Rows[0][0].ToString();


				dbManDoctor.sql = "select DATEPART(mm, GETDATE())  value";
				string month = dbManDoctor.getTable().Rows[0][0].ToString();

				dbManDoctor.sql = "select DATEPART(dd, GETDATE())  value";
				string day = dbManDoctor.getTable().Rows[0][0].ToString();

				today = year + month.PadLeft(2, '0') + day.PadLeft(2, '0');

			}
			/// <summary>
			/// Holds the DOCTOR catalog connection; it has no connection until initDb calls init,
			/// so doIt has to be the entry point.
			/// </summary>
			public TDbEx dbManDoctor = new TDbEx();
			/// <summary>
			/// Set only by getToday and empty before doIt runs.
			/// </summary>
			public string today;
		}



		/// <summary>
		/// 基类
		/// </summary>
		public class TBase
		{
			/// <summary>
			/// Static, so the current prescription number is shared by every TUploadClinicApply
			/// instance in the process. It is stored as a ready SQL fragment with quotes and a
			/// trailing comma.
			/// </summary>
			public static string 处方编号;
			/// <summary>
			/// Fields without the i prefix hold SQL value fragments, each already quoted where
			/// needed and ending in a comma, so Upload can concatenate them directly. Fields with
			/// the i prefix hold raw values read from XML or set by the caller.
			/// </summary>
			public string 门诊号;
			public string i门诊号;
			/// <summary>
			/// Static record of the last 门诊号 that received a prescription number; getSNo compares
			/// i门诊号 against it to decide whether to draw a new one.
			/// </summary>
			public static string old门诊号;
			public string 开方日期;
			public string 开方时间;
			public string 挂号编号;
			public string 挂号代码;
			public string 挂号科室;
			public string 医生科室;
			public string 医生工号;
			public string i医生工号;
			public string 药房代码;
			public string 处方序号;
			public string 类别;
			public string i代码;
			public string 代码;
			public string 名称;
			public string 规格;
			public string 单位;
			public string 单价;
			public string 数量;
			public string 报销标志;
			/// <summary>
			/// 核对标志 is the last value of the insert, so getRecipeInfo sets it without a trailing
			/// comma.
			/// </summary>
			public string 核对标志;


			/// <summary>
			/// Throws when the string is null, empty or only whitespace; the message is the title
			/// plus a fixed suffix.
			/// </summary>
			public void checkStrNotNull(string srcStr, string title)
			{
				if (srcStr == null || srcStr.Trim() == "") throw new Exception(title + "内容为空");
			}
			/// <summary>
			/// Throws with title as the whole message when the table is null or has no rows.
			/// </summary>
			public void checkTableNotNull(DataTable tb, string title)
			{
				if (tb == null || tb.Rows.Count == 0) throw new Exception(title);
			}
			/// <summary>
			/// Static counter behind 处方序号. It grows by one per upload and is reset to zero whenever
			/// getSNo draws a new prescription number, so the items sharing one number get 1, 2, 3
			/// and so on.
			/// </summary>
			public static int iSubSequenceNo = 0;
			/// <summary>
			/// Returns the text between the first bulletLeft and the first bulletRight, or "" when
			/// either is absent. With "[" and "]", "ab[cd]" gives ilf 2 and irt 5, so the length is
			/// 5 - (2 + 1) = 2 and Substring(3, 2) returns "cd".
			/// </summary>
			public static string strGetPart(string srcStr, string bulletLeft, string bulletRight)
			{
				int ilf = srcStr.IndexOf(bulletLeft);
				int irt = srcStr.IndexOf(bulletRight);
				if (irt < 0 || ilf < 0) return "";

				int iLen = irt - (ilf + bulletRight.Length);

				return srcStr.Substring(ilf + bulletRight.Length, iLen);
			}
			/// <summary>
			/// 收费项目代码
			/// </summary>
			public class TFeeItem
			{
				/// <summary>
				/// 带电脑的多导联心电图
				/// </summary>
				public static string 带电脑的多导联心电图 = "013752";
				/// <summary>
				/// 血常规
				/// </summary>
				public static string 血常规 = "H00042";
				/// <summary>
				/// Like every entry in this class, the value is a fee item code that an Upload_
				/// method passes as i代码. getRecipeInfo looks it up in 代码_收费项目表, so a code absent
				/// there makes the upload throw.
				/// </summary>
				public static string 肾功 = "H00059";
				public static string 电解质 = "j00076";
				/// <summary>
				/// 全片感绿片1417
				/// </summary>
				public static string 全片感绿片1417 = "F00029";
				public static string 尿十联 = "H00043";
				/// <summary>
				/// 大便常规
				/// </summary>
				public static string 大便常规 = "H00045";
				public static string B超 = "J00005";
				public static string 胃镜 = "J00002";
				public static string 钾K钠N氯C = "H00030";
				public static string 彩超B腹部彩超 = "J00103";
				public static string 凝血三项 = "H00220";
				public static string 肝功三号_乳酸脱氢酶LDH = "031501";
				public static string 肝功三号_r谷氨酰转汰酶GGT = "031505";
				public static string 肝功二号_总蛋白TP = "031201";
				public static string 肝功二号_白蛋白Alb = "031202";
				public static string 肝功二号_前白蛋白PAB透射比浊 = "032380";
				public static string 肝功二号_总胆汁酸 = "031604";
				public static string 肝功一号_总胆红素 = "031602";
				public static string 肝功一号_直接胆红素 = "031603";
				public static string 肝功一号_ALP = "031514";
				public static string 肝功一号_丙氨酸氨基转移酶ALT = "031506";
				public static string 肝功一号_门冬氨算基转移酶AST = "031507";
			}

			
		}


		/// <summary>
		/// 上传化验申请单
		/// </summary>
		public class TUploadClinicApply : TBase
		{
			/// <summary>
			/// Three connection holders for three catalogs. dbManMz serves the registration lookup
			/// and the final insert, dbManHis serves the fee item, doctor and clock queries, and
			/// dbManDoctor serves only the numbering procedure.
			/// </summary>
			public TDbEx dbManMz = new TDbEx();
			public TDbEx dbManHis = new TDbEx();
			public TDbEx dbManDoctor = new TDbEx();
			
			/// <summary>
			/// Must run before any other step, because each TDbEx builds its OleDbConnection inside
			/// init from strConn.
			/// </summary>
			public void initDb()
			{
				dbManMz.strConn = "Provider=SQLOLEDB.1;user id=hisuser;data source=hisdb.example;password=YOUR_PASSWORD;Initial Catalog=FGMZDB";
				dbManMz.init();

				dbManHis.strConn = "Provider=SQLOLEDB.1;user id=hisuser;data source=hisdb.example;password=YOUR_PASSWORD;Initial Catalog=FGHISDB";
				dbManHis.init();

				dbManDoctor.strConn = "Provider=SQLOLEDB.1;user id=hisuser;data source=hisdb.example;password=YOUR_PASSWORD;Initial Catalog=DOCTOR";
				dbManDoctor.init();

			}
			/// <summary>
			/// 上传
			/// </summary>
			/// <returns>上传后返回的消息</returns>
			public string Upload(object XmlNodeGlobal,object FormDoqLeiMain)
			{
				initDb();
				getClinicNo((XmlNode)XmlNodeGlobal);
				getSNo();
				getDoctorNo();
				getRegisterInfo();
				getDoctorInfo();
				getRecipeInfo();	
				getSubSequenceNo();
				getTime();




				// The VALUES list is plain concatenation. Each field already carries its quotes
				// and trailing comma, so the order here must match the column list exactly. 医生工号
				// appears twice because it fills both 医生工号 and 录入工号. The "\r\n" becomes a single
				// space through the sql setter.
				dbManMz.sql = "insert into 门诊_处方临时帐 (处方编号,  门诊号,  开方日期,  开方时间,  挂号编号,  挂号代码,  挂号科室,  医生科室,  医生工号,  录入工号,  处方序号,  类别,  代码,  名称,  规格,  单位,  单价,  数量,  报销标志,  核对标志) \r\n"
					+" values ("
					
					+ TBase.处方编号
					+ this.门诊号
					+ this.开方日期
					+ this.开方时间
					+ this.挂号编号
					+ this.挂号代码
					+ this.挂号科室
					+ this.医生科室
					+ this.医生工号
					+ this.医生工号
					+ this.处方序号     

					+ this.类别 
					+ this.代码 
					+ this.名称 
					+ this.规格 
					+ this.单位 
					+ this.单价 
					+ this.数量 
					+ this.报销标志 
					+ this.核对标志

					+ ")";
				dbManMz.doSql();
				

				// 名称 is the quoted fragment with its comma, so for an item X the result reads
				// "'X', 申请成功".
				return 名称 + " 申请成功";

			}
			/// <summary>
			/// Draws a new prescription number only when the patient changes. If i门诊号 equals the
			/// static old门诊号, the previous number and counter are kept, so consecutive uploads for
			/// one patient share a number, even across separate Upload_ calls. Otherwise it runs
			/// the procedure, wraps the result as a quoted fragment and resets the sub-sequence
			/// counter.
			/// </summary>
			public void getSNo()
			{
				// 同一天开方项目流水号加1 
				if (i门诊号 == TBase.old门诊号) return;

				TBase.old门诊号 = i门诊号;

				// Here sql holds a procedure name, not a statement; doScalar sets CommandType to
				// StoredProcedure.
				dbManDoctor.sql = "BM_MakeLSH";

				// A blank result becomes an exception, so no row is inserted without a
				// prescription number.
				string tem = dbManDoctor.doScalar().ToString();
				if (tem == null || tem.Trim() == "") throw new Exception("无法获取处方编号，可能是his系统有改动");
				处方编号 = "'" + tem + "',";

				resetSubSequenceNo();
			}
			/// <summary>
			/// Reads the 门诊号 text under GLOBAL/SUBITEM/标识号. getSingleNode throws if the path is
			/// missing, and checkStrNotNull throws if the text is blank. The trimmed raw value goes
			/// to i门诊号, while 门诊号 gets single quotes doubled and is wrapped, so O'1 becomes
			/// 'O''1',.
			/// </summary>
			public void getClinicNo(XmlNode xmlGlobal)
			{
				XmlNode nd = TXml.getSingleNode(xmlGlobal, "//GLOBAL/SUBITEM/标识号/门诊号");
				string tem = nd.InnerText;

				checkStrNotNull(tem, "门诊号");

				i门诊号 = tem.Trim();

				门诊号 = "'" + i门诊号.Replace("'", "''") + "',";

			}
			/// <summary>
			/// Takes the first row of 门诊_挂号数据表 for the patient and throws with checkTableNotNull's
			/// message if there is none. The three fields are trimmed and wrapped as quoted
			/// fragments for the insert.
			/// </summary>
			public void getRegisterInfo()
			{
				dbManMz.sql =
					"select * from 门诊_挂号数据表 where 门诊号 = '" + i门诊号.Replace("'", "''") + "'";
				DataTable tb = dbManMz.getTable();
				
				checkTableNotNull(tb,"无法获取挂号信息，因为在门诊_挂号数据表中不存在门诊号为: " + 门诊号 + "的数据");

				挂号编号 = "'" + tb.Rows[0]["挂号编号"].ToString().Trim() + "',";
				挂号代码 = "'" + tb.Rows[0]["挂号代码"].ToString().Trim() + "',";
				挂号科室 = "'" + tb.Rows[0]["挂号科室"].ToString().Trim() + "',";
			}
			/// <summary>
			/// Looks up i代码 in 代码_收费项目表 and copies the first row into insert fragments. 单价 is not
			/// quoted, so it enters the SQL as a number. 数量 is always '1', and 核对标志 is '1' with no
			/// trailing comma because it is the last value.
			/// </summary>
			public void getRecipeInfo()
			{
				dbManHis.sql =
					"select * from 代码_收费项目表 where 代码 = '" + i代码 + "'";
				DataTable tb = dbManHis.getTable();

				checkTableNotNull(tb, "无法获取项目信息，因为在代码_收费项目表中不存在代码为: " + i代码 + "的数据");

				代码 = "'" + i代码 + "',";
				类别 = "'" + tb.Rows[0]["类别"] + "',";
				数量 = "'1',";
				名称 = "'" + tb.Rows[0]["名称"] + "',";
				规格 = "'" + tb.Rows[0]["规格"] + "',";
				单位 = "'" + tb.Rows[0]["单位"] + "',";
				单价 = tb.Rows[0]["单价"] + ",";
				报销标志 = "'" + tb.Rows[0]["报销标志"] + "',";
				核对标志 = "'1'";


			}
			
			/// <summary>
			/// Only wraps i医生工号, which the caller must set before Upload; getDoctorInfo then looks
			/// up the same raw value.
			/// </summary>
			public void getDoctorNo()
			{
				医生工号 = "'" + i医生工号 + "',";
			}
			public void _getDoctorNo(XmlNode xmlGlobal)
			{
				XmlNode nd = TXml.getSingleNode(xmlGlobal, "//GLOBAL/@UHID");
				string tem = strGetPart(nd.InnerText, "[", "]");
				
				checkStrNotNull(tem,"医生姓名");

				switch (tem)
				{
					case "医生甲":
						i医生工号 = "4037";
						医生工号 = "'" + i医生工号 + "',";
						break;
					case "医生乙":
						i医生工号 = "8008";
						医生工号 = "'" + i医生工号 + "',";
						break;
					default:
						break;
				}
			}
			
			
			
			/// <summary>
			/// Builds 开方日期 as yyyymmdd and 开方时间 as hhmmss from six DATEPART queries on the server,
			/// padding every part except the year to two digits. For example, hour 9, minute 5 and
			/// second 7 give '090507',.
			/// </summary>
			public void getTime()
			{
				dbManHis.sql = "select DATEPART(yy, GETDATE())  value";
				string year = dbManHis.getTable().Rows[0][0].ToString();


				dbManHis.sql = "select DATEPART(mm, GETDATE())  value";
				string month = dbManHis.getTable().Rows[0][0].ToString();

				dbManHis.sql = "select DATEPART(dd, GETDATE())  value";
				string day = dbManHis.getTable().Rows[0][0].ToString();

				dbManHis.sql = "select DATEPART(hh, GETDATE())  value";
				string hour = dbManHis.getTable().Rows[0][0].ToString();

				dbManHis.sql = "select DATEPART(mi, GETDATE())  value";
				string minute = dbManHis.getTable().Rows[0][0].ToString();

				dbManHis.sql = "select DATEPART(ss, GETDATE())  value";
				string second = dbManHis.getTable().Rows[0][0].ToString();

				month = month.PadLeft(2, '0');
				day = day.PadLeft(2, '0');
				hour = hour.PadLeft(2, '0');
				minute = minute.PadLeft(2, '0');
				second = second.PadLeft(2, '0');

				开方日期 = "'" + year + month + day + "',";
				开方时间 = "'" + hour + minute + second + "',";
			}
			/// <summary>
			/// Reads 医生科室 from the first row of 代码_医生信息表 for i医生工号 and throws if the doctor is not
			/// found.
			/// </summary>
			public void getDoctorInfo()
			{
				dbManHis.sql =
					"select * from 代码_医生信息表 where 医生工号 = '" + i医生工号 + "'";
				DataTable tb = dbManHis.getTable();

				checkTableNotNull(tb, "无法获取医生信息，因为在代码_医生信息表中不存在工号为: " + i医生工号 + "的数据");

				医生科室 = "'" + tb.Rows[0]["医生科室"] + "',";
			}
			/// <summary>
			/// Increments before use, so the first item after a reset gets 处方序号 1.
			/// </summary>
			public void getSubSequenceNo()
			{
				TBase.iSubSequenceNo++;
				处方序号 = TBase.iSubSequenceNo + ",";
			}
			public void resetSubSequenceNo()
			{
				TBase.iSubSequenceNo = 0;
			}
		}


		#region 辅助方法类
		/// <summary>
		/// 其它工具
		/// </summary>
		public class TToolsOther
		{
			/// <summary>
			/// Static counterpart of TBase.checkStrNotNull for code outside that hierarchy.
			/// </summary>
			public static void checkStrNotNull(string srcStr, string title)
			{
				if (srcStr == null || srcStr.Trim() == "") throw new Exception(title + "内容为空");
			}
			/// <summary>
			/// Unlike TBase's version, this also throws when the table has no columns.
			/// TDbEx.doSqlSingleResult calls it before reading cell [0][0].
			/// </summary>
			public static void checkTableNotNull(DataTable tb, string title)
			{
				if (tb == null || tb.Rows.Count == 0 || tb.Columns.Count == 0) throw new Exception(title);
			}
		}
		#endregion

		#region XML操作帮助类
		/// <summary>
		/// 格式化xml文件格式
		/// <para>操作xml的方法</para>
		/// </summary>
		public class TXml
		{
			/// <summary>
			/// Shared static document. getNodes(string) reads from it, so loadDoc must have run
			/// with xmlFn set first.
			/// </summary>
			public static XmlDocument doc = new XmlDocument();
			public static string xmlFn;
			
			/// <summary>
			/// 获取一个xml节点
			/// </summary>
			/// <param name="nd">父节点</param>
			/// <param name="xPath">路径</param>
			/// <returns>xml节点</returns>
			public static XmlNode getSingleNode(XmlNode nd, string xPath)
			{
				if (nd == null) throw new Exception("XML节点是空值NULL");
				XmlNode tem = nd.SelectSingleNode(xPath);
				if (tem == null)
					throw new Exception("无法从" + nd.Name + "节点的" + xPath + "路径中获取子节点，该节点内容为：\n" + nd.OuterXml);
				return tem;
			}
			/// <summary>
			/// 获取一组xml节点
			/// </summary>
			/// <param name="nd">父节点</param>
			/// <param name="xPath">路径</param>
			/// <returns>xml节点列表</returns>
			public static XmlNodeList getNodes(XmlNode nd, string xPath)
			{
				// An empty match is treated as an error, so callers always receive at least one
				// node.
				XmlNodeList lst = nd.SelectNodes(xPath);
				if (lst == null || lst.Count == 0)
					throw new Exception("无法从" + nd.Name + "节点的" + xPath + "路径中获取子节点，该节点内容为：\n" + nd.OuterXml);
				return lst;
			}
			/// <summary>
			/// 获取一组xml节点
			/// </summary>
			/// <param name="xPath">路径</param>
			/// <returns>xml节点列表</returns>
			public static XmlNodeList getNodes(string xPath)
			{
				// Needs loadDoc first: before a document is loaded, DocumentElement is null.
				return doc.DocumentElement.SelectNodes(xPath);
			}
			/// <summary>
			/// 载入XML文件
			/// </summary>
			public static void loadDoc()
			{
				// The file is decoded with the system default encoding unless a byte order mark
				// says otherwise.
				using (System.IO.StreamReader sr = new System.IO.StreamReader(xmlFn, System.Text.Encoding.Default))
					doc.Load(sr);
			}

		}
		#endregion

		#region TDbEx
		/// <summary>
		/// 基本db类
		/// </summary>
		public class TDbEx
		{
			/// <summary>
			/// Created by init from strConn. Every other member uses it, so init must be called
			/// first.
			/// </summary>
			private OleDbConnection conn;
			/// <summary>
			/// When set, doSqlNonQuery and doStoredProcedure attach it to their commands and leave
			/// the connection open after each call. When null, they close the connection after each
			/// call.
			/// </summary>
			public OleDbTransaction transaction;
			public string strConn;
			public string fSql;
			/// <summary>
			/// Executes sql as a stored procedure name and returns the first column of the first
			/// row. It opens the connection if closed and closes it afterwards unless a transaction
			/// is set. Errors are rethrown with the procedure name added.
			/// </summary>
			public object doScalar()
			{
				if (conn.State == System.Data.ConnectionState.Closed) conn.Open();
				OleDbCommand cmd = new OleDbCommand(sql, conn);
				cmd.CommandType = System.Data.CommandType.StoredProcedure;
				try
				{
					return cmd.ExecuteScalar();
				}
				catch (Exception err)
				{
					throw new Exception("在TDb中执执行存储过程时发生错误\n存储过程为：" + sql + "\n错误消息：" + err.Message);
				}
				finally { if (transaction == null) conn.Close(); }
			}
			/// <summary>
			/// Uses the same open and close pattern as doScalar, but takes the procedure name as an
			/// argument, attaches any transaction and discards results.
			/// </summary>
			public void doStoredProcedure(string spName)
			{
				if (conn.State == System.Data.ConnectionState.Closed) conn.Open();
				OleDbCommand cmd = new OleDbCommand(spName, conn);
				cmd.CommandType = System.Data.CommandType.StoredProcedure;
				if (transaction != null)
					cmd.Transaction = transaction;
				

				try
				{
					cmd.ExecuteNonQuery();
				}
				catch (Exception err)
				{
					throw new Exception("在TDb中执执行存储过程时发生错误\n存储过程为：" + spName + "\n错误消息：" + err.Message);
				}
				finally { if (transaction == null) conn.Close(); }
			}
			
			public DataTable getTable()
			{
				return getTable(sql);
			}
			
			
			
			/// <summary>
			/// Does not open the connection itself: OleDbDataAdapter.Fill opens a closed connection
			/// and closes it again, and leaves an open one open. Errors are rethrown with the SQL
			/// text appended.
			/// </summary>
			public DataTable getTable(string sql)
			{
				OleDbDataAdapter da = new OleDbDataAdapter();

				OleDbCommand Cmd = new OleDbCommand();
				Cmd.Connection = conn;
				Cmd.CommandText = sql;
				da.SelectCommand = Cmd;

				DataTable dt = new DataTable();
				try
				{
					da.Fill(dt);
				}
				catch (Exception err)
				{
					throw new Exception("错误发生在 getTable.da.Fill(this)\n" + err.Message + "\n" + sql + "\n");
				}

				return dt;
			}
			
			
			/// <summary>
			/// Normalises text on assignment. Line feeds become spaces and carriage returns and
			/// tabs are removed, so "a\r\nb" becomes "a b". Assigning null throws because Replace
			/// is called on it.
			/// </summary>
			public string sql
			{
				get { return fSql; }
				set
				{
					fSql = value.Replace("\n", " ");
					fSql = fSql.Replace("\r", "");
					fSql = fSql.Replace("\t", "");
				}
			}
			
			/// <summary>
			/// Requires an open connection, because BeginTransaction on a closed OleDbConnection
			/// throws.
			/// </summary>
			public void beginTransaction()
			{
				transaction = conn.BeginTransaction();
			}
			/// <summary>
			/// Only drops the reference. Any commit or rollback has to go through the public
			/// transaction field before this call, and the connection is not closed here.
			/// </summary>
			public void endTransaction()
			{
				transaction = null;
			}
			
			public void doSql()
			{
				doSqlNonQuery(sql);
			}
			
			/// <summary>
			/// Replaces any previous connection object; strConn must be set beforehand.
			/// </summary>
			public void init()
			{
				conn = new OleDbConnection(strConn);
			}
			
			
			/// <summary>
			/// Returns the first cell of the first row as text. An empty result makes the Rows[0]
			/// access fail, and that error is rethrown together with the SQL.
			/// </summary>
			public string doSqlSingleResult(string sql0)
			{
				string str;
				try
				{
					str = getTable(sql0).Rows[0][0].ToString();
				}
				catch (Exception err)
				{
					throw new Exception("在TDb中执行单返回值sql语句时发生错误\nsql语句为：\n" + sql0 + "\n错误消息：\n" + err.Message);
				}
				return str;
			}
			/// <summary>
			/// Optional custom message for the next doSqlSingleResult call; it is cleared after a
			/// passing check.
			/// </summary>
			public string errorMessage = "";

			public void clearErrorMessage()
			{
				errorMessage = "";
			}
			/// <summary>
			/// Uses errorMessage when set; otherwise it builds a message naming the table, the
			/// first column and the SQL, then checks the table. If the check throws, errorMessage
			/// is not cleared and stays set for the next call.
			/// </summary>
			public string doSqlSingleResult()
			{
				DataTable tb = getTable(sql);
				if (errorMessage == "") errorMessage = "无法从表" + tb.TableName + "中获取" + tb.Columns[0].ColumnName + "\nsql语句为：\n" + sql;
				TToolsOther.checkTableNotNull(tb, errorMessage);
				clearErrorMessage();
				return tb.Rows[0][0].ToString();
			}
			
			/// <summary>
			/// Opens the connection if needed and runs sql0 as plain text. Afterwards it closes the
			/// connection unless a transaction is set. Errors are rethrown with the statement text.
			/// </summary>
			public void doSqlNonQuery(string sql0)
			{
				if (conn.State == System.Data.ConnectionState.Closed) conn.Open();
				OleDbCommand Cmd = new OleDbCommand(sql0, conn);
				Cmd.CommandType = System.Data.CommandType.Text;
				if (transaction != null)
					Cmd.Transaction = transaction;
				
				try
				{
					Cmd.ExecuteNonQuery();
				}
				catch (Exception err)
				{
					throw new Exception("在执行增删改sql语句时发生错误\nsql语句为：" + sql0 + "\n错误消息：" + err.Message);
				}
				finally { if (transaction == null) conn.Close(); }
			}
			
		}


		#endregion

		private const string RelativeID = "-1000";
		/// <summary>
		/// The order XML of the current PrescribeSubmit call. Both submit paths and GetDoctorName
		/// read it, and submitted nodes get their ExecuteTime and Executor attributes written back
		/// into it.
		/// </summary>
		private XmlNode nodeData;

		public string PlugInUMID;
		public string PlugInMedicName;
		/// <summary>
		/// Copied into TUploadClinicApply.i医生工号 by every Upload_ method. It must be set before
		/// those are called, since getDoctorInfo looks it up in 代码_医生信息表.
		/// </summary>
		public string PlugInMedicID;

		/// <summary>
		/// The 门诊号 or 住院号 taken from HISIDs. Every submit insert and lookup binds it as a parameter
		/// rather than embedding it.
		/// </summary>
		string PatientID = "";

		/// <summary>
		/// Counters reported in the result text. Each submit path resets all three at its start,
		/// and the stop and cancel helpers add to the last two.
		/// </summary>
		int TotalCount = 0;
		int TotalCountStop = 0;
		int TotalCountCancel = 0;

		/// <summary>
		/// FlowID and FlowMaxRecipeID are filled by GenerateMaxID and GenerateMaxRecipeID. An empty
		/// string means no number could be drawn, and callers check for it after every call.
		/// </summary>
		string FlowID = "";
		string FlowMaxRecipeID = "";
		/// <summary>
		/// All sequence numbers of one inpatient group joined with '|', written to that group's
		/// Executor attribute.
		/// </summary>
		string FlowIDs = "";

		/// <summary>
		/// Ward, section and bed from GetDepartments, used by every inpatient insert.
		/// </summary>
		string DepartmentID = "";
		string SectionID = "";
		string BedNo = "";
		/// <summary>
		/// PrescribeAttribute is first set from Frequency by GetPrescribeAttributes and may then be
		/// overridden to '临时' by GetPrescribeType. PrescribeType is the 项目种类 found by
		/// GetPrescribeType.
		/// </summary>
		string PrescribeAttribute = "";
		string PrescribeType = "";

		/// <summary>
		/// Doctor is the signing name from GetDoctorName; DoctorDepartment comes together with
		/// EntryID from GetDoctorID.
		/// </summary>
		string Doctor = "";
		string DoctorDepartment = "";

		string FeeType = "";
		string Oneself = "";

		/// <summary>
		/// Item fields filled by GetRecipeType or GetPrescribeType for the node being submitted.
		/// They keep their last values between items, so each insert must be built right after its
		/// own lookup.
		/// </summary>
		string Type = "";
		string Code = "";
		string Name = "";
		string Standard = "";
		string Dosage = "";
		string Quantity = "";
		string Unit = "";
		string Frequency = "";
		string StrPath = "";
		string Usage = "";
		string LastDays = "";
		string Remark = "";
		/// <summary>
		/// The doctor number from GetDoctorID. It is written as 开方医生 in inpatient rows and as both
		/// 医生工号 and 录入工号 in outpatient rows.
		/// </summary>
		string EntryID = "";

		string UseDosage = "";
		string PackedDosage = "";
		string PackedUnit = "";
		string Price = "";
		string FeeProject = "";
		string StatProject = "";
		string AddOnce = "0";

		string TypeType = "";
		string FeeProjectCode = "";

		/// <summary>
		/// Registration values from GetRegisterInfo, embedded into every outpatient row.
		/// </summary>
		string RegisterNo = "";
		string RegisterCode = "";
		string RegisterDepartment = "";

		/// <summary>
		/// First FlowID of an inpatient group, written as 相关医嘱 into every row of that group, the
		/// first included.
		/// </summary>
		string GroupID = "";

		/// <summary>
		/// SubmitType is the RecipeType attribute. MedicineStore is the DrugstoreNo argument and
		/// filters the pharmacy lookup in GetRecipeType.
		/// </summary>
		string SubmitType = "";
		string MedicineStore = "";
		string StoreDosage = "";

		/// <summary>
		/// SinglePrice and FeeTag come from the pharmacy row. PackageCount is that row's 包装量 as an
		/// integer and drives the quantity conversion.
		/// </summary>
		string SinglePrice = "";
		string FeeTag = "";
		int PackageCount = 0;
		/// <summary>
		/// RecipeQuantity holds the item's TotalDosage, RecipeAssembly its AssemblyCount, and
		/// SonRecipeQuantity the per-child quantity that GetRecipeType converts into packages.
		/// </summary>
		string RecipeQuantity = "";
		string RecipeAssembly = "";
		string SonRecipeQuantity = "";
		
		public ClassPlugIn()
		{
		}



		/// <summary>
		/// 医嘱提交函数（最重要）
		/// </summary>
		/// <param name="HISIDs">挂号信息标识 XML格式为: 患者,0000000002||门诊号,0000000002</param>
		/// <param name="nodePrescribe">医生站提交的医嘱数据</param>
		/// <param name="StoppedIDs">停嘱标识流程,以数组形式提供Global/@Flag/MainFlow||HisFlow标识符</param>
		/// <param name="CanceledIDs">作废标识流程,以数组形式提供Global/@Flag/MainFlow||HisFlow标识符</param>
		/// <param name="DrugstoreNo">药房代码</param>
		/// <returns>返回执行结果信息</returns>
		public string PrescribeSubmit(string HISIDs, XmlNode nodePrescribe, string[] StoppedIDs, string[] CanceledIDs, string DrugstoreNo)
		{
			string SubmitResult = "";

			string[] sHIS2;
			string[] sHIS3 = new string[0];
			bool IDCheck = false;

			int i;
			ArrayList outExecuted;
			ArrayList outCancelled;

			string[] Executed;
			string[] Cancelled;

			int o;
			int q;

			int n;
			int d;

			// Splitting on '|' turns "患者,0000000002||门诊号,0000000002" into three parts with an
			// empty middle one; each part is then searched for its key.
			sHIS2 = HISIDs.Split(new char[] { '|', '|' });

			MedicineStore = DrugstoreNo;
			// A missing RecipeType attribute makes GetNamedItem return null. The catch turns that
			// into a format error message before any database is touched.
			try { SubmitType = nodePrescribe.Attributes.GetNamedItem("RecipeType").Value; }
			catch { return "医嘱或者处方数据格式出现错误。"; }



			// 提交处方
			if (SubmitType == "Recipe")	// 确定处方类型后分开处理 门诊 处方
			{
				// The first part containing "门诊号," is split on ','. Exactly two pieces with a
				// non-blank second piece are required, so "门诊号,0000000002" yields PatientID
				// 0000000002.
				for (i = 0; i < sHIS2.Length; i++)
					if (sHIS2[i].IndexOf("门诊号,") >= 0) { IDCheck = true; sHIS3 = sHIS2[i].Split(new char[] { ',', ',' }); break; }

				if (!IDCheck || sHIS3.Length != 2 || sHIS3[1].Trim() == "") return "无法获得门诊号标识，请检查原因。";

				PatientID = sHIS3[1];
			 
				nodeData = nodePrescribe;

				outExecuted = new ArrayList();
				outCancelled = new ArrayList();

				// This path builds its own stop and cancel lists from the XML; StoppedIDs and
				// CanceledIDs are not read for outpatient prescriptions.
				if (nodeData.Attributes.GetNamedItem("RecipeType").Value.Trim() == "Recipe")
				{
					for (i = 0; i < nodeData.ChildNodes.Count; i++)
					{
						// Every other child must carry ExecuteTime, and also StopTime, CancelTime
						// and Executor whenever ExecuteTime is non-blank; otherwise the Value
						// access throws.
						if (nodeData.ChildNodes[i].Name == "SIGNATURE") continue;

						// 提交已停止医嘱
						if (nodeData.ChildNodes[i].Attributes.GetNamedItem("ExecuteTime").Value.Trim() != ""
							&& nodeData.ChildNodes[i].Attributes.GetNamedItem("StopTime").Value.Trim() != "")
						{
							// A node counts as stopped when it was already submitted (ExecuteTime
							// set) and later stopped. Its Executor holds "number|sequence" as
							// written by PrescribeSubmitRecipe and is passed on unchanged.
							if (nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value.IndexOf("|") >= 0)
								outExecuted.Add(nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value);

							// A group stored only its first sequence, so the other members are
							// rebuilt by adding the child offset. Executor "120|3" on a
							// three-child group yields "120|3", "120|4" and "120|5".
							if (nodeData.ChildNodes[i].ChildNodes.Count > 1)
							{
								Executed = nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value.Split(new char[] { '|', '|' });

								// A value that does not split into exactly two parts skips the
								// rest of this node, including its cancel check.
								if (Executed.Length != 2) continue;

								for (o = 1; o < nodeData.ChildNodes[i].ChildNodes.Count; o++)
									outExecuted.Add(Executed[0].Trim() + "|" + (int.Parse(Executed[1].Trim()) + o).ToString());
							}
						}

						// 提交已作废医嘱
						if (nodeData.ChildNodes[i].Attributes.GetNamedItem("ExecuteTime").Value.Trim() != ""
							&& nodeData.ChildNodes[i].Attributes.GetNamedItem("CancelTime").Value.Trim() != "")
						{
							// Cancelled nodes follow the same rules as stopped ones; a node with
							// both StopTime and CancelTime lands in both lists.
							if (nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value.IndexOf("|") >= 0)
								outCancelled.Add(nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value);

							if (nodeData.ChildNodes[i].ChildNodes.Count > 1)
							{
								Cancelled = nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value.Split(new char[] { '|', '|' });

								if (Cancelled.Length != 2) continue;

								for (q = 1; q < nodeData.ChildNodes[i].ChildNodes.Count; q++)
									outCancelled.Add(Cancelled[0].Trim() + "|" + (int.Parse(Cancelled[1].Trim()) + q).ToString());
							}
						}
					}
				}

				// The lists are copied into string arrays of "number|sequence" entries, which
				// PrescribeSubmitRecipe deletes one by one.
				string[] RecipeStopped = new string[outExecuted.Count];
				string[] RecipeCancelled = new string[outCancelled.Count];

				for (n = 0; n < outExecuted.Count; n++)
					RecipeStopped[n] = outExecuted[n].ToString();

				for (d = 0; d < outCancelled.Count; d++)
					RecipeCancelled[d] = outCancelled[d].ToString();

				SubmitResult = PrescribeSubmitRecipe(RecipeStopped, RecipeCancelled);
			}


			// 提交医嘱
			else if (SubmitType == "Prescribe" || SubmitType == "Annex")	// 确定医嘱类型后分开处理	住院 处方
			{
				int ii;
				// Same parsing as the outpatient branch, keyed on "住院号,".
				for (ii = 0; ii < sHIS2.Length; ii++)
					if (sHIS2[ii].IndexOf("住院号,") >= 0) { IDCheck = true; sHIS3 = sHIS2[ii].Split(new char[] { ',', ',' }); break; }

				if (!IDCheck || sHIS3.Length != 2 || sHIS3[1].Trim() == "") return "无法获得住院号标识，请检查原因。";

				PatientID = sHIS3[1];

				nodeData = nodePrescribe;

				// Stop and cancel identifiers come from the caller here, not from the XML.
				SubmitResult = PrescribeSubmitPrescribe(StoppedIDs, CanceledIDs);
			}

			// An unknown RecipeType leaves SubmitResult empty, so the caller gets an empty string.
			return SubmitResult;
		}




		/// <summary>
		/// 提交处方[最常用]
		/// </summary>
		/// <param name="ExecuteStop"></param>
		/// <param name="ExecuteCancel"></param>
		/// <returns></returns>
		private string PrescribeSubmitRecipe(string[] ExecuteStop, string[] ExecuteCancel)
		{
			// The counters are instance fields, so they are zeroed here before the stop, cancel
			// and insert steps add to them.
			TotalCount = TotalCountStop = TotalCountCancel = 0;

			// Three connections to three catalogs. myConnection is only opened and closed,
			// connConV serves numbering and the doctor lookup, and connhisnet serves registration,
			// the deletes and the inserts.
			string myConn = "PROVIDER=SQLOLEDB.1;Data Source=203.0.113.10;User ID=doctor;Password=;Initial Catalog=doctor";
			OleDbConnection myConnection = new OleDbConnection(myConn);
			OleDbCommand myCmd;

			FlowMaxRecipeID = "";

			ArrayList RecipeSqls;
			ArrayList RecipeValues;

			int m = 1;
			int z = 0;
			int y1 = 0;
			int g = 0;
			int w;

			string conng = "PROVIDER=SQLOLEDB.1;Data Source=203.0.113.10;User ID=doctor;Password=;Initial Catalog=fghisdb";
			OleDbConnection connConV = new OleDbConnection(conng);

			string hisnetg = "PROVIDER=SQLOLEDB.1;Data Source=203.0.113.10;User ID=doctor;Password=;Initial Catalog=fgmzdb";
			OleDbConnection connhisnet = new OleDbConnection(hisnetg);

			// The date is formatted without leading zeros and then padded part by part, so month 3
			// and day 7 become "03" and "07" inside an eight-character StartDate. Minutes and
			// seconds are padded the same way, so 14:05:07 gives 140507.
			string Day = DateTime.Now.ToString("yyyy-M-d");
			string Time = DateTime.Now.ToString("H:mm:ss");

			string[] myDay = Day.Split(new char[] { '-', '-' });
			string[] myTime = Time.Split(new char[] { ':', ':' });

			string StartDate = myDay[0] + (myDay[1].Length == 1 ? "0" + myDay[1] : myDay[1]) + (myDay[2].Length == 1 ? "0" + myDay[2] : myDay[2]);
			string StartTime = "";

			if (myTime.Length == 3) StartTime = myTime[0] + (myTime[1].Length == 1 ? "0" + myTime[1] : myTime[1]) + (myTime[2].Length == 1 ? "0" + myTime[2] : myTime[2]);
			else if (myTime.Length == 2) StartTime = myTime[0] + (myTime[1].Length == 1 ? "0" + myTime[1] : myTime[1]) + "00";
			else if (myTime.Length == 1) StartTime = myTime[0] + "0000";

			// Runs before the connections are opened. This works because the adapter's Fill opens
			// connConV itself and closes it again. One number is drawn per call, so every row
			// inserted below shares the same 处方编号.
			GenerateMaxRecipeID(connConV);	// 生成处方编码
			if (FlowMaxRecipeID == "") return "无法申请到流水号。";

			string RecipeSql = "";
			// The fixed head carries the prescription number, a ? for 门诊号, and the start date and
			// time. Every row appends 24 more values, so each statement has two ? markers, bound
			// in order to PatientID and Dosage.
			string RecipeHead =
				@"INSERT INTO 门诊_处方临时帐
									 (处方编号, 门诊号, 开方日期, 开方时间, 
										挂号编号, 挂号代码, 挂号科室, 医生科室, 
										医生工号, 录入工号, 药房代码, 草药帖数, 
										处方序号, 类别, 代码, 名称, 
										规格, 单位, 剂量, 频次, 
										途径, 单价, 数量, 报销标志, 
										核对标志, 项目备注, 临床诊断, 时间要求) VALUES	 (" + FlowMaxRecipeID + ", ?,'" + StartDate + "','" + StartTime + "',";
			string RecipeCall = "";

			string ManagerSql = "";

			try
			{
				// 连接数据库
				myConnection.Open();
				connConV.Open();
				connhisnet.Open();
			}
			catch
			{
				// If any Open fails, all three connections are closed; closing a connection that
				// never opened raises no error.
				myConnection.Close();
				connConV.Close();
				connhisnet.Close();
				return "数据库的连接操作失败。";
			}

			// 获得门诊号挂号关联信息
			if (!GetRegisterInfo(connhisnet)) return "无法获得挂号信息。";

			// 获得医生姓名和工号
			if (!GetDoctorName() || !GetDoctorID(connConV)) return "无法获得医生姓名或工号。";

			// Deletes for stopped and cancelled rows run before any insert, against the same
			// prescription table. Their errors are swallowed and do not stop the submission. The
			// registration and doctor lookups just above must have succeeded first.
			StopRecipeFirst(ExecuteStop, connhisnet, StartDate, StartTime);		// 先处理医嘱停止
			CancelRecipeFirst(ExecuteCancel, connhisnet, StartDate, StartTime);	// 先处理医嘱作废



			// -----------------------------准备开始构造提交临时医嘱的SQL语句

			for (z = 0; z < nodeData.ChildNodes.Count; z++)
			{
				// 构造必要的医嘱信息
				RecipeSql = "'" + RegisterNo + "', '" + RegisterCode + "', '" + RegisterDepartment + "', '" + DoctorDepartment + "',";

				// Adds 医生工号 and 录入工号 (both EntryID), 药房代码 and a NULL 草药帖数 to the register values.
				// It is rebuilt before the skip checks, so each row starts from fresh text.
				ManagerSql = RecipeSql + "'" + EntryID + "', '" + EntryID + "', '" + MedicineStore + "', NULL,";

				if (nodeData.ChildNodes[z].Name == "SIGNATURE" || nodeData.ChildNodes[z].Name == "NAMED") continue;

				// 不提交已停止和已作废的临时医嘱
				if (nodeData.ChildNodes[z].Name == "ITEM")
				{
					// A node with any stop, cancel or execute attribute is skipped, so nodes
					// marked by an earlier submission are not inserted again.
					if (nodeData.ChildNodes[z].Attributes.GetNamedItem("StopDoctor").Value.Trim() != "" || nodeData.ChildNodes[z].Attributes.GetNamedItem("StopTime").Value.Trim() != "" || nodeData.ChildNodes[z].Attributes.GetNamedItem("StopUMID").Value.Trim() != ""
						|| nodeData.ChildNodes[z].Attributes.GetNamedItem("CancelDoctor").Value.Trim() != "" || nodeData.ChildNodes[z].Attributes.GetNamedItem("CancelTime").Value.Trim() != "" || nodeData.ChildNodes[z].Attributes.GetNamedItem("CancelUMID").Value.Trim() != ""
						|| nodeData.ChildNodes[z].Attributes.GetNamedItem("ExecuteTime").Value.Trim() != "" || nodeData.ChildNodes[z].Attributes.GetNamedItem("Executor").Value.Trim() != "") continue;
				}

				if (nodeData.ChildNodes[z].Name == "ITEM")
				{

					// 提交当前节点的为空节点
					if (nodeData.ChildNodes[z].ChildNodes.Count == 0) continue;

					// 一个医嘱
					if (nodeData.ChildNodes[z].ChildNodes.Count == 1)
					{
						// An item whose Code child exists but is blank is skipped. A missing Code
						// child does not skip it here; it fails later in GetRecipeType.
						if (nodeData.ChildNodes[z].ChildNodes[0].SelectSingleNode("Code") != null
							&& nodeData.ChildNodes[z].ChildNodes[0].SelectSingleNode("Code").InnerText.Trim() == "") continue;

						// TotalDosage and AssemblyCount go through int.Parse, so "05" becomes "5".
						// A blank or zero quantity becomes 1, and a blank or zero assembly becomes
						// empty. A non-integer value throws out of the method.
						RecipeQuantity = nodeData.ChildNodes[z].Attributes.GetNamedItem("TotalDosage").Value.Trim();
						RecipeAssembly = nodeData.ChildNodes[z].Attributes.GetNamedItem("AssemblyCount").Value.Trim();
						SonRecipeQuantity = "1";

						if (RecipeQuantity == "" || RecipeQuantity == "0") RecipeQuantity = "1";
						else RecipeQuantity = int.Parse(RecipeQuantity).ToString().Trim();
						if (RecipeAssembly == "" || RecipeAssembly == "0") RecipeAssembly = "";
						else RecipeAssembly = int.Parse(RecipeAssembly).ToString().Trim();

						// Must run before GetRecipeType. It sets Frequency, StrPath and Dosage,
						// while GetRecipeType sets the item fields and reads SonRecipeQuantity and
						// RecipeQuantity, which are already set by now.
						GetPrescribeAttributes(nodeData.ChildNodes[z], 0);

						if (!GetRecipeType(nodeData.ChildNodes[z], connhisnet, 0))
							return "无法获得类型信息或指定药房没有\"" + Name + "\"。";

						// 医嘱附加信息单独比率修正
						try
						{
							// With a package size of 1, the quantity is TotalDosage times
							// AssemblyCount, e.g. 3 × 2 = 6. Otherwise a non-empty AssemblyCount
							// replaces the quantity. Failing that, the quantity is rounded up to
							// whole packages: 25 with size 10 gives 3, and 20 gives 2. A package
							// size of 0 throws inside the try and returns the quantity error.
							if (PackageCount == 1) RecipeQuantity = (int.Parse(RecipeQuantity) * int.Parse(RecipeAssembly == "" ? "1" : RecipeAssembly)).ToString().Trim();
							else if (RecipeAssembly != "" && RecipeAssembly != "0") RecipeQuantity = int.Parse(RecipeAssembly).ToString().Trim();
							else
							{
								y1 = int.Parse(RecipeQuantity);

								if (y1 % PackageCount == 0)
									if (y1 < PackageCount) RecipeQuantity = "1";
									else RecipeQuantity = (y1 / PackageCount).ToString().Trim();
								else RecipeQuantity = (y1 / PackageCount + 1).ToString().Trim();
							}
						}
						catch { return "无法获得正确的数量。"; }
						// 医嘱附加信息单独比率修正

						RecipeCall = ManagerSql + m + "," + Type + ",'" + Code + "','" + Name + "','";

						// Type and SinglePrice enter unquoted as numbers. Remark is already a
						// quoted literal or NULL from GetRecipeType. The ? here is the dosage,
						// bound second.
						RecipeCall += Standard + "','" + Unit + "',?,'" + Frequency + "',";

						RecipeCall += "'" + StrPath + "'," + SinglePrice + "," + RecipeQuantity + ",'" + FeeTag + "',";
						RecipeCall += "'1'," + Remark + ",NULL,NULL";

						RecipeCall = RecipeHead + RecipeCall + ")";

						try
						{
							// OleDb parameters are positional, so PatientID must be added before
							// Dosage to match the 门诊号 marker in the head and the 剂量 marker in the
							// body.
							myCmd = new OleDbCommand(RecipeCall, connhisnet);
							myCmd.Parameters.AddWithValue("?", PatientID);
							myCmd.Parameters.AddWithValue("?", Dosage);
							myCmd.ExecuteNonQuery();

							// 执行医嘱后将编码更改
							nodeData.ChildNodes[z].Attributes.GetNamedItem("ExecuteTime").Value = Day + " " + Time;
							// Writing ExecuteTime and Executor back marks the node as submitted.
							// The "number|sequence" value is what PrescribeSubmit reads later to
							// delete this row when it is stopped or cancelled.
							nodeData.ChildNodes[z].Attributes.GetNamedItem("Executor").Value = FlowMaxRecipeID + "|" + m.ToString();
							// 执行医嘱后将编码更改

							TotalCount++;
							// m numbers the rows within this prescription; for a single item it
							// advances only after a successful insert.
							m++;
						}
						catch { return "数据库的查询操作失败 - \"" + Name + "\"没有被成功提交。"; }
					}
					// 一个医嘱



					// 一组医嘱
					else if (nodeData.ChildNodes[z].ChildNodes.Count > 1)
					{
						RecipeSqls = new ArrayList();
						RecipeValues = new ArrayList();

						// g holds the group's first sequence. Only g is written to Executor, and
						// PrescribeSubmit rebuilds the rest by offset, which depends on the
						// children taking consecutive numbers in this loop.
						g = m;

						for (w = 0; w < nodeData.ChildNodes[z].ChildNodes.Count; w++)
						{
							GetPrescribeAttributes(nodeData.ChildNodes[z], w);
							ManagerSql = RecipeSql + "'" + EntryID + "', '" + EntryID + "', '" + MedicineStore + "', NULL,";

							// Each child reads the parent's TotalDosage and its own OneDosage.
							// GetRecipeType multiplies them and converts the product to packages:
							// OneDosage 2, TotalDosage 15 and package size 10 give 30 units, which
							// is 3 packages.
							RecipeQuantity = nodeData.ChildNodes[z].Attributes.GetNamedItem("TotalDosage").Value.Trim();
							if (RecipeQuantity == "" || RecipeQuantity == "0") RecipeQuantity = "1";
							else RecipeQuantity = int.Parse(RecipeQuantity).ToString().Trim();

							SonRecipeQuantity = nodeData.ChildNodes[z].ChildNodes[w].SelectSingleNode("OneDosage").InnerText.Trim();
							if (SonRecipeQuantity == "0" || SonRecipeQuantity == "") SonRecipeQuantity = "1";
							else SonRecipeQuantity = int.Parse(SonRecipeQuantity).ToString().Trim();


							// A failed lookup for any child ends the whole submission before this
							// group's batch runs; groups inserted earlier stay in place.
							if (!GetRecipeType(nodeData.ChildNodes[z], connhisnet, w))
								return "无法获得类型信息或指定药房没有\"" + Name + "\"。";


							RecipeCall = ManagerSql + m + "," + Type + ",'" + Code + "','" + Name + "','";

							RecipeCall += Standard + "','" + Unit + "',?,'" + Frequency + "',";

							RecipeCall += "'" + StrPath + "'," + SinglePrice + "," + SonRecipeQuantity + ",'" + FeeTag + "',";
							RecipeCall += "'1'," + Remark + ",NULL,NULL";

							RecipeSqls.Add(RecipeHead + RecipeCall + ")");
							// Two values per statement, in marker order, so the flattened list
							// lines up with the joined batch.
							RecipeValues.Add(PatientID);
							RecipeValues.Add(Dosage);

							m++;
						}


						// 连接多个SQL语句为一个操作提交
						for (y1 = 0; y1 < RecipeSqls.Count; y1++)
							if (y1 == 0) RecipeSql = RecipeSqls[y1].ToString();
							else RecipeSql += ";" + RecipeSqls[y1].ToString();


						// The statements are joined with ';' and sent as one command. TotalCount
						// counts the group once, not once per child. On failure, the message names
						// the last child looked up.
						try
						{
							myCmd = new OleDbCommand(RecipeSql, connhisnet);
							for (y1 = 0; y1 < RecipeValues.Count; y1++)
								myCmd.Parameters.AddWithValue("?", RecipeValues[y1]);
							myCmd.ExecuteNonQuery();

							TotalCount++;
						}
						catch { return "数据库的查询操作失败 - \"" + Name + "\"所在组没有被成功提交，医嘱提交中止。"; }


						// 执行医嘱后将编码更改
						nodeData.ChildNodes[z].Attributes.GetNamedItem("ExecuteTime").Value = Day + " " + Time;
						// Reached only when the batch succeeded, since the catch returns.
						nodeData.ChildNodes[z].Attributes.GetNamedItem("Executor").Value = FlowMaxRecipeID + "|" + g.ToString();
						// 执行医嘱后将编码更改
					}
					// 一组医嘱
				}
			}

			// 关闭数据库连接
			connConV.Close();
			myConnection.Close();
			connhisnet.Close();

			// Reports inserted items or groups, then the stop and cancel counts, each on its own
			// line.
			return TotalCount.ToString() + " 条医嘱(组)提交完毕。\r\n" + TotalCountStop.ToString() + " 条医嘱(组)已停止。\r\n" + TotalCountCancel.ToString() + " 条医嘱(组)已作废。";
		}



		/// <summary>
		/// 提交医嘱[最常用]
		/// </summary>
		/// <param name="ExecuteStop"></param>
		/// <param name="ExecuteCancel"></param>
		/// <returns></returns>
		private string PrescribeSubmitPrescribe(string[] ExecuteStop, string[] ExecuteCancel)
		{
			// Counters are zeroed per call, as in the outpatient path.
			TotalCount = TotalCountStop = TotalCountCancel = 0;

			// myConnection (catalog doctor) receives the order inserts and the stop and cancel
			// records. connConV serves numbering, the doctor lookup and the type lookups, and
			// connhisnet only the admission lookup.
			string myConn = "PROVIDER=SQLOLEDB.1;Data Source=hisdb.example;User ID=doctor;Password=;Initial Catalog=doctor";
			OleDbConnection myConnection = new OleDbConnection(myConn);
			OleDbCommand myCmd;

			ArrayList PrescribeSqls;
			ArrayList PrescribeValues;
			int y;
			int y2;

			string conng = "PROVIDER=SQLOLEDB.1;Data Source=hisdb.example;User ID=doctor;Password=;Initial Catalog=fghisdb";
			OleDbConnection connConV = new OleDbConnection(conng);

			string hisnetg = "PROVIDER=SQLOLEDB.1;Data Source=hisdb.example;User ID=doctor;Password=;Initial Catalog=fgzydb";
			OleDbConnection connhisnet = new OleDbConnection(hisnetg);

			// StartDate and StartTime are formed exactly as in PrescribeSubmitRecipe.
			string Day = DateTime.Now.ToString("yyyy-M-d");
			string Time = DateTime.Now.ToString("H:mm:ss");

			string[] myDay = Day.Split(new char[] { '-', '-' });
			string[] myTime = Time.Split(new char[] { ':', ':' });

			string StartDate = myDay[0] + (myDay[1].Length == 1 ? "0" + myDay[1] : myDay[1]) + (myDay[2].Length == 1 ? "0" + myDay[2] : myDay[2]);
			string StartTime = "";

			if (myTime.Length == 3) StartTime = myTime[0] + (myTime[1].Length == 1 ? "0" + myTime[1] : myTime[1]) + (myTime[2].Length == 1 ? "0" + myTime[2] : myTime[2]);
			else if (myTime.Length == 2) StartTime = myTime[0] + (myTime[1].Length == 1 ? "0" + myTime[1] : myTime[1]) + "00";
			else if (myTime.Length == 1) StartTime = myTime[0] + "0000";

			string PrescribeHead = "";
			// Lists 25 columns. Each row supplies its sequence as 医嘱编号, then 21 values in
			// PrescribeSql, then the submission date, the submission time and a '0' 处理标志 from
			// PrescribeSql2.
			string PrescribeHead2 =
				@"INSERT INTO 住院_新增医嘱表
									 (医嘱编号, 相关医嘱, 所属病区, 所属科室, 住院号, 床位号, 
										医嘱属性, 医嘱种类, 开方医生, 开始日期, 开始时间, 类别, 代码, 
										名称, 规格, 剂量, 单位, 频次, 
										途径, 用法, 备注, 自理标志, 
										提交日期, 提交时间, 处理标志) VALUES	 (";
			string PrescribeCall = "";
			string PrescribeSql2 = "'" + StartDate + "', '" + StartTime + "', '0')";
			string PrescribeSql = "";

			try
			{
				// 连接数据库
				myConnection.Open();
				connConV.Open();
				connhisnet.Open();
			}
			catch
			{
				myConnection.Close();
				connConV.Close();
				connhisnet.Close();
				return "数据库的连接操作失败。";
			}

			// 获得住院号部门一般信息
			if (!GetDepartments(connhisnet)) return "无法获得病区或科室信息。";

			// 获得医生姓名和工号
			if (!GetDoctorName() || !GetDoctorID(connConV)) return "无法获得医生姓名或工号。";

			// Stops and cancels are recorded before new orders are inserted. An error in
			// StopPrescribeFirst's first insert branch is not caught there and leaves this method.
			StopPrescribeFirst(ExecuteStop, myConnection, StartDate, StartTime);		// 先处理医嘱停止
			CancelPrescribeFirst(ExecuteCancel, myConnection, StartDate, StartTime);	// 先处理医嘱作废


			// -----------------------------准备开始构造提交临时医嘱的SQL语句

			for (int i = 0; i < nodeData.ChildNodes.Count; i++)
			{
				if (nodeData.ChildNodes[i].Name == "SIGNATURE") continue;



				// 一个医嘱主体
				if (nodeData.ChildNodes[i].Name == "NAMED")
				{
					// 不提交已停止和已作废的临时医嘱
					if (nodeData.ChildNodes[i].Attributes.GetNamedItem("StopDoctor").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("StopTime").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("StopUMID").Value.Trim() != ""
						|| nodeData.ChildNodes[i].Attributes.GetNamedItem("CancelDoctor").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("CancelTime").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("CancelUMID").Value.Trim() != ""
						|| nodeData.ChildNodes[i].Attributes.GetNamedItem("ExecuteTime").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value.Trim() != "") continue;

					// A NAMED node is a single order without children; it is skipped when its Code
					// child is present but blank.
					if (nodeData.ChildNodes[i].SelectSingleNode("Code") != null
						&& nodeData.ChildNodes[i].SelectSingleNode("Code").InnerText.Trim() == "") continue;

					// Each row draws its own sequence number, used as 医嘱编号 and later written to
					// Executor.
					GenerateMaxID(connConV);		// 生成医嘱流水号编码
					if (FlowID == "") return "无法申请到医嘱的流水号。";

					PrescribeHead = PrescribeHead2 + FlowID + ",";

					// 相关医嘱 is NULL for single orders; the ? is the 住院号, bound from PatientID.
					PrescribeSql = "NULL,'" + DepartmentID + "','" + SectionID + "',?,'" + BedNo + "',";

					// GetPrescribeAttributes must come before GetPrescribeType: the former sets
					// PrescribeAttribute from Frequency, and the latter may override it to '临时'
					// for examination kinds.
					GetPrescribeAttributes(nodeData.ChildNodes[i], 0);

					if (!GetPrescribeType(nodeData.ChildNodes[i], connConV, 0))
						return "无法获得类型信息。";

					PrescribeSql += "'" + PrescribeAttribute + "','" + PrescribeType + "','" + EntryID + "','" + StartDate + "','" + StartTime + "'," + Type + ",'" + Code + "',";

					// For NAMED rows, 规格 and 频次 receive the fixed text '次' and 剂量 the number 1, so
					// only one ? (住院号) is bound.
					PrescribeSql += "'" + Name + "','次',1,'" + Unit + "','次',";

					// 途径 and 用法 are empty and 自理标志 is 0 for NAMED rows.
					PrescribeSql += "'',''," + Remark + ",0,";

					PrescribeCall = PrescribeHead + PrescribeSql + PrescribeSql2;

					try
					{
						myCmd = new OleDbCommand(PrescribeCall, myConnection);
						myCmd.Parameters.AddWithValue("?", PatientID);
						myCmd.ExecuteNonQuery();

						TotalCount++;
					}
					catch { return "数据库的查询操作失败 - \"" + Name + "\"没有被成功提交。"; }


					// 执行医嘱后将编码更改
					nodeData.ChildNodes[i].Attributes.GetNamedItem("ExecuteTime").Value = Day + " " + Time;
					// Executor gets the bare sequence number; inpatient stop and cancel
					// identifiers reach this class through the caller's arrays.
					nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value = FlowID;
					// 执行医嘱后将编码更改
				}
				// 一个医嘱主体



				// 一组医嘱
				else if (nodeData.ChildNodes[i].Name == "ITEM")
				{
					// 不提交已停止和已作废的临时医嘱
					if (nodeData.ChildNodes[i].Attributes.GetNamedItem("StopDoctor").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("StopTime").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("StopUMID").Value.Trim() != ""
						|| nodeData.ChildNodes[i].Attributes.GetNamedItem("CancelDoctor").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("CancelTime").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("CancelUMID").Value.Trim() != ""
						|| nodeData.ChildNodes[i].Attributes.GetNamedItem("ExecuteTime").Value.Trim() != "" || nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value.Trim() != "") continue;

					// 提交当前节点的为空节点
					if (nodeData.ChildNodes[i].ChildNodes.Count == 0) continue;

					// 一个医嘱
					if (nodeData.ChildNodes[i].ChildNodes.Count == 1)
					{
						GenerateMaxID(connConV);	// 生成医嘱流水号编码
						if (FlowID == "") return "无法申请到医嘱的流水号。";

						PrescribeHead = PrescribeHead2 + FlowID + ",";

						PrescribeSql = "NULL,'" + DepartmentID + "','" + SectionID + "',?,'" + BedNo + "',";

						GetPrescribeAttributes(nodeData.ChildNodes[i], 0);

						if (!GetPrescribeType(nodeData.ChildNodes[i], connConV, 0))
							return "无法获得类型信息或指定药房没有\"" + Name + "\"。";

						PrescribeSql += "'" + PrescribeAttribute + "','" + PrescribeType + "','" + EntryID + "','" + StartDate + "','" + StartTime + "'," + Type + ",'" + Code + "',";

						// Here 规格 is the looked-up Standard, and 剂量 is a ? bound to Dosage after
						// PatientID.
						PrescribeSql += "'" + Name + "','" + Standard + "',?,'" + Unit + "','" + Frequency + "',";

						// Annex submissions write '出院' as 途径 instead of the Usage text. 用法 stays
						// empty, and 自理标志 is Oneself from GetPrescribeType.
						PrescribeSql += "'" + ((SubmitType == "Annex") ? "出院" : StrPath) + "','" + "'," + Remark + "," + Oneself + ",";

						PrescribeCall = PrescribeHead + PrescribeSql + PrescribeSql2;

						try
						{
							myCmd = new OleDbCommand(PrescribeCall, myConnection);
							myCmd.Parameters.AddWithValue("?", PatientID);
							myCmd.Parameters.AddWithValue("?", Dosage);
							myCmd.ExecuteNonQuery();

							TotalCount++;
						}
						catch { return "数据库的查询操作失败 - \"" + Name + "\"没有被成功提交。"; }


						// 执行医嘱后将编码更改
						nodeData.ChildNodes[i].Attributes.GetNamedItem("ExecuteTime").Value = Day + " " + Time;
						nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value = FlowID;
						// 执行医嘱后将编码更改
					}
					// 一个医嘱


					// 一组医嘱
					else if (nodeData.ChildNodes[i].ChildNodes.Count > 1)
					{
						// Cleared per group, so Executor lists only this group's numbers.
						FlowIDs = "";

						PrescribeSqls = new ArrayList();
						PrescribeValues = new ArrayList();

						for (y = 0; y < nodeData.ChildNodes[i].ChildNodes.Count; y++)
						{
							GenerateMaxID(connConV);	// 生成医嘱流水号编码
							if (FlowID == "") return "无法申请到医嘱的流水号。";

							PrescribeHead = PrescribeHead2 + FlowID + ",";

							// 获得组流水号 将组首次查询数据库码置入GroupID
							if (y == 0) { FlowIDs += FlowID; GroupID = FlowID; }
							else FlowIDs += "|" + FlowID;

							// Every row of the group, the first included, gets the first sequence
							// as 相关医嘱. For numbers 501, 502 and 503, FlowIDs becomes "501|502|503"
							// and each row's 相关医嘱 is 501.
							PrescribeSql = GroupID + ",'" + DepartmentID + "','" + SectionID + "',?,'" + BedNo + "',";

							GetPrescribeAttributes(nodeData.ChildNodes[i], y);

							if (!GetPrescribeType(nodeData.ChildNodes[i], connConV, y))
								return "无法获得类型信息或指定药房没有\"" + Name + "\"。";

							PrescribeSql += "'" + PrescribeAttribute + "','" + PrescribeType + "','" + EntryID + "','" + StartDate + "','" + StartTime + "'," + Type + ",'" + Code + "',";

							PrescribeSql += "'" + Name + "','" + Standard + "',?,'" + Unit + "','" + Frequency + "',";

							PrescribeSql += "'" + ((SubmitType == "Annex") ? "出院" : StrPath) + "','" + "'," + Remark + "," + Oneself + ",";

							PrescribeCall = PrescribeHead + PrescribeSql + PrescribeSql2;

							// Two values per statement, matching the 住院号 and 剂量 markers.
							PrescribeSqls.Add(PrescribeCall);
							PrescribeValues.Add(PatientID);
							PrescribeValues.Add(Dosage);
						}


						// 连接多个SQL语句为一个操作提交
						for (y2 = 0; y2 < PrescribeSqls.Count; y2++)
							if (y2 == 0) PrescribeCall = PrescribeSqls[y2].ToString();
							else PrescribeCall += ";" + PrescribeSqls[y2].ToString();


						// The joined batch runs on myConnection as one command, and TotalCount
						// counts the group once.
						try
						{
							myCmd = new OleDbCommand(PrescribeCall, myConnection);
							for (y2 = 0; y2 < PrescribeValues.Count; y2++)
								myCmd.Parameters.AddWithValue("?", PrescribeValues[y2]);
							myCmd.ExecuteNonQuery();

							TotalCount++;
						}
						catch { return "数据库的查询操作失败 - \"" + Name + "\"所在组没有被成功提交，医嘱提交中止。"; }


						// 执行医嘱后将编码更改
						nodeData.ChildNodes[i].Attributes.GetNamedItem("ExecuteTime").Value = Day + " " + Time;
						// Executor receives every sequence of the group joined with '|'.
						nodeData.ChildNodes[i].Attributes.GetNamedItem("Executor").Value = FlowIDs;
						// 执行医嘱后将编码更改
					}
					// 一组医嘱
				}
			}


			// 关闭数据库连接
			connConV.Close();
			myConnection.Close();
			connhisnet.Close();

			return TotalCount.ToString() + " 条医嘱(组)提交完毕。\r\n" + TotalCountStop.ToString() + " 条医嘱(组)已停止。\r\n" + TotalCountCancel.ToString() + " 条医嘱(组)已作废。";
		}




		#region 附属方法

		/// <summary>
		/// 获得医嘱编码方法
		/// </summary>
		/// <param name="exeConn">连接医嘱表的数据库</param>
		private void GenerateMaxID(OleDbConnection exeConn)
		{
			// The UPDATE advances the counter row and the SELECT reads it back in the same batch.
			// The UPDATE returns no result set, so Tables[0] is the SELECT's. If no row has this
			// name, nothing is updated and ISNULL yields 1.
			string myExe = @"UPDATE 编码_流水号 SET 编码序号=编码序号+1 WHERE 编码名称='ZY_医嘱编号';
																		 SELECT ISNULL(MAX(编码序号),1) FROM 编码_流水号 WHERE 编码名称='ZY_医嘱编号'";

			// Cleared first, so any failure below leaves "", which every caller tests.
			FlowID = "";

			DataSet myDs;

			try
			{
				// 查询最大的编码数据 设置
				myDs = new DataSet();
				OleDbCommand myCmd = new OleDbCommand(myExe, exeConn);
				OleDbDataAdapter myDa = new OleDbDataAdapter();
				myDa.SelectCommand = myCmd;
				myDa.Fill(myDs);
			}
			catch { return; }

			// The trimmed text is later placed unquoted into the SQL as 医嘱编号.
			if (myDs.Tables.Count > 0 && myDs.Tables[0].Rows.Count > 0 && myDs.Tables[0].Columns.Count > 0)
				FlowID = myDs.Tables[0].Rows[0][0].ToString().Trim();
		}


		/// <summary>
		/// 获得处方临时编码方法
		/// </summary>
		/// <param name="exeConn">连接处方表的数据库</param>
		private void GenerateMaxRecipeID(OleDbConnection exeConn)
		{
			// Same scheme with the counter named 临时处方编号; the result becomes the 处方编号 shared by all
			// rows of one outpatient submission.
			string myExe = @"UPDATE 编码_流水号 SET 编码序号=编码序号+1 WHERE 编码名称='临时处方编号';
																		 SELECT ISNULL(MAX(编码序号),1) FROM 编码_流水号 WHERE 编码名称='临时处方编号'";

			FlowMaxRecipeID = "";

			DataSet myDs;

			try
			{
				myDs = new DataSet();
				OleDbCommand myCmd = new OleDbCommand(myExe, exeConn);
				OleDbDataAdapter myDa = new OleDbDataAdapter();
				myDa.SelectCommand = myCmd;
				myDa.Fill(myDs);
			}
			catch { return; }

			if (myDs.Tables.Count > 0 && myDs.Tables[0].Rows.Count > 0 && myDs.Tables[0].Columns.Count > 0)
				FlowMaxRecipeID = myDs.Tables[0].Rows[0][0].ToString().Trim();
		}


		/// <summary>
		/// 获得医生姓名
		/// </summary>
		/// <returns>成功或失败</returns>
		private bool GetDoctorName()
		{
			try
			{
				// Every child of SIGNATURE needs at least two children, or the access throws and
				// the method returns false. A child whose second child has non-blank text supplies
				// the text of its first child as the name, and the last such child wins.
				XmlNode nd = nodeData.SelectSingleNode("SIGNATURE");
					
				if (nd.ChildNodes.Count == 0) return false;

				for (int i = 0; i < nd.ChildNodes.Count; i++)
					if (nd.ChildNodes[i].ChildNodes[1].InnerText.Trim() != "")
						Doctor = nd.ChildNodes[i].ChildNodes[0].InnerText.Trim();

			}
			catch { return false; }

			if (Doctor != "") return true;
			else return false;
		}

		/// <summary>
		/// 获得医生工号
		/// </summary>
		/// <param name="exeConn">连接数据库</param>
		/// <returns>成功或失败</returns>
		private bool GetDoctorID(OleDbConnection exeConn)
		{
			// The name is bound as a parameter. Only the first matching row is used, giving
			// EntryID and DoctorDepartment. A query error or no match returns false.
			string myExe = "SELECT 医生工号, 医生科室 FROM 代码_医生信息表 WHERE 医生姓名=?";

			DataTable myDt;

			try
			{
				myDt = new DataTable();

				OleDbCommand myCmd = new OleDbCommand(myExe, exeConn);
				myCmd.Parameters.AddWithValue("?", Doctor);

				OleDbDataAdapter myDa = new OleDbDataAdapter();	//ND type
				myDa.SelectCommand = myCmd;
				myDa.Fill(myDt);
			}
			catch { return false; }

			if (myDt.Rows.Count > 0 && myDt.Columns.Contains("医生工号") && myDt.Columns.Contains("医生科室"))
			{
				EntryID = myDt.Rows[0][0].ToString().Trim();
				DoctorDepartment = myDt.Rows[0][1].ToString().Trim();

				return true;
			}

			return false;
		}

		/// <summary>
		/// 获得门诊挂号信息
		/// </summary>
		/// <param name="exeConn">连接数据库</param>
		/// <returns>成功或失败</returns>
		private bool GetRegisterInfo(OleDbConnection exeConn)
		{
			// Looks up the outpatient registration by PatientID; the first row's three fields fill
			// RegisterNo, RegisterCode and RegisterDepartment. A query error or a missing row
			// yields false.
			string myExe = "SELECT 挂号编号, 挂号代码, 挂号科室 FROM 门诊_挂号数据表 WHERE 门诊号=?";

			DataTable myDt;

			try
			{
				myDt = new DataTable();

				OleDbCommand myCmd = new OleDbCommand(myExe, exeConn);
				myCmd.Parameters.AddWithValue("?", PatientID);

				OleDbDataAdapter myDa = new OleDbDataAdapter();	//ND type
				myDa.SelectCommand = myCmd;
				myDa.Fill(myDt);
			}
			catch { return false; }

			if (myDt.Rows.Count > 0 && myDt.Columns.Contains("挂号编号") && myDt.Columns.Contains("挂号代码") && myDt.Columns.Contains("挂号科室"))
			{
				RegisterNo = myDt.Rows[0][0].ToString().Trim();
				RegisterCode = myDt.Rows[0][1].ToString().Trim();
				RegisterDepartment = myDt.Rows[0][2].ToString().Trim();

				return true;
			}

			return false;
		}

		/// <summary>
		/// 获得住院部门信息
		/// </summary>
		/// <param name="exeConn">连接数据库</param>
		/// <returns>成功或失败</returns>
		private bool GetDepartments(OleDbConnection exeConn)
		{
			// Same pattern for admission data: the first row of 住院_住院登记表 for the 住院号 gives ward,
			// section and bed.
			string myExe = "SELECT 所属病区,所属科室, 床位号 FROM 住院_住院登记表 WHERE 住院号=?";

			DataTable myDt;

			try
			{
				myDt = new DataTable();

				OleDbCommand myCmd = new OleDbCommand(myExe, exeConn);
				myCmd.Parameters.AddWithValue("?", PatientID);

				OleDbDataAdapter myDa = new OleDbDataAdapter();	//ND type
				myDa.SelectCommand = myCmd;
				myDa.Fill(myDt);
			}
			catch { return false; }

			if (myDt.Rows.Count > 0 && myDt.Columns.Contains("所属病区") && myDt.Columns.Contains("所属科室") && myDt.Columns.Contains("床位号"))
			{
				DepartmentID = myDt.Rows[0][0].ToString().Trim();
				SectionID = myDt.Rows[0][1].ToString().Trim();
				BedNo = myDt.Rows[0][2].ToString().Trim();

				return true;
			}

			return false;
		}

		/// <summary>
		/// Copies order-level attributes from the node and, for ITEM nodes, the dosage of child
		/// SubIndex. A Frequency of "." makes the order '临时'; anything else makes it '长期'. A
		/// missing attribute throws, since GetNamedItem returns null.
		/// </summary>
		private void GetPrescribeAttributes(XmlNode nodeItem, int SubIndex)
		{
			Frequency = nodeItem.Attributes.GetNamedItem("Frequency").Value.Trim();
			LastDays = nodeItem.Attributes.GetNamedItem("LastTime").Value.Trim() + nodeItem.Attributes.GetNamedItem("LastTimeUnit").Value.Trim();

			string fr = nodeItem.Attributes.GetNamedItem("Frequency").InnerText.Trim();
			if (fr == ".") PrescribeAttribute = "临时";
			else PrescribeAttribute = "长期";
			// Frequency is lower-cased, stripped of dots and quote-escaped, so "Q.D." becomes "qd"
			// and "." becomes "".
			Frequency = Frequency.ToLower().Replace(".","").Replace("'", "''");


			// StrPath is the quote-escaped Usage text because it is embedded inside SQL literals.
			StrPath = nodeItem.Attributes.GetNamedItem("Usage").Value.Trim().Replace("'", "''");
			Usage = nodeItem.Attributes.GetNamedItem("Usage").Value.Trim();

			// NAMED nodes have no children, so Dosage and Quantity keep their values from the
			// previous item; the NAMED insert does not bind Dosage.
			if (nodeItem.Name == "ITEM")
			{
				Dosage = nodeItem.ChildNodes[SubIndex].SelectSingleNode("OneDosage").InnerText.Trim().ToUpper();
				Quantity = nodeItem.ChildNodes[SubIndex].SelectSingleNode("OneDosage").InnerText.Trim().ToUpper();
			}

			if (LastDays == "") LastDays = "NULL";
			// A blank dosage becomes "0.0", which is then bound as a parameter.
			if (Dosage == "") Dosage = "0.0";
			if (Quantity == "") Quantity = "NULL";
		}

		/// <summary>
		/// 获取收费类别（处方）
		/// </summary>
		/// <param name="nodeType">医生站的节点</param>
		/// <param name="connType">连接处方主信息数据库连接</param>
		/// <param name="SubIndex">支持一组</param>
		/// <returns>成功或失败</returns>
		private bool GetRecipeType(XmlNode nodeType, OleDbConnection connType, int SubIndex)
		{
			string medicName = "";
			string TypeID = "";
			string TypeSql = "";
			string medicNet = "";
			int MoreDosage = 0;

			OleDbConnection exeConn = connType;

			try
			{
				// Mark, Code and Name must exist under child SubIndex; a missing one throws inside
				// the try and the method returns false. Remark becomes a quoted, quote-escaped
				// literal or the word NULL, ready to embed.
				Remark = nodeType.ChildNodes[SubIndex].SelectSingleNode("Mark").InnerText.Trim();

				TypeID = nodeType.ChildNodes[SubIndex].SelectSingleNode("Code").InnerText.Trim();
				medicName = nodeType.ChildNodes[SubIndex].SelectSingleNode("Name").InnerText.Trim();

				if (Remark.Trim() == "") Remark = "NULL";
				else Remark = "'" + Remark.Replace("'", "''") + "'";
			}
			catch { return false; }

			if (Remark == "") Remark = "NULL";

			// Only a non-blank code that does not start with '.' gets a query. For other codes
			// TypeSql stays empty, the Fill below throws, and the method returns false, so
			// outpatient items resolve only through the pharmacy table.
			if (TypeID != "" && !TypeID.StartsWith("."))
			{
				medicNet = "PROVIDER=SQLOLEDB.1;Data Source=hisdb.example;User ID=doctor;Password=;Initial Catalog=FGYPDB";
				// A new connection to the pharmacy catalog replaces connType; Fill opens and
				// closes it on its own.
				exeConn = new OleDbConnection(medicNet);

				// 获得药品详细信息通过药品代码
				TypeSql = "SELECT  类型,药品代码 AS 代码,药品名称 AS 名称,UPPER(LTRIM(RTRIM(基本剂量))+LTRIM(RTRIM(基本单位)))+'*'+LTRIM(RTRIM(包装量)) AS 规格, " +
					"基本单位 AS 单位, 基本剂量 AS 剂量, 零售价 AS 单价, 报销标志, 包装量 " +
					"FROM 代码_门诊药房 WHERE 药房代码=? AND 药品代码=?";
			}

			DataTable dtMedic;

			try
			{
				// 得到详细处方类型 一个药品项目
				dtMedic = new DataTable();

				OleDbCommand cmdMedic = new OleDbCommand(TypeSql, exeConn);
				// The markers are bound in order: 药房代码 from MedicineStore, then 药品代码.
				cmdMedic.Parameters.AddWithValue("?", MedicineStore);
				cmdMedic.Parameters.AddWithValue("?", TypeID);

				OleDbDataAdapter daMedic = new OleDbDataAdapter();	//ND type
				daMedic.SelectCommand = cmdMedic;
				daMedic.Fill(dtMedic);
			}
			catch { return false; }

			// The last returned row is used. 规格 comes back as the upper-cased base dosage and
			// unit, then '*' and the package size.
			if (dtMedic.Rows.Count > 0 && dtMedic.Columns.Contains("类型") && dtMedic.Columns.Contains("代码") && dtMedic.Columns.Contains("名称") && dtMedic.Columns.Contains("规格"))
			{
				Type = dtMedic.Rows[dtMedic.Rows.Count - 1][0].ToString().Trim();
				Code = dtMedic.Rows[dtMedic.Rows.Count - 1][1].ToString().Trim();
				Name = dtMedic.Rows[dtMedic.Rows.Count - 1][2].ToString().Trim();
				Standard = dtMedic.Rows[dtMedic.Rows.Count - 1][3].ToString().Trim();
				Unit = dtMedic.Rows[dtMedic.Rows.Count - 1][4].ToString().Trim();
				StoreDosage = dtMedic.Rows[dtMedic.Rows.Count - 1][5].ToString().Trim();
				SinglePrice = dtMedic.Rows[dtMedic.Rows.Count - 1][6].ToString().Trim();
				FeeTag = dtMedic.Rows[dtMedic.Rows.Count - 1][7].ToString().Trim();
				// 包装量 may be a decimal string such as "10.00"; it is parsed as float and
				// truncated, so 10.5 becomes 10. This parse is outside the try, so a non-numeric
				// value throws out of the method.
				PackageCount = (int)float.Parse(dtMedic.Rows[dtMedic.Rows.Count - 1][8].ToString().Trim());

				// A price such as ".5" becomes "0.5", so it reads as a numeric literal where it is
				// embedded unquoted.
				if (SinglePrice.StartsWith(".")) SinglePrice = "0" + SinglePrice;

				try
				{
					// Converts the per-child quantity into packages. With package size 1, it is
					// OneDosage times TotalDosage; otherwise the product is rounded up, so 30 with
					// size 10 gives 3 and 31 gives 4. Single items set SonRecipeQuantity to 1, and
					// their insert uses RecipeQuantity instead.
					if (PackageCount == 1) SonRecipeQuantity = (int.Parse(SonRecipeQuantity) * int.Parse(RecipeQuantity)).ToString().Trim();
					// 修正药品单价和临床剂量付数处方数量结算
					else
					{
						MoreDosage = int.Parse(SonRecipeQuantity) * int.Parse(RecipeQuantity);

						if (MoreDosage % PackageCount == 0)
							if (MoreDosage < PackageCount) SonRecipeQuantity = "1";
							else SonRecipeQuantity = (MoreDosage / PackageCount).ToString().Trim();
						else SonRecipeQuantity = (MoreDosage / PackageCount + 1).ToString().Trim();
					}
					// 修正药品单价和临床剂量付数处方数量结算
				}
				catch { return false; }

				return true;
			}
			else return false;
		}


		/// <summary>
		/// 获取收费类别（医嘱）
		/// </summary>
		/// <param name="nodeType">医生站的节点</param>
		/// <param name="connType">连接处方主信息数据库连接</param>
		/// <param name="SubIndex">支持一组</param>
		/// <returns>成功或失败</returns>
		private bool GetPrescribeType(XmlNode nodeType, OleDbConnection connType, int SubIndex)
		{
			string medicName = "";
			string TypeID = "";
			string TypeSql = "";
			string medicNet = "";

			OleDbConnection exeConn = connType;

			try
			{
				// NAMED nodes carry Mark, Name and Code directly, and ITEM nodes carry them on
				// child SubIndex. A missing child throws, and the method returns false.
				if (nodeType.Name == "NAMED")
				{
					Remark = nodeType.SelectSingleNode("Mark").InnerText.Trim();

					medicName = nodeType.SelectSingleNode("Name").InnerText.Trim();
					TypeID = nodeType.SelectSingleNode("Code").InnerText.Trim();
				}
				else if (nodeType.Name == "ITEM")
				{
					Remark = nodeType.ChildNodes[SubIndex].SelectSingleNode("Mark").InnerText.Trim();

					medicName = nodeType.ChildNodes[SubIndex].SelectSingleNode("Name").InnerText.Trim();
					TypeID = nodeType.ChildNodes[SubIndex].SelectSingleNode("Code").InnerText.Trim();
				}
				// Oneself is "1" only when the raw remark contains 自备; the check runs before the
				// remark is quoted.
				if (Remark.Trim() != "")
					if (Remark.Trim().IndexOf("自备") >= 0) Oneself = "1";
					else Oneself = "0";
				else Oneself = "0";
			}
			catch { return false; }

			if (Remark == "") Remark = "NULL";
			else Remark = "'" + Remark.Replace("'", "''") + "'";

			//获取类别和名称以及规格
			if (TypeID == "")
				TypeSql = "SELECT 类别,代码,名称,规格,单位 "
					+ "FROM 代码_收费项目表 "
					+ "WHERE 部门 <> '1' AND 名称=?";//取非检验科的
			else if (TypeID != "" && !TypeID.StartsWith("."))
			{
				// Three lookups depend on the code's form. A blank code searches 代码_收费项目表 by name,
				// a plain code searches the ward pharmacy table in the pharmacy catalog, and a
				// code starting with '.' searches 代码_收费项目表 by code.
				medicNet = "PROVIDER=SQLOLEDB.1;Data Source=hisdb.example;User ID=doctor;Password=;Initial Catalog=FGYPDB";
				exeConn = new OleDbConnection(medicNet);

				// 获得药品详细信息通过药品代码
				TypeSql = "SELECT 类型 AS 类别,药品代码 AS 代码,药品名称 AS 名称,UPPER(LTRIM(RTRIM(基本剂量))+LTRIM(RTRIM(基本单位)))+'*'+LTRIM(RTRIM(大包装量)) AS 规格, " +
					"基本单位 AS 单位 FROM 代码_病区药房 WHERE 药品代码=?";
			}
			else if (TypeID != "" && TypeID.StartsWith("."))
			{
				// The leading dot is dropped, so ".H00042" looks up "H00042".
				TypeID = TypeID.Substring(1, TypeID.Length-1);

				TypeSql = "SELECT 类别,代码,名称,规格,单位 FROM 代码_收费项目表 WHERE 部门 <> '1' AND 代码=?";
			}
		

		// 得到详细处方类型 一个药品项目

			DataTable dtMedic;

			try
			{
				dtMedic = new DataTable();

				OleDbCommand cmdMedic = new OleDbCommand(TypeSql, exeConn);
				// A single marker: the name when the code is blank, otherwise the code.
				cmdMedic.Parameters.AddWithValue("?", TypeID == "" ? medicName : TypeID);

				OleDbDataAdapter daMedic = new OleDbDataAdapter();	//ND type
				daMedic.SelectCommand = cmdMedic;
				daMedic.Fill(dtMedic);
			}
			catch { return false; }

			if (dtMedic.Rows.Count > 0 && dtMedic.Columns.Contains("类别") && dtMedic.Columns.Contains("代码") && dtMedic.Columns.Contains("名称") && dtMedic.Columns.Contains("规格"))
			{
				// The last row wins, as in GetRecipeType.
				Type = dtMedic.Rows[dtMedic.Rows.Count - 1][0].ToString().Trim();
				Code = dtMedic.Rows[dtMedic.Rows.Count - 1][1].ToString().Trim();
				Name = dtMedic.Rows[dtMedic.Rows.Count - 1][2].ToString().Trim();
				Standard = dtMedic.Rows[dtMedic.Rows.Count - 1][3].ToString().Trim();
				Unit = dtMedic.Rows[dtMedic.Rows.Count - 1][4].ToString().Trim();

				// The second query maps 类别 to 项目种类 on connType, because exeConn may still point at
				// the pharmacy catalog.
				TypeSql = "SELECT 项目种类 FROM 代码_费用类别表 WHERE 类别=?";
				exeConn = connType;

				try
				{
					dtMedic = new DataTable();

					OleDbCommand cmdMedic = new OleDbCommand(TypeSql, exeConn);
					cmdMedic.Parameters.AddWithValue("?", Type);

					OleDbDataAdapter daMedic = new OleDbDataAdapter();	//ND type
					daMedic.SelectCommand = cmdMedic;
					daMedic.Fill(dtMedic);
				}
				catch { return false; }

				if (dtMedic.Rows.Count > 0 && dtMedic.Columns.Contains("项目种类"))
				{
					PrescribeType = dtMedic.Rows[dtMedic.Rows.Count - 1][0].ToString().Trim();

					// These five kinds force a temporary order, overriding the Frequency rule from
					// GetPrescribeAttributes. If no 项目种类 row is found, the whole lookup fails.
					if (PrescribeType == "化验" || PrescribeType == "放射" || PrescribeType == "检查" || PrescribeType == "CT费" || PrescribeType == "内镜")
						PrescribeAttribute = "临时";
				}
				else return false;

				return true;
			}
			else return false;
		}



		/// <summary>
		/// 停嘱提交（处方）
		/// </summary>
		/// <param name="ExecuteStop">停止标识</param>
		/// <param name="conn">连接处方数据库</param>
		/// <param name="StoppedDate">当前日期</param>
		/// <param name="StoppedTime">当前时间</param>
		private void StopRecipeFirst(string[] ExecuteStop, OleDbConnection conn, string StoppedDate, string StoppedTime)
		{
			// Each "number|sequence" entry deletes one row of 门诊_处方临时帐. Entries that do not split
			// into exactly two parts are skipped, and a failed delete is ignored. The counter
			// rises after every delete that runs, even one that matched no row.
			string[] ExecuteStopCode;
			OleDbCommand PrescribeStopCmd;
			string PrescribeStopCall = "";

			// 先更新已提交的停止医嘱
			for (int i = 0; i < ExecuteStop.Length; i++)
			{
				ExecuteStopCode = ExecuteStop[i].Split(new char[] { '|', '|' });
				if (ExecuteStopCode.Length != 2) continue;

				PrescribeStopCall = "Delete FROM 门诊_处方临时帐 WHERE 处方编号=? AND 处方序号=?";

				PrescribeStopCmd = new OleDbCommand(PrescribeStopCall, conn);
				PrescribeStopCmd.Parameters.AddWithValue("?", ExecuteStopCode[0]);
				PrescribeStopCmd.Parameters.AddWithValue("?", ExecuteStopCode[1]);

				try
				{
					PrescribeStopCmd.ExecuteNonQuery();
					TotalCountStop++;
				}
				catch { }
			}
			// 先更新已提交的停止医嘱
		}


		/// <summary>
		/// 作废提交（处方）
		/// </summary>
		/// <param name="ExecuteCancel">作废标识</param>
		/// <param name="conn">连接处方数据库</param>
		/// <param name="StoppedDate">当前日期</param>
		/// <param name="StoppedTime">当前时间</param>
		private void CancelRecipeFirst(string[] ExecuteCancel, OleDbConnection conn, string StoppedDate, string StoppedTime)
		{
			// Runs the same delete as StopRecipeFirst; only the counter differs, so outpatient
			// cancellation and stopping both remove the row.
			string[] ExecuteCancelCode;
			OleDbCommand PrescribeCancelCmd;
			string PrescribeCancelCall = "";

			// 再更新已提交的作废医嘱
			for (int i = 0; i < ExecuteCancel.Length; i++)
			{
				ExecuteCancelCode = ExecuteCancel[i].Split(new char[] { '|', '|' });
				if (ExecuteCancelCode.Length != 2) continue;

				PrescribeCancelCall = "Delete FROM 门诊_处方临时帐 WHERE 处方编号=? AND 处方序号=?";

				PrescribeCancelCmd = new OleDbCommand(PrescribeCancelCall, conn);
				PrescribeCancelCmd.Parameters.AddWithValue("?", ExecuteCancelCode[0]);
				PrescribeCancelCmd.Parameters.AddWithValue("?", ExecuteCancelCode[1]);

				try
				{
					PrescribeCancelCmd.ExecuteNonQuery();
					TotalCountCancel++;
				}
				catch { }
			}
			// 再更新已提交的作废医嘱
		}


		/// <summary>
		/// 停嘱提交（医嘱）
		/// </summary>
		/// <param name="ExecuteStop">停止标识</param>
		/// <param name="conn">连接医嘱数据库</param>
		/// <param name="StoppedDate">当前日期</param>
		/// <param name="StoppedTime">当前时间</param>
		private void StopPrescribeFirst(string[] ExecuteStop, OleDbConnection conn, string StoppedDate, string StoppedTime)
		{
			// Returns early on an empty list, so no query or insert is issued.
			if (ExecuteStop.Length == 0) return;


			string dateStop = "";
			string timeStop = "";

			string[] ExecuteStopCode;



			// One row per entry, holding the order number, the stop time text, the third part, and
			// a flag that becomes "1" when the order is already recorded. Entries that do not
			// split into three parts on '|' leave their row null.
			string[,] oldCanceled = new string[ExecuteStop.Length, 4];

			int i;

			DataTable AmendPrescribeStop;
			OleDbCommand AmendPrescribeStopCmd;
			OleDbDataAdapter AmendPrescribeStopDa;

			string AmendPrescribeStopCall;



			// 获得完整的停止医嘱信息
			for (i = 0; i < ExecuteStop.Length; i++)
			{
				ExecuteStopCode = ExecuteStop[i].Split(new char[] { '|', '|' });
				if (ExecuteStopCode.Length == 3)
				{
					oldCanceled[i, 0] = ExecuteStopCode[0];
					oldCanceled[i, 1] = ExecuteStopCode[1];
					oldCanceled[i, 2] = ExecuteStopCode[2];
					oldCanceled[i, 3] = "";	// 此项空代表还不存在SQL语句
				}
			}
			// 获得完整的停止医嘱信息



			// 查询已通过医嘱停止医嘱
			AmendPrescribeStop = new DataTable();
			AmendPrescribeStopCall = "";

			try
			{
				// Reads every order number already in 住院_医嘱废止表 for this patient. A failed query
				// leaves the table empty, which the code below treats as none recorded.
				AmendPrescribeStopCall = "SELECT 医嘱编号 FROM 住院_医嘱废止表 WHERE 住院号=?";

				AmendPrescribeStopCmd = new OleDbCommand(AmendPrescribeStopCall, conn);
				AmendPrescribeStopCmd.Parameters.AddWithValue("?", PatientID);

				AmendPrescribeStopDa = new OleDbDataAdapter();
				AmendPrescribeStopDa.SelectCommand = AmendPrescribeStopCmd;
				AmendPrescribeStopDa.Fill(AmendPrescribeStop);
			}
			catch { }
			// 查询已通过医嘱停止医嘱



			// 开始准备构造最终的SQL将以医嘱作废记录放入医嘱作废表
			AmendPrescribeStopCall = "";

			// When nothing is recorded yet, every entry gets an INSERT, concatenated into one
			// batch with two markers each. This branch has no try, so a failure leaves the method
			// with TotalCountStop already raised.
			if (AmendPrescribeStop.Rows.Count == 0)
			{
				ArrayList stopValues = new ArrayList();

				// 本次查询的医嘱中没有一个已在作废表中
				for (int m = 0; m < ExecuteStop.Length; m++)
				{
					// An entry whose second part is missing or not a date falls back to the
					// submission date and time inside GetStopDateTime.
					GetStopDateTime(oldCanceled[m, 1], StoppedDate, StoppedTime, out dateStop, out timeStop);
					AmendPrescribeStopCall +=
						"INSERT INTO 住院_医嘱废止表 (医嘱编号,住院号,停止日期,停止时间,停嘱医生,提交日期,提交时间,处理标志) VALUES (" +
						"?,?,'" + dateStop + "','" + timeStop + "','" + EntryID + "','" + StoppedDate + "','" + StoppedTime + "',0 );";
					stopValues.Add(oldCanceled[m, 0]);
					stopValues.Add(PatientID);

					TotalCountStop++;
				}

				AmendPrescribeStopCmd = new OleDbCommand(AmendPrescribeStopCall, conn);
				for (int p = 0; p < stopValues.Count; p++)
					AmendPrescribeStopCmd.Parameters.AddWithValue("?", stopValues[p]);
				AmendPrescribeStopCmd.ExecuteNonQuery();
			}
			else
			{
				// Marks entries whose order number already appears in the table, so they are not
				// inserted twice; the comparison uses the trimmed stored value.
				for (int n = 0; n < AmendPrescribeStop.Rows.Count; n++)
					for (int o = 0; o < oldCanceled.GetLength(0); o++)
						if (oldCanceled[o, 0] == AmendPrescribeStop.Rows[n]["医嘱编号"].ToString().Trim()) { oldCanceled[o, 3] = "1"; break; }

				AmendPrescribeStopCall = "";
				ArrayList stopValues = new ArrayList();

				for (int z = 0; z < oldCanceled.GetLength(0); z++)
				{
					if (oldCanceled[z, 3].Trim() == "1") continue;

					GetStopDateTime(oldCanceled[z, 1], StoppedDate, StoppedTime, out dateStop, out timeStop);


					AmendPrescribeStopCall +=
						"INSERT INTO 住院_医嘱废止表 (医嘱编号,住院号,停止日期,停止时间,停嘱医生,提交日期,提交时间,处理标志) VALUES (" +
						"?,?,'" + dateStop + "','" + timeStop + "','" + EntryID + "','" + StoppedDate + "','" + StoppedTime + "',0 );";
					stopValues.Add(oldCanceled[z, 0]);
					stopValues.Add(PatientID);

					TotalCountStop++;
				}

				// On failure, the counter drops by one per statement: two values were added per
				// entry, so 6 values undo 3. When every entry was already recorded, the batch is
				// empty, the command fails, and zero is subtracted.
				try
				{
					AmendPrescribeStopCmd = new OleDbCommand(AmendPrescribeStopCall, conn);
					for (int p = 0; p < stopValues.Count; p++)
						AmendPrescribeStopCmd.Parameters.AddWithValue("?", stopValues[p]);
					AmendPrescribeStopCmd.ExecuteNonQuery();
				}
				catch { TotalCountStop -= stopValues.Count / 2; }
			}
			// 开始准备构造最终的SQL将以医嘱作废记录放入医嘱作废表


			// 最后操作医嘱表SQL在提交方法里面完成
		}

		/// <summary>
		/// 停止日期和时间取停止标识的时间部分，没有时取提交日期和时间
		/// </summary>
		private void GetStopDateTime(string StopTime, string StoppedDate, string StoppedTime, out string dateStop, out string timeStop)
		{
			try
			{
				// Parses the stop text and reformats it like StartDate and StartTime, padding
				// month, day, minute and second. Any parse failure, a null input included, uses
				// the submission date and time.
				dateStop = DateTime.Parse(StopTime.Trim()).ToString("yyyy-M-d");
				timeStop = DateTime.Parse(StopTime.Trim()).ToString("H:mm:ss");

				string[] myDay = dateStop.Split(new char[] { '-', '-' });
				string[] myTime = timeStop.Split(new char[] { ':', ':' });

				dateStop = myDay[0] + (myDay[1].Length == 1 ? "0" + myDay[1] : myDay[1]) + (myDay[2].Length == 1 ? "0" + myDay[2] : myDay[2]);
				timeStop = "";

				if (myTime.Length == 3) timeStop = myTime[0] + (myTime[1].Length == 1 ? "0" + myTime[1] : myTime[1]) + (myTime[2].Length == 1 ? "0" + myTime[2] : myTime[2]);
				else if (myTime.Length == 2) timeStop = myTime[0] + (myTime[1].Length == 1 ? "0" + myTime[1] : myTime[1]) + "00";
				else if (myTime.Length == 1) timeStop = myTime[0] + "0000";
			}
			catch
			{
				dateStop = StoppedDate;
				timeStop = StoppedTime;
			}
		}

		/// <summary>
		/// 作废提交（医嘱）
		/// </summary>
		/// <param name="ExecuteCancel">作废标识</param>
		/// <param name="conn">连接医嘱数据库</param>
		/// <param name="StoppedDate">当前日期</param>
		/// <param name="StoppedTime">当前时间</param>
		private void CancelPrescribeFirst(string[] ExecuteCancel, OleDbConnection conn, string StoppedDate, string StoppedTime)
		{
			// Reuses StopPrescribeFirst, then moves the increase to the cancel counter. With
			// TotalCountStop at 2 and three new records, TotalCountCancel grows by 3 and
			// TotalCountStop returns to 2.
			int stops = TotalCountStop;
			StopPrescribeFirst(ExecuteCancel, conn, StoppedDate, StoppedTime);	// 作废同停嘱记入医嘱废止表
			TotalCountCancel += TotalCountStop - stops;
			TotalCountStop = stops;
		}

		#endregion

		/// <summary>
		/// 上传临床病历
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string UploadClinicRecord(object XmlNodeGlobal,object FormDoqLeiMain)
		{

			// Starts an executable from a subfolder of the application directory, with a fixed XML
			// file name as its argument. It returns at once without waiting or checking the
			// process, and reads neither parameter.
			System.Diagnostics.Process a = new System.Diagnostics.Process();
			a.StartInfo.WorkingDirectory = Application.StartupPath + "\\亿可思";	
			a.StartInfo.Arguments = "接口样例.xml";
			a.StartInfo.FileName = Application.StartupPath + "\\亿可思\\XXZZ.exe";
			a.Start();
	
			return "成功";
		}

		/// <summary>
		/// 上传入出院摘要
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string UploadHospitalBrief(object XmlNodeGlobal,object FormDoqLeiMain)
		{

			// Returns the fixed success text without doing any work.
			return "成功";
		}




		/// <summary>
		/// 上传 血常规 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_血常规(object XmlNodeGlobal,object FormDoqLeiMain)
		{
			// Each Upload_ method creates a new TUploadClinicApply and passes the doctor number
			// from PlugInMedicID and one TFeeItem code. Any exception message is returned as the
			// result text instead of being thrown.
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.血常规;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 彩超B医嘱
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_B超(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.B超;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 全片感绿片1417
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_全片感绿片1417(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.全片感绿片1417;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 大便常规 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_大便常规(object XmlNodeGlobal,object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.大便常规;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 肝功能一号 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_肝功能一号(object XmlNodeGlobal,object FormDoqLeiMain)
		{
			try
			{
				// Uploads five items in sequence. Because old门诊号 and the counter are static, the
				// items for one patient share one 处方编号; when the first item draws a new number,
				// they get 处方序号 1 to 5. If one item throws, earlier ones stay inserted and only
				// the error message is returned.
				string cp = zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功一号_ALP);
				cp += "\n" + zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功一号_丙氨酸氨基转移酶ALT);
				cp += "\n" + zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功一号_总胆红素);
				cp += "\n" + zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功一号_直接胆红素);
				cp += "\n" + zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功一号_门冬氨算基转移酶AST);
				return cp;
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 肝功能二号 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_肝功能二号(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				// Same pattern with four items.
				string cp = zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功二号_前白蛋白PAB透射比浊);
				cp += "\n" + zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功二号_总胆汁酸);
				cp += "\n" + zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功二号_总蛋白TP);
				cp += "\n" + zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功二号_白蛋白Alb);
				return cp;
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 肝功能三号 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_肝功能三号(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				// Same pattern with two items.
				string cp = zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功三号_r谷氨酰转汰酶GGT);
				cp += "\n" + zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.肝功三号_乳酸脱氢酶LDH);
				return cp;
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 凝血三项 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_凝血三项(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				// zgUpload常规 does not catch, so its exceptions become the return text here.
				return zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.凝血三项);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 彩超B腹部彩超
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_彩超B腹部彩超(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				return zgUpload常规(XmlNodeGlobal, FormDoqLeiMain, TBase.TFeeItem.彩超B腹部彩超);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}
		/// <summary>
		/// 上传常规的方法
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <param name="itemCode"></param>
		/// <returns></returns>
		public string zgUpload常规(object XmlNodeGlobal, object FormDoqLeiMain,string itemCode)
		{
			// Shared body of the multi-item uploads. It has no try, and its callers wrap it.
			TUploadClinicApply o = new TUploadClinicApply();
			o.i医生工号 = PlugInMedicID;
			o.i代码 = itemCode;
			return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
		}

		/// <summary>
		/// 上传 尿十联 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_尿十联(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.尿十联;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 电解质 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_电解质(object XmlNodeGlobal,object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.电解质;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 肾功 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_肾功(object XmlNodeGlobal,object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.肾功;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}
		
		/// <summary>
		/// 上传 胃镜
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_胃镜(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.胃镜;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 上传 钾K钠N氯C 化验申请单
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_钾K钠N氯C(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.钾K钠N氯C;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}
		
		/// <summary>
		/// 上传 带电脑的多导联心电图
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Upload_带电脑的多导联心电图(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			try
			{
				TUploadClinicApply o = new TUploadClinicApply();
				o.i医生工号 = PlugInMedicID;
				o.i代码 = TBase.TFeeItem.带电脑的多导联心电图;
				return o.Upload(XmlNodeGlobal, FormDoqLeiMain);
			}
			catch (Exception err)
			{
				return err.Message;
			}
		}

		/// <summary>
		/// 医技增加申请1
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_1(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			// Like the other Require_ and report methods below, returns the fixed success text and
			// reads neither argument.
			return "成功";
		}

		/// <summary>
		/// 医技增加申请2
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_2(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 医技增加申请3
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_3(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 医技增加申请4
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_4(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}
		
		/// <summary>
		/// 医技增加申请5
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_5(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 医技增加申请6
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_6(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 医技增加申请7
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_7(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 医技增加申请8
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_8(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 医技增加申请9
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Require_9(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 血常规 报告
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Blood_Report(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			// Returns the same fixed text without any database or XML access.
			return "成功";
		}
		
		/// <summary>
		/// 脑外 报告
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Report_2(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 眼科 报告
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Report_3(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 放射·会诊申请单 报告
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Report_4(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 门诊放射学
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Report_5(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// CT 报告
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string CT_Report(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 血检 报告
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Report_7(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 生化 报告
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Report_8(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}

		/// <summary>
		/// 病理 报告
		/// </summary>
		/// <param name="XmlNodeGlobal"></param>
		/// <param name="FormDoqLeiMain"></param>
		/// <returns></returns>
		public string Report_9(object XmlNodeGlobal, object FormDoqLeiMain)
		{
			return "成功";
		}
	}
}
