// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): Mask, the text box MaskEx extends.
namespace GrapeCity.Win.Input
{
    public class Mask : InputTextBox
    {
    }
}
