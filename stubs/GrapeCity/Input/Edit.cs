// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): Edit, the text box EditEx extends.
using System;
using System.Text;
using System.Windows.Forms;

namespace GrapeCity.Win.Input
{
    public class Edit : InputTextBox
    {
        private static readonly Encoding ShiftJis = Encoding.GetEncoding(932);
        private string accepted = "";

        public bool HighlightText
        {
            get { return this.highlightOnEnter; }
            set { this.highlightOnEnter = value; }
        }

        /// <summary>MaxLength counts Shift-JIS bytes (a full-width character is two).</summary>
        public bool LengthAsByte { get; set; }

        /// <summary>The characters typing may enter: "A" letters, "9" digits; empty takes any.</summary>
        public string Format { get; set; } = "";

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            char c = e.KeyChar;
            if (this.Format.Length > 0 && !char.IsControl(c)
                && !(this.Format.IndexOf('A') >= 0 && (c >= 'A' && c <= 'Z' || c >= 'a' && c <= 'z'))
                && !(this.Format.IndexOf('9') >= 0 && c >= '0' && c <= '9'))
            {
                e.Handled = true;
            }
            base.OnKeyPress(e);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            if (this.Text == this.accepted) return;
            if (this.LengthAsByte && this.MaxLength > 0 && ShiftJis.GetByteCount(this.Text) > this.MaxLength)
            {
                // An edit past the byte length is undone, the caret staying where the edit began.
                int caret = Math.Max(0, this.SelectionStart - (this.Text.Length - this.accepted.Length));
                this.Text = this.accepted;
                this.SelectionStart = Math.Min(caret, this.Text.Length);
                return;
            }
            this.accepted = this.Text;
            base.OnTextChanged(e);
        }
    }
}
