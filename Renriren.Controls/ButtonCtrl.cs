/*
 * Button state enums; Upright equals Standard and Inverted equals MouseDown.
 */
namespace Renriren.Controls
{
    public enum SelectedScheme { Standard, MouseOver, MouseDown, Upright = Standard, Inverted = MouseDown }
    public enum ButtonStyleType { Standard, MouseOver, MouseDown, Disabled }
}
