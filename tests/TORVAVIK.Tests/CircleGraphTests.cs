using System.Drawing;
using System.Linq;
using TORVAVIK.Win.Controls;
using Xunit;

namespace TORVAVIK.Tests
{
	public class CircleGraphTests
	{
		[Fact]
		public void PieIsSplitByCount_AndHasNoSliceWhenEveryCountIsZero()
		{
			using (CircleGraph graph = new CircleGraph { Width = 280, Height = 200 })
			using (Bitmap bitmap = new Bitmap(280, 200))
			{
				Rectangle bounds = new Rectangle(0, 0, 280, 200);
				// Counts 3 and 1 from twelve o'clock: the first area takes the right, bottom and left of
				// the pie (10, 10, 260 x 108), the second its upper left quarter.
				graph.DrawCircleGraph("a", 3, CircleGraph.AreaStyle.AreaColors.Blue, "b", 1, CircleGraph.AreaStyle.AreaColors.Orange);
				graph.DrawToBitmap(bitmap, bounds);
				Assert.Equal(Color.Blue.ToArgb(), bitmap.GetPixel(200, 64).ToArgb());
				Assert.Equal(Color.Orange.ToArgb(), bitmap.GetPixel(100, 40).ToArgb());

				// Above the legend (y 148) only the background is left.
				graph.DrawCircleGraph("a", 0, CircleGraph.AreaStyle.AreaColors.Blue, "b", 0, CircleGraph.AreaStyle.AreaColors.Orange);
				graph.DrawToBitmap(bitmap, bounds);
				int background = bitmap.GetPixel(0, 0).ToArgb();
				Assert.All(Enumerable.Range(0, 280 * 148).Where(p => p % 7 == 0),
					p => Assert.Equal(background, bitmap.GetPixel(p % 280, p / 280).ToArgb()));
			}
		}
	}
}
