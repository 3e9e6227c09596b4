// Stands in for GrapeCity ElTabelle's cell editors (GrapeCity.Win.ElTabelle.Editors) and the empty BaseGrid and MultiRow namespaces, which cannot be had here.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Text;

namespace GrapeCity.Win.ElTabelle.Editors
{
    public enum Visibility { Visible, Hidden, NotShown }
    public enum HighlightText { FromFirstChar }
    public enum AllowSpace { None, PreAndPost }
    public enum ImageDisplayMode { Fit }
    public enum TargetMember { Content, Value, Description }

    /// <summary>Common base of the cell editors: turns what code or the user gives a cell into its value and back.</summary>
    public abstract class EditorBase : IDisposable
    {
        // An editor holds nothing to release here.
        public void Dispose() { }
        internal virtual object ToValue(object value) { return value; }
        internal virtual string ToText(object value) { return value == null ? "" : value.ToString(); }
        internal virtual object FromText(string text) { return text; }
        internal EditorBase Copy() { return (EditorBase)MemberwiseClone(); }
    }

    public class TextEditor : EditorBase
    {
        public bool MultiLine { get; set; }
        public bool WordWrap { get; set; }
        public int MaxLength { get; set; }
        public bool LengthAsByte { get; set; }
        /// <summary>Allowed characters: 9 digits, A letters, @ symbols, # digits and + - ( ); empty allows all.</summary>
        public string Format { get; set; } = "";
        public AllowSpace AllowSpace { get; set; } = AllowSpace.PreAndPost;

        internal override object FromText(string text)
        {
            if (AllowSpace == AllowSpace.None) text = text.Trim();
            if (!string.IsNullOrEmpty(Format))
            {
                StringBuilder kept = new StringBuilder();
                foreach (char c in text)
                    if ((Format.IndexOf('9') >= 0 || Format.IndexOf('#') >= 0) && c >= '0' && c <= '9'
                        || Format.IndexOf('A') >= 0 && (c >= 'A' && c <= 'Z' || c >= 'a' && c <= 'z')
                        || Format.IndexOf('@') >= 0 && c > ' ' && c < 127 && !char.IsLetterOrDigit(c)
                        || Format.IndexOf('#') >= 0 && "+-()".IndexOf(c) >= 0)
                        kept.Append(c);
                text = kept.ToString();
            }
            if (MaxLength > 0)
            {
                Encoding sjis = Encoding.GetEncoding(932);
                while (LengthAsByte ? sjis.GetByteCount(text) > MaxLength : text.Length > MaxLength)
                    text = text.Substring(0, text.Length - 1);
            }
            return text;
        }
    }

    public class LabelEditor : EditorBase
    {
        public bool WordWrap { get; set; }
        public bool UseAmpersand { get; set; }
    }

    public class MaskFormat
    {
        public MaskFormat(string pattern, string nullString, string nonFocusNull)
        {
            Pattern = pattern; NullString = nullString; NonFocusNull = nonFocusNull;
        }
        internal string Pattern, NullString, NonFocusNull;
    }

    public class MaskEditor : EditorBase
    {
        public MaskFormat Format { get; set; }
        public HighlightText HighlightText { get; set; }
        public char PromptChar { get; set; } = '_';
        internal override object ToValue(object value) { return value == null || value is DBNull ? "" : value.ToString(); }
    }

    public class NumberFormat
    {
        public NumberFormat(string pattern, string positivePrefix, string positiveSuffix, string negativePrefix,
            string negativeSuffix, string zeroString, string nullString)
        {
            Pattern = pattern; PositivePrefix = positivePrefix; PositiveSuffix = positiveSuffix;
            NegativePrefix = negativePrefix; NegativeSuffix = negativeSuffix; ZeroString = zeroString; NullString = nullString;
        }
        internal string Pattern, PositivePrefix, PositiveSuffix, NegativePrefix, NegativeSuffix, ZeroString, NullString;
    }

    /// <summary>Value is a decimal, or null when empty; the text follows DisplayFormat (zero shows as ZeroString).</summary>
    public class NumberEditor : EditorBase
    {
        public NumberFormat Format { get; set; }
        public NumberFormat DisplayFormat { get; set; }
        public decimal MinValue { get; set; } = decimal.MinValue;
        public decimal MaxValue { get; set; } = decimal.MaxValue;

        internal override object ToValue(object value)
        {
            if (value == null || value is DBNull) return null;
            string s = value as string;
            if (s == null) return Convert.ToDecimal(value);
            return FromText(s);
        }
        internal override string ToText(object value)
        {
            NumberFormat f = DisplayFormat ?? Format;
            if (value == null) return f == null ? "" : f.NullString;
            decimal d = (decimal)value;
            if (f == null) return d.ToString(CultureInfo.CurrentCulture);
            if (d == 0) return f.ZeroString;
            string digits = Math.Abs(d).ToString(f.Pattern, CultureInfo.CurrentCulture);
            return d < 0 ? f.NegativePrefix + digits + f.NegativeSuffix : f.PositivePrefix + digits + f.PositiveSuffix;
        }
        internal override object FromText(string text)
        {
            decimal d;
            if (!decimal.TryParse(text, NumberStyles.Number, CultureInfo.CurrentCulture, out d)) return null;
            return Math.Min(Math.Max(d, MinValue), MaxValue);
        }
    }

    public class DateFormat
    {
        public DateFormat(string pattern, string nullString, string emptyEras) { Pattern = pattern; NullString = nullString; }
        internal string Pattern, NullString;
    }

    public class DateDisplayFormat
    {
        public DateDisplayFormat(string pattern, string nullString, string emptyEras) { Pattern = pattern; NullString = nullString; }
        internal string Pattern, NullString;
    }

    /// <summary>Value is a DateTime, or null when empty; the text is the DisplayFormat pattern ("09:00" for "HH:mm").</summary>
    public class DateEditor : EditorBase
    {
        public DateFormat Format { get; set; }
        public DateDisplayFormat DisplayFormat { get; set; }
        public Visibility ShowDropDown { get; set; }
        public Color LiteralColor { get; set; }

        internal override object ToValue(object value)
        {
            if (value == null || value is DBNull) return null;
            if (value is DateTime) return value;
            return FromText(value.ToString());
        }
        internal override string ToText(object value)
        {
            if (value == null) return DisplayFormat == null ? "" : DisplayFormat.NullString;
            return ((DateTime)value).ToString(DisplayFormat == null ? "yyyy/MM/dd" : DisplayFormat.Pattern, CultureInfo.InvariantCulture);
        }
        internal override object FromText(string text)
        {
            DateTime d;
            if (Format != null && DateTime.TryParseExact(text, Format.Pattern, CultureInfo.InvariantCulture, DateTimeStyles.None, out d)) return d;
            if (DateTime.TryParse(text, out d)) return d;
            return null;
        }
    }

    public class ComboItem
    {
        public ComboItem(int indent, Image image, string content, string description, object value)
        {
            Image = image; Content = content; Description = description; Value = value;
        }
        public object Content { get; set; }
        public object Value { get; set; }
        public object Description { get; set; }
        public Image Image { get; set; }
    }

    public class ComboItemCollection : IEnumerable<ComboItem>
    {
        readonly List<ComboItem> items = new List<ComboItem>();
        /// <summary>Adds a ComboItem, or an item showing the given content; returns its index.</summary>
        public int Add(object item)
        {
            items.Add(item as ComboItem ?? new ComboItem(0, null, null, null, null) { Content = item });
            return items.Count - 1;
        }
        /// <summary>The item at index, or null when there is none.</summary>
        public ComboItem this[int index] { get { return index >= 0 && index < items.Count ? items[index] : null; } }
        public int Count { get { return items.Count; } }
        public IEnumerator<ComboItem> GetEnumerator() { return items.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return items.GetEnumerator(); }
    }

    /// <summary>Value is the selected item index; Text is that item's Content. Editable combos keep text no item shows.</summary>
    public class SuperiorComboEditor : EditorBase
    {
        public bool Editable { get; set; }
        public ComboItemCollection Items { get; } = new ComboItemCollection();

        public int FindStringExact(string text, int startIndex, TargetMember targetMember)
        {
            for (int i = Math.Max(startIndex + 1, 0); i < Items.Count; i++)
            {
                ComboItem item = Items[i];
                object member = targetMember == TargetMember.Value ? item.Value
                    : targetMember == TargetMember.Description ? item.Description : item.Content;
                if (member != null && member.ToString() == text) return i;
            }
            return -1;
        }
        internal override object ToValue(object value)
        {
            if (value is DBNull) return null;
            if (value is int || value is short || value is long || value is byte || value is decimal) return Convert.ToInt32(value);
            return value;
        }
        internal override string ToText(object value)
        {
            if (value is int)
            {
                ComboItem item = Items[(int)value];
                return item == null || item.Content == null ? "" : item.Content.ToString();
            }
            return base.ToText(value);
        }
        internal override object FromText(string text)
        {
            int i = FindStringExact(text, -1, TargetMember.Content);
            if (i >= 0) return i;
            return Editable ? text : null;
        }
    }

    public class ComboBoxItemCollection
    {
        internal readonly List<object> items = new List<object>();
        public int Add(object item) { items.Add(item); return items.Count - 1; }
    }

    public class ComboBoxEditor : EditorBase
    {
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
    }

    public class ImageEditor : EditorBase
    {
        public ImageDisplayMode DisplayMode { get; set; }
        public bool MaintainScale { get; set; }
        public Image Image { get; set; }
    }

    public class CheckBoxEditor : EditorBase
    {
    }
}

namespace GrapeCity.Win.BaseGrid
{
    /// <summary>The program imports this namespace but uses nothing from it.</summary>
    public sealed class BaseGridNamespace { private BaseGridNamespace() { } }
}

namespace GrapeCity.Win.MultiRow
{
    /// <summary>The program imports this namespace but uses nothing from it.</summary>
    public sealed class MultiRowNamespace { private MultiRowNamespace() { } }
}
