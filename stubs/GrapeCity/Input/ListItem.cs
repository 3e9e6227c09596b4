// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): ListItem, the item list of Combo and List, TextChangingEventArgs.
using System.Collections;
using System.ComponentModel;
using System.Drawing;

namespace GrapeCity.Win.Input
{
    /// <summary>An item of a Combo or List: the shown Content plus a Value and a Description.</summary>
    public class ListItem
    {
        public ListItem(object content) { this.Content = content; }

        public object Content { get; set; }
        public object Value { get; set; }
        public object Description { get; set; }
        public Image Image { get; set; }
        public bool Visible { get; set; } = true;

        public override string ToString() { return this.Content == null ? "" : this.Content.ToString(); }
    }

    /// <summary>The Items of a Combo or List, kept as ListItems in the WinForms list underneath.</summary>
    public class ListItemCollection
    {
        private readonly IList items;

        internal ListItemCollection(IList items) { this.items = items; }

        public ListItem this[int index] { get { return (ListItem)this.items[index]; } }
        public int Count { get { return this.items.Count; } }

        /// <summary>Adds an item showing content and returns its index.</summary>
        public int Add(object content) { return this.items.Add(new ListItem(content)); }

        public void Insert(int index, Image image, object content, object description)
        {
            this.items.Insert(index, new ListItem(content) { Image = image, Description = description });
        }

        public void Remove(ListItem item) { this.items.Remove(item); }
        public void Clear() { this.items.Clear(); }

        /// <summary>The index of the first item after startIndex whose member reads as text, or -1.</summary>
        internal int Find(string text, int startIndex, TargetMember member)
        {
            for (int i = startIndex + 1; i < this.items.Count; i++)
            {
                ListItem item = this[i];
                object value = member == TargetMember.Value ? item.Value
                             : member == TargetMember.Description ? item.Description : item.Content;
                if (value != null && value.ToString() == text) return i;
            }
            return -1;
        }
    }

    /// <summary>Raised with the text an edit would leave; Cancel keeps the text as it was.</summary>
    public class TextChangingEventArgs : CancelEventArgs
    {
        public TextChangingEventArgs(string result) { this.Result = result; }

        public string Result { get; }
    }
}
