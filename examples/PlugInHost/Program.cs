// Example host: does a doctors' workstation's part for the plug-in (src/PlugIn) and prints what it returns.
//   submit ACTION.xml HISIDs DRUGSTORE [stop=ID]... [cancel=ID]...   PrescribeSubmit, then the updated XML
//   upload ITEM GLOBAL.xml MEDICID                                    Upload_ITEM (e.g. 血常规, 肝功能三号)
//   duration                                                          updatePrescribeDurationProperty
//   record                                                            UploadClinicRecord
//   select GLOBAL.xml 住院号 FROM TO [ROW]                            FormSelect: checks ROW, clicks 插入, GetActionNode
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using System.Xml;
using PlugIn;

static class Program
{
	[STAThread]
	static void Main(string[] args)
	{
		// The workstations' Windows show short dates as yyyy-M-d.
		CultureInfo culture = (CultureInfo)CultureInfo.GetCultureInfo("zh-CN").Clone();
		culture.DateTimeFormat.ShortDatePattern = "yyyy-M-d";
		Thread.CurrentThread.CurrentCulture = CultureInfo.DefaultThreadCurrentCulture = culture;

		ClassPlugIn plugIn = new ClassPlugIn();
		switch (args[0])
		{
			case "submit":
				XmlDocument action = Load(args[1]);
				List<string> stopped = new List<string>(), cancelled = new List<string>();
				for (int i = 4; i < args.Length; i++)
					(args[i].StartsWith("stop=") ? stopped : cancelled).Add(args[i].Substring(args[i].IndexOf('=') + 1));
				Console.WriteLine(plugIn.PrescribeSubmit(args[2], action.DocumentElement, stopped.ToArray(), cancelled.ToArray(), args[3]));
				action.Save(Console.Out);
				Console.WriteLine();
				break;
			case "upload":
				plugIn.PlugInMedicID = args[3];
				Console.WriteLine(typeof(ClassPlugIn).GetMethod("Upload_" + args[1]).Invoke(plugIn, new object[] { Load(args[2]).DocumentElement, null }));
				break;
			case "duration":
				plugIn.updatePrescribeDurationProperty();
				Console.WriteLine("updatePrescribeDurationProperty: done");
				break;
			case "record":
				Console.WriteLine(plugIn.UploadClinicRecord(null, null));
				break;
			case "select":
				FormSelect form = new FormSelect(Load(args[1]).DocumentElement);
				form.住院号 = args[2];
				form.StartTime = DateTime.Parse(args[3]);
				form.EndTime = DateTime.Parse(args[4]);
				Button insert = (Button)form.Controls["button1"];
				System.Windows.Forms.Timer wait = new System.Windows.Forms.Timer();
				wait.Interval = 200;
				wait.Tick += delegate
				{
					if (!insert.Enabled) return;	// the query still runs
					wait.Stop();
					foreach (ListViewItem item in form.listViewSelect.Items)
						Console.WriteLine(string.Join(" | ", new string[] { item.SubItems[0].Text, item.SubItems[1].Text, item.SubItems[2].Text, item.SubItems[3].Text }));
					int row = args.Length > 5 ? int.Parse(args[5]) : 0;
					if (row < form.listViewSelect.Items.Count) form.listViewSelect.Items[row].Checked = true;
					insert.PerformClick();
				};
				form.Shown += delegate { wait.Start(); };
				form.ShowDialog();
				XmlNode node = form.GetActionNode();
				if (node == null) { Console.WriteLine("(nothing checked)"); break; }
				XmlDocument shown = new XmlDocument();
				shown.AppendChild(shown.ImportNode(node, true));
				shown.Save(Console.Out);
				Console.WriteLine();
				break;
		}
	}

	static XmlDocument Load(string path)
	{
		XmlDocument doc = new XmlDocument();
		doc.Load(path);
		return doc;
	}
}
