using System;
using System.Windows.Forms;
using TORVAVIK.Win.Controls;

namespace TORVAVIK.Example
{
	// A window with a CircleGraph drawn from two areas.
	static class Program
	{
		[STAThread]
		static void Main()
		{
			Form form = new Form { Text = "CircleGraph", ClientSize = new System.Drawing.Size(300, 220) };
			CircleGraph graph = new CircleGraph { Left = 10, Top = 10, Width = 280, Height = 200 };
			form.Controls.Add(graph);
			graph.DrawCircleGraph("出勤", 18, CircleGraph.AreaStyle.AreaColors.Blue,
				"休日", 6, CircleGraph.AreaStyle.AreaColors.Orange);
			Application.Run(form);
		}
	}
}
