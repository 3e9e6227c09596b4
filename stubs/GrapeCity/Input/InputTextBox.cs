// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): what its text boxes (Edit, Number, Date, Mask) share.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace GrapeCity.Win.Input
{
    public abstract class InputTextBox : TextBox, ISupportInitialize
    {
        /// <summary>Set by the subclass's HighlightText: the whole text is selected on entry.</summary>
        protected bool highlightOnEnter;
        /// <summary>True while the box has focus: Date and Number then show their value in Format, else in DisplayFormat.</summary>
        protected bool editing;

        // Held for the callers; WinForms draws a disabled box in its own colours.
        public Color DisabledBackColor { get; set; }
        public Color DisabledForeColor { get; set; }

        public InputAlign.AlignHorizontal TextHAlign
        {
            get { return (InputAlign.AlignHorizontal)this.TextAlign; }
            set { this.TextAlign = (HorizontalAlignment)value; }
        }

        // Held only: a single-line WinForms text box has no vertical alignment.
        public AlignVertical TextVAlign { get; set; }

        public virtual void BeginInit() { }
        public virtual void EndInit() { }

        /// <summary>Shows the value in the format that fits the editing state (Date and Number).</summary>
        protected virtual void ShowValue() { }

        protected override void OnEnter(EventArgs e)
        {
            this.editing = true;
            this.ShowValue();
            base.OnEnter(e);
            if (this.highlightOnEnter)
            {
                this.SelectAll();
            }
        }

        protected override void OnLeave(EventArgs e)
        {
            this.editing = false;
            base.OnLeave(e);
        }
    }
}
