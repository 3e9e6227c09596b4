// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): List, the list box ListEx extends.
using System.ComponentModel;
using System.Windows.Forms;

namespace GrapeCity.Win.Input
{
    /// <summary>A ListBox of ListItems.</summary>
    public class List : ListBox, ISupportInitialize
    {
        public List()
        {
            this.Items = new ListItemCollection(base.Items);
        }

        public new ListItemCollection Items { get; }

        /// <summary>The selected item, or null.</summary>
        public new ListItem SelectedItem { get { return base.SelectedItem as ListItem; } }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
