/*
 * Paints a pie chart with a raised, three-dimensional look inside a PictureBox. Darker copies of
 * the slices are stacked downward to give the disc a 20-pixel side, the lighter slices are drawn
 * on top, and a white legend strip sits below the disc. Each slice is an AreaStyle holding a
 * label, a count and a top/shadow colour pair, and its sweep is its count's share of the total.
 * Callers either set AreaStyles and StartAngle and then repaint, or call DrawCircleGraph or
 * ClearCircleGraph, which replace the array and refresh in one step.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace TORVAVIK.Win.Controls
{
    [System.Drawing.ToolboxBitmapAttribute(typeof(CircleGraph), "_TORVAVIK.bmp")]
    public class CircleGraph : PictureBox
    {
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Slices in drawing order; null means the paint handler draws nothing. The array is held
        /// by reference, so edits to it or to its elements appear only after the next repaint.
        /// </summary>
        private AreaStyle[] areaStyles;

        /// <summary>
        /// Degrees at which the first slice begins. GDI+ measures angles clockwise from the
        /// positive x-axis, so the default of -90 starts the first slice at the top of the disc.
        /// </summary>
        private float startAngle = -90;

        /// <summary>
        /// Releases the designer container before the base PictureBox cleanup. components is
        /// non-null only after InitializeComponent has run.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
        }

        /// <summary>
        /// Setting this does not repaint; call Refresh or Invalidate afterwards, as DrawCircleGraph
        /// does.
        /// </summary>
        public AreaStyle[] AreaStyles
        {
            get
            {
                return areaStyles;
            }
            set
            {
                areaStyles = value;
            }
        }

        /// <summary>
        /// Also takes effect only on the next paint.
        /// </summary>
        public float StartAngle
        {
            get
            {
                return startAngle;
            }
            set
            {
                startAngle = value;
            }
        }

        /// <summary>
        /// InitializeComponent runs first so that components exists for Dispose. The resize and
        /// paint handlers are attached here as anonymous delegates.
        /// </summary>
        public CircleGraph()
        {
            //
            // Windowsフォーム デザイナ サポートに必要です。
            //
            InitializeComponent();

            //リサイズ
            this.Resize += delegate(object sender, EventArgs e)
            {
                // Every layout size is computed from Width during painting, so any size change has
                // to redraw the whole chart.
                this.Refresh();
            };

            //描画
            this.Paint += delegate(object sender, PaintEventArgs e)
            {
                // With no styles nothing is drawn here, and only what PictureBox paints itself
                // remains.
                if (areaStyles != null)
                {
                    Graphics graph = e.Graphics;
                    int arCount = areaStyles.Length;
                    int countAll = 0;
                    // Example for Width 210: the disc is 190 wide and 200*2/5 = 80 high, drawn at
                    // x 10, y 10. Its shadow reaches y 30+80 = 110, and the legend strip starts at
                    // 80+40 = 120 and is 25 high. Both disc dimensions come from Width alone, so
                    // Height does not scale the chart.
                    int width = this.Width - 20;
                    int height = (this.Width - 10) * 2 / 5;
                    int point1Y = 10;
                    int point2Y = height + 40;
                    int point3X = 10;
                    float fromAngle = 0;
                    float angle = 0;

                    //白い部分
                    graph.FillRectangle(Brushes.White, 10, point2Y, width, 25);
                    graph.DrawRectangle(Pens.Black, 10, point2Y, width, 25);
                    // Insets the legend entries 5 pixels inside the strip's border on the top and
                    // left.
                    point2Y += 5;
                    point3X += 5;

                    //凡例
                    for (int i = 0; i < arCount; i++)
                    {
                        // The total is summed during the legend pass, so the legend is still drawn
                        // when every count is zero.
                        countAll += areaStyles[i].Count;
                        using (SolidBrush brush = new SolidBrush(areaStyles[i].TopColor))
                            graph.FillRectangle(brush, point3X, point2Y, 15, 15);
                        using (Pen pen = new Pen(areaStyles[i].ShadowColor))
                            graph.DrawRectangle(pen, point3X, point2Y, 15, 15);
                        using (System.Drawing.Font font = new System.Drawing.Font("ＭＳ ゴシック", 9))
                            graph.DrawString(areaStyles[i].Text, font, Brushes.Black, point3X + 17, point2Y + 3);
                        // Advances past the 15-pixel swatch and the gap, plus an estimated 12
                        // pixels per character. For example, Text "abc" moves the next entry 30+36
                        // = 66 pixels to the right.
                        point3X += 30 + areaStyles[i].Text.Length * 12;
                    }
                    // With every count zero there is no share to draw: 0 / 0 would give NaN angles.
                    if (countAll == 0)
                        return;

                    //シャドウ
                    for (int shadow = 0; shadow < 20; shadow++)
                    {
                        // Each of the 20 passes redraws the full ring of shadow slices one pixel
                        // higher, from y 30 up to y 11. Together they fill in the side of the disc
                        // beneath the top face at y 10.
                        fromAngle = startAngle;
                        angle = 0;
                        for (int i = 0; i < arCount; i++)
                        {
                            // Double arithmetic avoids integer truncation: counts 3 and 1 give
                            // 360*3/4 = 270 and 90 degrees. Adding each sweep to fromAngle makes
                            // the next slice begin where the previous one ended.
                            angle = (float)(360d * areaStyles[i].Count / countAll);
                            using (SolidBrush brush = new SolidBrush(areaStyles[i].ShadowColor))
                                graph.FillPie(brush, 10, point1Y + 20 - shadow, width, height, fromAngle, angle);
                            fromAngle += angle;
                        }
                    }

                    //本体
                    fromAngle = startAngle;
                    angle = 0;
                    // The top face is painted last so that it covers the upper edges of the shadow
                    // passes. It uses the same angles as the shadow, so the slices line up.
                    for (int i = 0; i < arCount; i++)
                    {
                        angle = (float)(360d * areaStyles[i].Count / countAll);
                        using (SolidBrush brush = new SolidBrush(areaStyles[i].TopColor))
                            graph.FillPie(brush, 10, point1Y, width, height, fromAngle, angle);
                        fromAngle += angle;
                    }
                }
            };
        }

        //表示
        public int DrawCircleGraph(String text1, int count1, AreaStyle.AreaColors areaColor1,
            String text2, int count2, AreaStyle.AreaColors areaColor2)
        {
            // Replaces any existing styles with exactly two entries. The AreaStyle constructor
            // derives each entry's top and shadow colours from its AreaColors value.
            AreaStyle[] areaStyles_ = new AreaStyle[2];
            areaStyles_[0] = new AreaStyle(text1, count1, areaColor1);
            areaStyles_[1] = new AreaStyle(text2, count2, areaColor2);
            this.areaStyles = areaStyles_;
            // Refresh invalidates the control and repaints it at once, so the new slices appear
            // before this returns.
            this.Refresh();

            // The result is always 0.
            return 0;
        }

        //非表示
        public int ClearCircleGraph()
        {
            // With the array null, the paint handler skips drawing, so the refresh removes the
            // chart.
            this.areaStyles = null;
            this.Refresh();

            return 0;
        }

        #region サブルーチン

        private void CircleGraph_Resize(object sender, EventArgs e)
        {
            this.Refresh();
        }

        private void CircleGraph_Paint(object sender, PaintEventArgs e)
        {
            if (areaStyles != null)
            {
                Graphics graph = e.Graphics;
                int arCount = areaStyles.Length;
                int countAll = 0;
                int width = this.Width - 20;
                int height = (this.Width - 10) * 2 / 5;
                int point1Y = 10;
                int point2Y = height + 40;
                int point3X = 10;
                float fromAngle = 0;
                float angle = 0;

                //白い部分
                graph.FillRectangle(Brushes.White, 10, point2Y, width, 25);
                graph.DrawRectangle(Pens.Black, 10, point2Y, width, 25);
                point2Y += 5;
                point3X += 5;

                //凡例
                for (int i = 0; i < arCount; i++)
                {
                    countAll += areaStyles[i].Count;
                    graph.FillRectangle(new SolidBrush(areaStyles[i].TopColor), point3X, point2Y, 15, 15);
                    graph.DrawRectangle(new Pen(areaStyles[i].ShadowColor), point3X, point2Y, 15, 15);
                    graph.DrawString(areaStyles[i].Text, new System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, point3X + 17, point2Y + 3);
                    point3X += 30 + areaStyles[i].Text.Length * 12;
                }
                if (countAll == 0)
                    return;

                //シャドウ
                for (int shadow = 0; shadow < 20; shadow++)
                {
                    fromAngle = startAngle;
                    angle = 0;
                    for (int i = 0; i < arCount; i++)
                    {
                        angle = (float)(360d * areaStyles[i].Count / countAll);
                        graph.FillPie(new SolidBrush(areaStyles[i].ShadowColor), 10, point1Y + 20 - shadow, width, height, fromAngle, angle);
                        fromAngle += angle;
                    }
                }

                //本体
                fromAngle = startAngle;
                angle = 0;
                for (int i = 0; i < arCount; i++)
                {
                    angle = (float)(360d * areaStyles[i].Count / countAll);
                    graph.FillPie(new SolidBrush(areaStyles[i].TopColor), 10, point1Y, width, height, fromAngle, angle);
                    fromAngle += angle;
                }
            }
        }
        #endregion

        #region クラス
        /// <summary>
        /// 表示スタイルを設定する為のクラス
        /// </summary>
        public class AreaStyle
        {
            #region プロパティ
            /// <summary>
            /// Used as a weight: a slice's sweep is its Count divided by the sum of all counts,
            /// times 360 degrees.
            /// </summary>
            private int count = 0;
            /// <summary>
            /// Defaults to Blue, the enum's first member, which agrees with the default top and
            /// shadow colours below.
            /// </summary>
            private AreaColors areaColor;

            public string Text
            {
                get
                {
                    return text;
                }
                set
                {
                    text = value;
                }
            }

            public int Count
            {
                get
                {
                    return count;
                }
                set
                {
                    count = value;
                }
            }

            /// <summary>
            /// TopColor and ShadowColor can be set directly to colours outside AreaColors. A later
            /// AreaColor assignment overwrites both.
            /// </summary>
            public Color TopColor
            {
                get
                {
                    return topColor;
                }
                set
                {
                    topColor = value;
                }
            }

            public Color ShadowColor
            {
                get
                {
                    return shadowColor;
                }
                set
                {
                    shadowColor = value;
                }
            }

            #endregion

            #region フィールド
            /// <summary>
            /// Starts empty. The legend reads Text.Length, so Text must not be set to null.
            /// </summary>
            private String text = "";
            private Color topColor = Color.Blue;
            private Color shadowColor = Color.DarkBlue;
            #endregion

            #region メソッド
            /// <summary>
            /// Keeps the defaults: empty text, count 0 and Blue/DarkBlue colours.
            /// </summary>
            public AreaStyle()
            {

            }

            /// <summary>
            /// Assigning through the AreaColor property, not the field, sets both colours from the
            /// enum value.
            /// </summary>
            public AreaStyle(String text_, int count_, AreaColors areaColor_)
            {
                this.Text = text_;
                this.Count = count_;
                this.AreaColor = areaColor_;
            }

            public AreaColors AreaColor
            {
                get
                {
                    return areaColor;
                }
                set
                {
                    areaColor = value;
                    // Each named colour is paired with its Dark-prefixed counterpart for the
                    // shadow, except Olive, which uses DarkOliveGreen. A value outside the enum
                    // matches no case and leaves the previous colours in place.
                    switch (areaColor)
                    {
                        case AreaColors.Blue:
                            topColor = Color.Blue;
                            shadowColor = Color.DarkBlue;
                            break;
                        case AreaColors.Cyan:
                            topColor = Color.Cyan;
                            shadowColor = Color.DarkCyan;
                            break;
                        case AreaColors.Goldenrod:
                            topColor = Color.Goldenrod;
                            shadowColor = Color.DarkGoldenrod;
                            break;
                        case AreaColors.Gray:
                            topColor = Color.Gray;
                            shadowColor = Color.DarkGray;
                            break;
                        case AreaColors.Green:
                            topColor = Color.Green;
                            shadowColor = Color.DarkGreen;
                            break;
                        case AreaColors.Khaki:
                            topColor = Color.Khaki;
                            shadowColor = Color.DarkKhaki;
                            break;
                        case AreaColors.Magenta:
                            topColor = Color.Magenta;
                            shadowColor = Color.DarkMagenta;
                            break;
                        case AreaColors.Olive:
                            topColor = Color.Olive;
                            shadowColor = Color.DarkOliveGreen;
                            break;
                        case AreaColors.Orange:
                            topColor = Color.Orange;
                            shadowColor = Color.DarkOrange;
                            break;
                        case AreaColors.Orchid:
                            topColor = Color.Orchid;
                            shadowColor = Color.DarkOrchid;
                            break;
                        case AreaColors.Red:
                            topColor = Color.Red;
                            shadowColor = Color.DarkRed;
                            break;
                        case AreaColors.Salmon:
                            topColor = Color.Salmon;
                            shadowColor = Color.DarkSalmon;
                            break;
                        case AreaColors.SeaGreen:
                            topColor = Color.SeaGreen;
                            shadowColor = Color.DarkSeaGreen;
                            break;
                        case AreaColors.SlateBlue:
                            topColor = Color.SlateBlue;
                            shadowColor = Color.DarkSlateBlue;
                            break;
                        case AreaColors.SlateGray:
                            topColor = Color.SlateGray;
                            shadowColor = Color.DarkSlateGray;
                            break;
                        case AreaColors.Turquoise:
                            topColor = Color.Turquoise;
                            shadowColor = Color.DarkTurquoise;
                            break;
                        case AreaColors.Violet:
                            topColor = Color.Violet;
                            shadowColor = Color.DarkViolet;
                            break;
                    }
                }
            }

            /// <summary>
            /// 色指定
            /// </summary>
            public enum AreaColors
            {
                /// <summary>
                /// Blue has the value 0, so a freshly built AreaStyle reports Blue as its
                /// AreaColor.
                /// </summary>
                Blue,
                Cyan,
                Goldenrod,
                Gray,
                Green,
                Khaki,
                Magenta,
                Olive,
                Orange,
                Orchid,
                Red,
                Salmon,
                SeaGreen,
                SlateBlue,
                SlateGray,
                Turquoise,
                Violet
            }
            #endregion

        }
        #endregion

    }
}
