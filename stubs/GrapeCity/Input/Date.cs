// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): Date, the date box DateEx extends.
using System;
using System.ComponentModel;
using System.Globalization;

namespace GrapeCity.Win.Input
{
    /// <summary>Holds a DateTimeEx (null when empty), shows it in DisplayFormat and reads typed text back.</summary>
    public class Date : InputTextBox
    {
        private DateTimeEx value;
        private DateFormat format, displayFormat;
        private HighlightText highlightText;

        public HighlightText HighlightText
        {
            get { return this.highlightText; }
            set { this.highlightText = value; this.highlightOnEnter = value == HighlightText.All; }
        }

        public DateFormat Format
        {
            get { return this.format; }
            set { this.format = value; this.ShowValue(); }
        }

        public DateDisplayFormat DisplayFormat
        {
            get { return (DateDisplayFormat)this.displayFormat; }
            set { this.displayFormat = value; this.ShowValue(); }
        }

        public DateTimeEx Value
        {
            get { return this.value; }
            set { this.value = value; this.ShowValue(); }
        }

        protected override void ShowValue()
        {
            DateFormat shown = this.editing && this.format != null ? this.format : this.displayFormat;
            this.Text = shown != null ? shown.Render(this.value) : this.value == null ? "" : this.value.ToString();
        }

        /// <summary>Reads the typed text into Value (in Format's pattern, else any date) before the handlers see it.</summary>
        protected override void OnValidating(CancelEventArgs e)
        {
            string text = this.Text.Trim();
            DateTime typed;
            if (text.Length == 0)
            {
                this.value = null;
            }
            else if (this.format != null && DateTime.TryParseExact(text, this.format.Pattern, CultureInfo.CurrentCulture, DateTimeStyles.None, out typed)
                     || DateTime.TryParse(text, out typed))
            {
                this.value = typed;
            }
            // Unreadable text gives way to the value held.
            this.ShowValue();
            base.OnValidating(e);
        }
    }
}
