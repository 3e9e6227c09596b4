// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): Combo, the combo box ComboEx extends.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace GrapeCity.Win.Input
{
    /// <summary>A ComboBox of ListItems whose typed edits pass TextChanging first.</summary>
    public class Combo : ComboBox, ISupportInitialize
    {
        private string accepted = "";
        private bool undoing;

        public Combo()
        {
            this.Items = new ListItemCollection(base.Items);
        }

        /// <summary>Raised with the text an edit would leave; Cancel undoes the edit.</summary>
        public event EventHandler<TextChangingEventArgs> TextChanging;

        public new ListItemCollection Items { get; }

        /// <summary>The selected item, or null.</summary>
        public new ListItem SelectedItem { get { return base.SelectedItem as ListItem; } }

        /// <summary>The selected item's Value; setting it selects the item with that Value, or none.</summary>
        public object Value
        {
            get { return this.SelectedItem == null ? null : this.SelectedItem.Value; }
            set { this.SelectedIndex = this.FindStringExact(Convert.ToString(value), -1, TargetMember.Value); }
        }

        /// <summary>Keys change neither the text nor the selection.</summary>
        public bool ReadOnly { get; set; }

        // Held for the callers; WinForms draws a disabled box in its own colours.
        public Color DisabledBackColor { get; set; }
        public Color DisabledForeColor { get; set; }

        // Held only: a WinForms ComboBox aligns its text itself.
        public InputAlign.AlignHorizontal TextHAlign { get; set; }
        public AlignVertical TextVAlign { get; set; }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The index of the first item after startIndex whose member reads exactly as s, or -1.</summary>
        public int FindStringExact(string s, int startIndex, TargetMember targetMember)
        {
            return this.Items.Find(s, startIndex, targetMember);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            e.Handled |= this.ReadOnly;
            base.OnKeyDown(e);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            e.Handled |= this.ReadOnly;
            base.OnKeyPress(e);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            if (this.undoing) return;
            if (this.DropDownStyle != ComboBoxStyle.DropDownList && this.TextChanging != null)
            {
                TextChangingEventArgs args = new TextChangingEventArgs(this.Text);
                this.TextChanging(this, args);
                if (args.Cancel)
                {
                    this.undoing = true;
                    this.Text = this.accepted;
                    this.undoing = false;
                    this.SelectionStart = this.Text.Length;
                    return;
                }
            }
            this.accepted = this.Text;
            base.OnTextChanged(e);
        }
    }
}
