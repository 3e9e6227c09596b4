// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): the enums its controls and the designers use.
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace GrapeCity.Win.Input
{
    /// <summary>Which member of a ListItem a search or an SQL literal reads.</summary>
    public enum TargetMember { Content, Value, Description }

    public enum AlignVertical { Center, Middle, Bottom }

    public enum HighlightText { All }

    public enum ButtonPosition { Right }

    public enum Visibility { NotShown }

    /// <summary>
    /// Holds AlignHorizontal as a VB module member, so that designers still write
    /// GrapeCity.Win.Input.AlignHorizontal while a bare AlignHorizontal in a file importing both
    /// Input and ElTabelle means ElTabelle's (a type wins over a module member).
    /// </summary>
    [StandardModule]
    public static class InputAlign
    {
        public enum AlignHorizontal
        {
            Left = HorizontalAlignment.Left,
            Center = HorizontalAlignment.Center,
            Right = HorizontalAlignment.Right
        }
    }
}
