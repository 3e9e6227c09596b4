// Stand-in for DataDynamics ActiveReports: a report laid out from the program's own XML layout (.rpx) and run over a DataTable.
using System;
using System.Data;
using System.Globalization;
using System.Xml.Linq;
using DataDynamics.ActiveReports.Document;

namespace DataDynamics.ActiveReports
{
    public class ActiveReport : IDisposable
    {
        // Page geometry in millimetres, read from the layout's root element.
        private float pageWidth = 210, pageHeight = 297, marginLeft = 10, marginTop = 10, marginBottom = 10;
        private string fontName;

        public SectionCollection Sections { get; } = new SectionCollection();
        public object DataSource { get; set; }
        public global::DataDynamics.ActiveReports.Document.Document Document { get; } = new global::DataDynamics.ActiveReports.Document.Document();

        public event EventHandler ReportStart;

        // Reads the layout embedded as resourceName in type's assembly: <Report> with <PageHeader>, <Detail> and
        // <PageFooter>, each holding <Label>, <TextBox> and <Line> elements in the order the code takes them by index.
        public void LoadLayout(Type type, string resourceName)
        {
            using (var stream = type.Assembly.GetManifestResourceStream(resourceName))
            {
                if (stream == null) throw new ArgumentException("Report layout not found: " + resourceName);
                var root = XDocument.Load(stream).Root;
                pageWidth = Number(root, "PageWidth", pageWidth);
                pageHeight = Number(root, "PageHeight", pageHeight);
                marginLeft = Number(root, "Left", marginLeft);
                marginTop = Number(root, "Top", marginTop);
                marginBottom = Number(root, "Bottom", marginBottom);
                fontName = (string)root.Attribute("Font");
                Sections.Clear();
                foreach (var element in root.Elements())
                {
                    Section section;
                    switch (element.Name.LocalName)
                    {
                        case "PageHeader": section = new PageHeader(); break;
                        case "Detail": section = new Detail(); break;
                        case "PageFooter": section = new PageFooter(); break;
                        default: throw new FormatException("Unknown section " + element.Name.LocalName);
                    }
                    section.Name = element.Name.LocalName;
                    section.Height = Number(element, "Height", 0);
                    foreach (var control in element.Elements()) section.Controls.Add(ARControl.Load(control));
                    Sections.Add(section);
                }
            }
        }

        // Raises ReportStart, then for every row of DataSource fills the Detail text boxes from their DataField,
        // raises Detail.Format and places the row; a page gets the page header at its top and the page footer at
        // its bottom, and a new page starts when the next row would run into the footer.
        public void Run()
        {
            Document.Pages.Clear();
            ReportStart?.Invoke(this, EventArgs.Empty);
            var table = DataSource as DataTable;
            if (table == null) return;
            var header = Sections["PageHeader"];
            var detail = (Detail)Sections["Detail"];
            var footer = Sections["PageFooter"];
            float footerTop = pageHeight - marginBottom - footer.Height, y = 0;
            Page page = null;
            foreach (DataRow row in table.Rows)
            {
                detail.Bind(row);
                detail.OnFormat();
                if (page != null && y + detail.Height > footerTop + 0.01f)
                {
                    footer.Render(page, marginLeft, footerTop);
                    page = null;
                }
                if (page == null)
                {
                    page = new Page(pageWidth, pageHeight, fontName);
                    Document.Pages.Add(page);
                    header.Render(page, marginLeft, marginTop);
                    y = marginTop + header.Height;
                }
                detail.Render(page, marginLeft, y);
                y += detail.Height;
            }
            if (page != null) footer.Render(page, marginLeft, footerTop);
        }

        // The pages are plain drawing records and outlive the report; nothing else is held.
        public void Dispose()
        {
        }

        internal static float Number(XElement element, string name, float fallback)
        {
            var value = (string)element.Attribute(name);
            return value == null ? fallback : float.Parse(value, CultureInfo.InvariantCulture);
        }
    }
}
