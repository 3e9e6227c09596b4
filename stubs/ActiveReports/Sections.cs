// Stand-in for DataDynamics ActiveReports: report sections and the controls they hold.
using System;
using System.Collections.ObjectModel;
using System.Data;
using System.Drawing;
using System.Xml.Linq;
using DataDynamics.ActiveReports.Document;

namespace DataDynamics.ActiveReports
{
    public class SectionCollection : Collection<Section>
    {
        public Section this[string name]
        {
            get
            {
                foreach (var section in this)
                    if (section.Name == name) return section;
                throw new ArgumentException("No section " + name);
            }
        }
    }

    public abstract class Section
    {
        public string Name { get; internal set; }
        public float Height { get; internal set; }
        public ControlCollection Controls { get; } = new ControlCollection();

        // Records the visible controls on the page with the section's top-left corner at (x, y).
        internal void Render(Page page, float x, float y)
        {
            foreach (var control in Controls)
            {
                var item = control.Visible ? control.Render(x, y) : null;
                if (item != null) page.Items.Add(item);
            }
        }
    }

    public class PageHeader : Section
    {
    }

    public class PageFooter : Section
    {
    }

    public class Detail : Section
    {
        public event EventHandler Format;

        internal void Bind(DataRow row)
        {
            foreach (var control in Controls)
            {
                var textBox = control as TextBox;
                if (textBox != null && !string.IsNullOrEmpty(textBox.DataField))
                    textBox.Text = row.Table.Columns.Contains(textBox.DataField) ? Convert.ToString(row[textBox.DataField]) : "";
            }
        }

        internal void OnFormat() => Format?.Invoke(this, EventArgs.Empty);
    }

    public class ControlCollection : Collection<ARControl>
    {
    }

    public enum LineStyle
    {
        Solid,
    }

    public abstract class ARControl
    {
        public string Name { get; set; }
        public bool Visible { get; set; } = true;

        internal abstract PageItem Render(float x, float y);

        internal static ARControl Load(XElement element)
        {
            ARControl control;
            switch (element.Name.LocalName)
            {
                case "Label": control = new Label(); break;
                case "TextBox":
                    var textBox = new TextBox { DataField = (string)element.Attribute("DataField") };
                    var backColor = (string)element.Attribute("BackColor");
                    if (backColor != null) textBox.BackColor = ColorTranslator.FromHtml(backColor);
                    control = textBox;
                    break;
                case "Line":
                    control = new Line
                    {
                        X1 = ActiveReport.Number(element, "X1", 0), Y1 = ActiveReport.Number(element, "Y1", 0),
                        X2 = ActiveReport.Number(element, "X2", 0), Y2 = ActiveReport.Number(element, "Y2", 0),
                        LineWeight = ActiveReport.Number(element, "Weight", 0),
                    };
                    break;
                default: throw new FormatException("Unknown control " + element.Name.LocalName);
            }
            control.Name = (string)element.Attribute("Name");
            var text = control as TextControl;
            if (text != null)
            {
                text.Text = (string)element.Attribute("Text") ?? "";
                text.Bounds = new RectangleF(ActiveReport.Number(element, "X", 0), ActiveReport.Number(element, "Y", 0),
                                             ActiveReport.Number(element, "W", 0), ActiveReport.Number(element, "H", 0));
                text.FontSize = ActiveReport.Number(element, "Size", 9);
                text.Bold = (string)element.Attribute("Bold") == "true";
                var align = (string)element.Attribute("Align");
                text.Alignment = align == "Center" ? StringAlignment.Center : align == "Right" ? StringAlignment.Far : StringAlignment.Near;
            }
            return control;
        }
    }

    // Common part of Label and TextBox: text in a box (millimetres, section-relative), font size in points.
    public abstract class TextControl : ARControl
    {
        public string Text { get; set; }
        internal RectangleF Bounds;
        internal float FontSize;
        internal bool Bold;
        internal StringAlignment Alignment;
        internal virtual Color Back => Color.Transparent;

        internal override PageItem Render(float x, float y)
        {
            if (string.IsNullOrEmpty(Text) && Back == Color.Transparent) return null;
            var bounds = Bounds;
            bounds.Offset(x, y);
            return new PageText(Text ?? "", bounds, FontSize, Bold, Alignment, Back);
        }
    }

    public class Label : TextControl
    {
    }

    public class TextBox : TextControl
    {
        public Color BackColor { get; set; } = Color.Transparent;
        public string DataField { get; set; }
        internal override Color Back => BackColor;
    }

    public class Line : ARControl
    {
        internal float X1, Y1, X2, Y2;
        public LineStyle LineStyle { get; set; }
        public float LineWeight { get; set; }

        internal override PageItem Render(float x, float y) => new PageLine(X1 + x, Y1 + y, X2 + x, Y2 + y, LineWeight);
    }
}
