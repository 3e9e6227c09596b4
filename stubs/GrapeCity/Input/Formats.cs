// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): the format objects of Date and Number and Number's DropDown.
using System.Windows.Forms;

namespace GrapeCity.Win.Input
{
    /// <summary>The pattern a Date control reads and shows while it is being edited.</summary>
    public class DateFormat
    {
        public DateFormat(string pattern, string nullString, string emptyEras)
        {
            this.Pattern = pattern;
            this.NullString = nullString;
        }

        internal string Pattern { get; }
        internal string NullString { get; }

        internal string Render(DateTimeEx value)
        {
            return value == null ? this.NullString : value.ToString(this.Pattern);
        }
    }

    /// <summary>The pattern a Date control shows when it is not being edited.</summary>
    public class DateDisplayFormat : DateFormat
    {
        public DateDisplayFormat(string pattern, string nullString, string emptyEras)
            : base(pattern, nullString, emptyEras) { }
    }

    /// <summary>How a Number control shows its value while it is being edited.</summary>
    public class NumberFormat
    {
        private readonly string pattern, positivePrefix, positiveSuffix, negativePrefix, negativeSuffix, zeroString, nullString;

        public NumberFormat(string pattern, string positivePrefix, string positiveSuffix, string negativePrefix,
                            string negativeSuffix, string zeroString, string nullString)
        {
            this.pattern = pattern;
            this.positivePrefix = positivePrefix;
            this.positiveSuffix = positiveSuffix;
            this.negativePrefix = negativePrefix;
            this.negativeSuffix = negativeSuffix;
            this.zeroString = zeroString;
            this.nullString = nullString;
        }

        internal string Render(decimal? value)
        {
            if (value == null) return this.nullString;
            decimal v = value.Value;
            if (v == 0 && this.zeroString != "") return this.zeroString;
            if (v < 0) return this.negativePrefix + (-v).ToString(this.pattern) + this.negativeSuffix;
            return this.positivePrefix + v.ToString(this.pattern) + this.positiveSuffix;
        }
    }

    /// <summary>How a Number control shows its value when it is not being edited.</summary>
    public class NumberDisplayFormat : NumberFormat
    {
        public NumberDisplayFormat(string pattern, string positivePrefix, string positiveSuffix, string negativePrefix,
                                   string negativeSuffix, string zeroString, string nullString)
            : base(pattern, positivePrefix, positiveSuffix, negativePrefix, negativeSuffix, zeroString, nullString) { }
    }

    /// <summary>Number's spin/drop-down button settings; the stand-in shows no button.</summary>
    public class DropDown
    {
        public DropDown(ButtonPosition position, bool spin, Visibility visibility, FlatStyle flatStyle) { }
    }
}
