using System;
using System.Windows.Forms;
using Xunit;
public class Probe
{
	[Fact]
	public void Where()
	{
		Console.WriteLine("STARTUP " + Application.StartupPath + " CWD " + Environment.CurrentDirectory + " IOMAP " + Environment.GetEnvironmentVariable("MONO_IOMAP") + " " + System.Threading.Thread.CurrentThread.CurrentCulture.Name);
		var f = new PlugIn.FormSelect(new System.Xml.XmlDocument().CreateElement("GLOBAL"));
		f.住院号 = "Z0001"; f.StartTime = new DateTime(2024,5,1); f.EndTime = new DateTime(2024,5,31);
		f.UpdateData();
		Console.WriteLine("ITEMS " + f.listViewSelect.Items.Count);
		f.listViewSelect.Items[1].Checked = true;
		Console.WriteLine("CHECKED " + f.listViewSelect.CheckedItems.Count + " " + f.listViewSelect.Items[2].Checked);
		Assert.True(false, "STARTUP " + Application.StartupPath);
	}
}
