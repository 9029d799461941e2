/*
 * A modal dialog that loads a patient's orders for a date range from an Oracle table, lists the
 * top-level rows with checkboxes, and turns the checked rows into an ACTION XML node. The caller
 * sets 住院号 and the date range. On Load, DoUpData runs UpdateData on a pool thread, and Callback
 * turns the controls back on when the query ends. Loaded rows stay in dataTable, and each list
 * item's Tag points at its row, which GetActionNode reads to build the XML. Checking one item also
 * checks the rest of its group and clears every other item.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml;
using System.Data;
using System.Data.OracleClient;

namespace PlugIn
{
	public class FormSelect : System.Windows.Forms.Form
	{
		private System.Windows.Forms.ColumnHeader columnHeader2;
		private System.Windows.Forms.ColumnHeader columnHeader3;
		private System.Windows.Forms.ColumnHeader columnHeader4;
		private System.Windows.Forms.ColumnHeader columnHeader5;
		private System.Windows.Forms.Button button1;
		private System.Windows.Forms.Button button2;
		public System.Windows.Forms.ListView listViewSelect;
		public System.Xml.XmlNode globalNode;
		private System.Windows.Forms.DateTimePicker dateTimePicker1;
		private System.Windows.Forms.ProgressBar progressBar1;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Timer timer1;
		private System.Windows.Forms.DateTimePicker dateTimePicker2;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Button button3;
		/// <summary>
		/// 必需的设计器变量。
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Connection string read from the "HIS" app setting. UpdateData opens a new connection
		/// with it on each query.
		/// </summary>
		readonly string connString=System.Configuration.ConfigurationManager.AppSettings["HIS"];
		/// <summary>
		/// Bound as the patientNo parameter of the query. It is empty until 住院号 is set.
		/// </summary>
		string zhuyuanId="";
		/// <summary>
		/// The date range last loaded. button3_Click compares against it so that pressing query
		/// again with the same dates does nothing.
		/// </summary>
		DateTime oldTimeStart=System.DateTime.Now;
		DateTime oldTimeEnd=System.DateTime.Now;

		/// <summary>
		/// Reused by every query: UpdateData clears it and refills it. List item Tags hold its
		/// rows, so GetActionNode depends on what it holds now.
		/// </summary>
		DataTable dataTable=new DataTable();
		/// <summary>
		/// Re-entry guard for listViewSelect_ItemCheck. Setting Checked inside the handler raises
		/// ItemCheck again.
		/// </summary>
		bool dealCheck=true;

		public FormSelect(System.Xml.XmlNode globalNode)
		{
			//
			// Windows 窗体设计器支持所必需的
			//
			InitializeComponent();
			this.globalNode=globalNode;
		}

		/// <summary>
		/// 清理所有正在使用的资源。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

	
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.listViewSelect = new System.Windows.Forms.ListView();
			this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
			this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
			this.button1 = new System.Windows.Forms.Button();
			this.button2 = new System.Windows.Forms.Button();
			this.dateTimePicker1 = new System.Windows.Forms.DateTimePicker();
			this.progressBar1 = new System.Windows.Forms.ProgressBar();
			this.label1 = new System.Windows.Forms.Label();
			this.timer1 = new System.Windows.Forms.Timer(this.components);
			this.dateTimePicker2 = new System.Windows.Forms.DateTimePicker();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.button3 = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// listViewSelect
			// 
			this.listViewSelect.CheckBoxes = true;
			this.listViewSelect.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
																							  this.columnHeader2,
																							  this.columnHeader3,
																							  this.columnHeader4,
																							  this.columnHeader5});
			this.listViewSelect.Dock = System.Windows.Forms.DockStyle.Top;
			this.listViewSelect.FullRowSelect = true;
			this.listViewSelect.Location = new System.Drawing.Point(1, 1);
			this.listViewSelect.MultiSelect = false;
			this.listViewSelect.Name = "listViewSelect";
			this.listViewSelect.Size = new System.Drawing.Size(568, 271);
			this.listViewSelect.TabIndex = 0;
			this.listViewSelect.View = System.Windows.Forms.View.Details;
			this.listViewSelect.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.listViewSelect_ItemCheck);
			// 
			// columnHeader2
			// 
			this.columnHeader2.Text = "医嘱组号";
			this.columnHeader2.Width = 122;
			// 
			// columnHeader3
			// 
			this.columnHeader3.Text = "日期";
			this.columnHeader3.Width = 140;
			// 
			// columnHeader4
			// 
			this.columnHeader4.Text = "医嘱医师";
			this.columnHeader4.Width = 96;
			// 
			// columnHeader5
			// 
			this.columnHeader5.Text = "项目";
			this.columnHeader5.Width = 205;
			// 
			// button1
			// 
			this.button1.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.button1.Location = new System.Drawing.Point(400, 312);
			this.button1.Name = "button1";
			this.button1.Size = new System.Drawing.Size(72, 23);
			this.button1.TabIndex = 1;
			this.button1.Text = "插入(&A)";
			// 
			// button2
			// 
			this.button2.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.button2.Location = new System.Drawing.Point(488, 312);
			this.button2.Name = "button2";
			this.button2.Size = new System.Drawing.Size(72, 23);
			this.button2.TabIndex = 2;
			this.button2.Text = "取消(&C)";
			// 
			// dateTimePicker1
			// 
			this.dateTimePicker1.Location = new System.Drawing.Point(64, 280);
			this.dateTimePicker1.Name = "dateTimePicker1";
			this.dateTimePicker1.Size = new System.Drawing.Size(120, 21);
			this.dateTimePicker1.TabIndex = 4;
			// 
			// progressBar1
			// 
			this.progressBar1.Location = new System.Drawing.Point(312, 280);
			this.progressBar1.Name = "progressBar1";
			this.progressBar1.Size = new System.Drawing.Size(248, 23);
			this.progressBar1.TabIndex = 5;
			this.progressBar1.Visible = false;
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(192, 280);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(112, 23);
			this.label1.TabIndex = 6;
			this.label1.Text = "正在查询，请稍候";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.label1.Visible = false;
			// 
			// timer1
			// 
			this.timer1.Interval = 1000;
			this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
			// 
			// dateTimePicker2
			// 
			this.dateTimePicker2.Location = new System.Drawing.Point(64, 312);
			this.dateTimePicker2.Name = "dateTimePicker2";
			this.dateTimePicker2.Size = new System.Drawing.Size(120, 21);
			this.dateTimePicker2.TabIndex = 7;
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(8, 280);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(56, 23);
			this.label2.TabIndex = 8;
			this.label2.Text = "开始时间";
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(8, 312);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(56, 23);
			this.label3.TabIndex = 9;
			this.label3.Text = "结束时间";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// button3
			// 
			this.button3.Location = new System.Drawing.Point(312, 312);
			this.button3.Name = "button3";
			this.button3.Size = new System.Drawing.Size(72, 23);
			this.button3.TabIndex = 10;
			this.button3.Text = "查询(&Q)";
			this.button3.Click += new System.EventHandler(this.button3_Click);
			// 
			// FormSelect
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(6, 14);
			this.ClientSize = new System.Drawing.Size(570, 343);
			this.Controls.Add(this.button3);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.dateTimePicker2);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.progressBar1);
			this.Controls.Add(this.dateTimePicker1);
			this.Controls.Add(this.button2);
			this.Controls.Add(this.button1);
			this.Controls.Add(this.listViewSelect);
			this.DockPadding.All = 1;
			this.Font = new System.Drawing.Font("Verdana", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "FormSelect";
			this.Text = "外部医嘱";
			this.Load += new System.EventHandler(this.FormSelect_Load);
			this.ResumeLayout(false);

		}

		
		/// <summary>
		/// This is called through DoUpData's BeginInvoke, not on the thread that shows the form, so
		/// the list is changed on its own thread. If the query fails, the list stays empty.
		/// </summary>
		public void UpdateData()
		{
			// On the pool thread this call is true, so the clear is marshalled to the list's
			// thread.
			if(listViewSelect.InvokeRequired) listViewSelect.Invoke(new MethodInvoker(listViewSelect.Items.Clear));
			else listViewSelect.Items.Clear();
			dataTable.Clear();

			string sqlstr="";

			try
			{
				sqlstr="select * from ipmomdod where PATIENT_NO=:patientNo"+
					" and to_char(MO_DATE,'YYYY-MM-DD')>='"+this.dateTimePicker1.Value.ToString("yyyy-MM-dd")+
					"' and to_char(MO_DATE,'YYYY-MM-DD')<='"+this.dateTimePicker2.Value.ToString("yyyy-MM-dd")+
					"' order by COMB_NO,MO_ORDER";
				OracleConnection theConn=new OracleConnection(connString);

				OracleCommand theCmd=new OracleCommand(sqlstr,theConn);
				// The patient number is passed as a bind parameter. The two dates are put into the
				// SQL text as yyyy-MM-dd strings and compared against MO_DATE formatted the same
				// way, so the whole end day is included.
				theCmd.Parameters.Add(new OracleParameter("patientNo",this.zhuyuanId ?? string.Empty));
				OracleDataAdapter thaAdapter=new OracleDataAdapter(theCmd);

				theConn.Open();
				thaAdapter.Fill(dataTable);
				theConn.Close();
			}
			catch(Exception mye)
			{
				// The method returns before the fill step, so the list stays empty after the clear
				// above.
				MessageBox.Show(mye.Source+":"+mye.ToString());
				return;
			}
			// Runs on the UI thread. Invoke waits until it finishes, so Callback only runs once
			// the list is filled.
			MethodInvoker fill=delegate
			{
				for(int i=0;i < dataTable.Rows.Count;i++)					
				{
					// Rows with SUBTBL_FLAG "1" are kept in dataTable but never shown, so they
					// can't be checked or exported.
					if(dataTable.Rows[i]["SUBTBL_FLAG"].ToString().Trim() != "1")
					{
						ListViewItem item=new ListViewItem(new string[]{dataTable.Rows[i]["COMB_NO"].ToString(),dataTable.Rows[i]["MO_DATE"].ToString(),dataTable.Rows[i]["DOC_NAME"].ToString(),dataTable.Rows[i]["ITEM_NAME"].ToString()});
						item.Tag=dataTable.Rows[i];
						listViewSelect.Items.Add(item);
					}
				}
			};
			if(listViewSelect.InvokeRequired) listViewSelect.Invoke(fill);
			else fill();
		}

		public string 住院号
		{
			set
			{zhuyuanId=value;}
			get
			{return this.zhuyuanId;}
		}

		/// <summary>
		/// Setting the start or end time also records it as already loaded. Until the user changes
		/// a picker, the query button won't reload.
		/// </summary>
		public DateTime StartTime
		{
			set
			{
				oldTimeStart=value;
				this.dateTimePicker1.Value=value;
			}
			get
			{return this.dateTimePicker1.Value;}
		}
		public DateTime EndTime
		{
			set
			{
				oldTimeEnd=value;
				this.dateTimePicker2.Value=value;
			}
			get
			{return this.dateTimePicker2.Value;}
		}
		public XmlNode GetActionNode()
		{
			// Returns null when nothing is checked. Otherwise it returns the ACTION element.
			if(listViewSelect.CheckedItems.Count <= 0) return null;
			
			// One fragment is reused as a parser: each InnerXml assignment parses a fresh template
			// into it. AppendChild then moves the parsed node under the ACTION node.
			XmlDocumentFragment df=globalNode.OwnerDocument.CreateDocumentFragment();
			df.InnerXml="<ACTION AccessID=\"\" RecipeType=\"\" GenTime=\"\" CancelName=\"\" CancelTime=\"\" CancelUMID=\"\"><SIGNATURE/></ACTION>";
			XmlNode node=df.FirstChild;
			node.Attributes["RecipeType"].Value="Prescribe";
			XmlNode nodeSignature=node.FirstChild;
			ArrayList combNoArray=new ArrayList();
			ListViewItem item;
			DataRow ro;
			DateTime dt;
			for(int i=0;i<listViewSelect.CheckedItems.Count;i++)
			{
				item=listViewSelect.CheckedItems[i];
				ro=(DataRow)item.Tag;
				// Parses the date text shown in the list. GenTime is taken from the first checked
				// item only.
				dt=DateTime.Parse(item.SubItems[1].Text);
				if(node.Attributes["GenTime"].Value=="") node.Attributes["GenTime"].Value=dt.ToShortDateString()+" "+dt.ToShortTimeString();
				// The signature is filled once, from the first checked item: one SIGNER with that
				// doctor and date, then four empty SIGNERs, five in total.
				if(nodeSignature.ChildNodes.Count <= 0)
				{
					nodeSignature.InnerXml="<SIGNER><SignerName>"+item.SubItems[2].Text+"</SignerName><SignTime>"+dt.ToShortDateString()+"</SignTime><SignerUMID>"+ro["DOC_CODE"].ToString()+"</SignerUMID></SIGNER>";
					for(int j=0;j<4;j++)nodeSignature.InnerXml+="<SIGNER><SignerName/><SignTime/><SignerUMID/></SIGNER>";
				}
				//药品类
				if(ro["ITEM_TYPE"].ToString()=="2")
				{
					// Each checked row with ITEM_TYPE "2" becomes its own NAMED element. Columns
					// that are DBNull leave their element empty.
					df.InnerXml="<NAMED Name=\"\" TotalDosage=\"\" TotalDosageUnit=\"\" AssemblyCount=\"\" AssemblyPack=\"\" SingleDosage=\"\" SingleDosageUnit=\"\" Usage=\"\" Frequency=\"\" LastTime=\"\" LastTimeUnit=\"\" ExecuteTime=\"\" Executor=\"\" StopDoctor=\"\" StopTime=\"\" StopUMID=\"\" CancelDoctor=\"\" CancelTime=\"\" CancelUMID=\"\"><Mark/><MarkTime/><MarkTimeUnit/><Advert/><Result/><Name></Name><Office/><Manufacturer/><Location/><Code></Code></NAMED>";
					XmlNode nodeNamed=df.FirstChild;
					// For the two TYPE_NAME values listed, Frequency is set to ".".
					if(ro["TYPE_NAME"].GetType()!=typeof(System.DBNull))
						if(ro["TYPE_NAME"].ToString()=="临时医嘱" || ro["TYPE_NAME"].ToString()=="嘱托临嘱")nodeNamed.Attributes["Frequency"].Value=".";
					if(ro["ITEM_NAME"].GetType()!=typeof(System.DBNull))nodeNamed.SelectSingleNode("Name").InnerText=ro["ITEM_NAME"].ToString();
					if(ro["EXEC_DPNM"].GetType()!=typeof(System.DBNull))nodeNamed.SelectSingleNode("Office").InnerText=ro["EXEC_DPNM"].ToString();
					if(ro["ITEM_CODE"].GetType()!=typeof(System.DBNull))nodeNamed.SelectSingleNode("Code").InnerText=ro["ITEM_CODE"].ToString();
					//添加项目
					node.AppendChild(nodeNamed);
				}
				//项目类
				if(ro["ITEM_TYPE"].ToString()=="1")
				{
					//如果组号重复则不增加组号数据
					XmlNode nodeItem=null;
					// Each distinct COMB_NO gets one ITEM. A row whose COMB_NO is DBNull is never
					// recorded, so each such row starts a new ITEM.
					if(!combNoArray.Contains(ro["COMB_NO"].ToString()))
					{
						//增加组号数据
						df.InnerXml="<ITEM Name=\"\" TotalDosage=\"\" TotalDosageUnit=\"\" AssemblyCount=\"\" AssemblyPack=\"\" SingleDosage=\"\" SingleDosageUnit=\"\" Usage=\"\" Frequency=\"\" LastTime=\"\" LastTimeUnit=\"\" ExecuteTime=\"\" Executor=\"\" StopDoctor=\"\" StopTime=\"\" StopUMID=\"\" CancelDoctor=\"\" CancelTime=\"\" CancelUMID=\"\"></ITEM>";
						nodeItem=df.FirstChild;
						if(ro["USE_NAME"].GetType()!=typeof(System.DBNull)) nodeItem.Attributes["Usage"].Value=ro["USE_NAME"].ToString();
						if(ro["DFQ_CEXP"].GetType()!=typeof(System.DBNull)) nodeItem.Attributes["Frequency"].Value=ro["DFQ_CEXP"].ToString();
						if(ro["USE_DAYS"].GetType()!=typeof(System.DBNull)) nodeItem.Attributes["LastTime"].Value=ro["USE_DAYS"].ToString();
						nodeItem.Attributes["LastTimeUnit"].Value="天";
						if(ro["EXECUTE_DATE"].GetType()!=typeof(System.DBNull)) nodeItem.Attributes["ExecuteTime"].Value=ro["EXECUTE_DATE"].ToString();
						if(ro["DC_DOCNM"].GetType()!=typeof(System.DBNull)) nodeItem.Attributes["StopDoctor"].Value=ro["DC_DOCNM"].ToString();
						if(ro["DC_DATE"].GetType()!=typeof(System.DBNull)) nodeItem.Attributes["StopTime"].Value=ro["DC_DATE"].ToString();
						if(ro["TYPE_NAME"].GetType()!=typeof(System.DBNull))
							if(ro["TYPE_NAME"].ToString()=="临时医嘱" || ro["TYPE_NAME"].ToString()=="嘱托临嘱")nodeItem.Attributes["Frequency"].Value=".";
							
						//append to recipe node
						node.AppendChild(nodeItem);

						//store the comb_no
						if(ro["COMB_NO"].GetType()!=typeof(System.DBNull))combNoArray.Add(ro["COMB_NO"].ToString());
					}
					// This takes the last ITEM as the group's ITEM. That holds only while rows of
					// one group arrive together, which the query's "order by COMB_NO" keeps true.
					nodeItem=node.SelectSingleNode("ITEM[last()]");
					// Every ITEM_TYPE "1" row adds one SUBITEM to the current group ITEM, so a
					// group of three checked rows gives one ITEM with three SUBITEMs.
					nodeItem.InnerXml+="<SUBITEM><Mark/><MarkTime/><MarkTimeUnit/><Advert/><Result/><Name></Name><PackDosage/><PackUnit/><OneDosage></OneDosage><OneDosageUnit></OneDosageUnit><Office/><Manufacturer/><Location/><Code></Code></SUBITEM>";
					XmlNode nodeSubItem=nodeItem.ChildNodes[nodeItem.ChildNodes.Count-1];
					if(ro["ITEM_NAME"].GetType()!=typeof(System.DBNull))nodeSubItem.SelectSingleNode("Name").InnerText=ro["ITEM_NAME"].ToString();
					if(ro["ITEM_CODE"].GetType()!=typeof(System.DBNull))nodeSubItem.SelectSingleNode("Code").InnerText=ro["ITEM_CODE"].ToString();
					if(ro["BASE_DOSE"].GetType()!=typeof(System.DBNull)) nodeSubItem.SelectSingleNode("PackDosage").InnerText=ro["BASE_DOSE"].ToString();
					if(ro["DOSE_UNIT"].GetType()!=typeof(System.DBNull)) nodeSubItem.SelectSingleNode("PackUnit").InnerText=ro["DOSE_UNIT"].ToString();
					// OneDosage is the dose per base unit. For example, DOSE_ONCE 250 and
					// BASE_DOSE 500 give 0.5.
					if(ro["DOSE_ONCE"].GetType()!=typeof(System.DBNull) && ro["BASE_DOSE"].GetType()!=typeof(System.DBNull)) nodeSubItem.SelectSingleNode("OneDosage").InnerText=Convert.ToString(float.Parse(ro["DOSE_ONCE"].ToString())/float.Parse(ro["BASE_DOSE"].ToString()));
					if(ro["MIN_UNIT"].GetType()!=typeof(System.DBNull)) nodeSubItem.SelectSingleNode("OneDosageUnit").InnerText=ro["MIN_UNIT"].ToString();
					
				}	
		
			}
			XmlDocument docYuanshi;
			docYuanshi=new XmlDocument();
			// The whole ACTION node is also written with a gb2312 declaration to ttt.xml in the
			// temp folder, overwriting that file on each call.
			docYuanshi.AppendChild(docYuanshi.CreateXmlDeclaration("1.0","gb2312",null));
			docYuanshi.InnerXml+=node.OuterXml;
			docYuanshi.Save(System.IO.Path.Combine(System.IO.Path.GetTempPath(),"ttt.xml"));
			return node;
		}

		private void listViewSelect_ItemCheck(object sender, System.Windows.Forms.ItemCheckEventArgs e)
		{
			// Without this guard, each Checked assignment below would call the handler again.
			if(!dealCheck)return;
			dealCheck = false;

			// The first column holds COMB_NO. For items A, A, B, checking the first A checks the
			// second A and unchecks B. An empty group number checks only the clicked item.
			string theLabel=listViewSelect.Items[e.Index].SubItems[0].Text;
			for(int i=0;i<listViewSelect.Items.Count;i++)
				if(i!=e.Index)
				{
					listViewSelect.Items[i].Checked=false;
					if(theLabel!="" && listViewSelect.Items[i].SubItems[0].Text==theLabel) listViewSelect.Items[i].Checked=
						e.NewValue==CheckState.Checked;
				}
			dealCheck=true;
		}

		private void FormSelect_Load(object sender, System.EventArgs e)
		{
			DoUpData();
		}

		private void timer1_Tick(object sender, System.EventArgs e)
		{
			// The value climbs by Step once a second and wraps at 100. With the default Step of
			// 10, one cycle takes about ten seconds.
			if(this.progressBar1.Value >= 100) this.progressBar1.Value=0;
			else this.progressBar1.Value+=this.progressBar1.Step;			
		}
		private delegate void UpDateDelegate();
		/// <summary>
		/// Disables the pickers and the insert and query buttons so a second query can't start
		/// while one runs. UpdateData then runs on a pool thread through the delegate's
		/// BeginInvoke.
		/// </summary>
		private void DoUpData()
		{
			UpDateDelegate dele =new UpDateDelegate(UpdateData);
			AsyncCallback callback=new AsyncCallback(Callback);

			this.label1.Visible=true;
			this.dateTimePicker1.Enabled=false;
			this.dateTimePicker2.Enabled=false;
			this.progressBar1.Value=0;
			this.progressBar1.Visible=true;
			this.timer1.Enabled=true;
			this.button1.Enabled=false;
			this.button3.Enabled=false;
			dele.BeginInvoke(callback,null);
		}

		private void Callback(IAsyncResult ia)
		{
			// The async callback arrives on a pool thread, so it re-posts itself to the form's
			// thread with the same result before touching any controls.
			if(label1.InvokeRequired) { label1.BeginInvoke(new AsyncCallback(Callback),new object[]{ia}); return; }
			this.label1.Visible=false;
			this.progressBar1.Visible=false;
			this.dateTimePicker1.Enabled=true;
			this.dateTimePicker2.Enabled=true;
			this.button1.Enabled=true;
			this.button3.Enabled=true;
			this.timer1.Enabled=false;
		}

		private void button3_Click(object sender, System.EventArgs e)
		{
			if(oldTimeStart!=this.dateTimePicker1.Value || oldTimeEnd!=this.dateTimePicker2.Value)
			{
				// A start date after the end date is ignored, and the recorded range is left as it
				// was.
				if(dateTimePicker1.Value>dateTimePicker2.Value)return;

				DoUpData();
				// The range is recorded as soon as the query starts, without waiting for it to
				// finish.
				oldTimeStart=this.dateTimePicker1.Value;
				oldTimeEnd=this.dateTimePicker2.Value;
			}
		}
	}
}
