// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): Number, the numeric box NumberEx extends.
using System;
using System.ComponentModel;
using System.Globalization;

namespace GrapeCity.Win.Input
{
    /// <summary>Holds a nullable decimal, shows it through Format/DisplayFormat and reads typed text back.</summary>
    public class Number : InputTextBox
    {
        private decimal? value;
        private NumberFormat format, displayFormat;
        private bool initializing;

        public event EventHandler ValueChanged;

        public bool HighlightText
        {
            get { return this.highlightOnEnter; }
            set { this.highlightOnEnter = value; }
        }

        public decimal MinValue { get; set; } = decimal.MinValue;
        public decimal MaxValue { get; set; } = decimal.MaxValue;
        public DropDown DropDown { get; set; }

        public NumberFormat Format
        {
            get { return this.format; }
            set { this.format = value; this.ShowValue(); }
        }

        public NumberDisplayFormat DisplayFormat
        {
            get { return (NumberDisplayFormat)this.displayFormat; }
            set { this.displayFormat = value; this.ShowValue(); }
        }

        /// <summary>The number, or null when the box is empty; a change raises ValueChanged.</summary>
        public decimal? Value
        {
            get { return this.value; }
            set
            {
                bool changed = this.value != value;
                this.value = value;
                this.ShowValue();
                if (changed && !this.initializing)
                {
                    this.ValueChanged?.Invoke(this, EventArgs.Empty);
                }
            }
        }

        // Designers set Value before the form's other controls exist, so no ValueChanged between BeginInit and EndInit.
        public override void BeginInit() { this.initializing = true; }
        public override void EndInit() { this.initializing = false; }

        protected override void ShowValue()
        {
            NumberFormat shown = this.editing && this.format != null ? this.format : this.displayFormat;
            this.Text = shown != null ? shown.Render(this.value) : Convert.ToString(this.value);
        }

        /// <summary>Reads the typed text into Value (clamped to Min/MaxValue) before the handlers see it.</summary>
        protected override void OnValidating(CancelEventArgs e)
        {
            decimal typed;
            if (this.Text.Trim().Length == 0)
            {
                this.Value = null;
            }
            else if (decimal.TryParse(this.Text, NumberStyles.Number, CultureInfo.CurrentCulture, out typed))
            {
                this.Value = Math.Min(Math.Max(typed, this.MinValue), this.MaxValue);
            }
            // Unreadable text gives way to the value held.
            this.ShowValue();
            base.OnValidating(e);
        }
    }
}
