/*
 * Two colour contracts: a theme supplies base palette and text colours plus one scheme per button
 * state, and a scheme supplies a text colour and four fill colours ordered top to bottom.
 */
using System.Drawing;
namespace Renriren.Controls
{
    public interface IColourTheme
    {
        bool IsDark { get; }
        Color Primary { get; }
        Color Secondary { get; }
        Color ForeGround { get; }
        Color BackGround { get; }
        Color Disabled { get; }
        
        Color PrimaryText { get; }
        Color SecondaryText { get; }
        Color Border { get; }
        Color ErrorText { get; }
        /// <summary>
        /// These three schemes line up with the Standard, MouseOver and MouseDown names used by the
        /// button enums.
        /// </summary>
        IColourScheme Standard { get; }
        IColourScheme MouseOver { get; }
        IColourScheme MouseDown { get; } 
    }

    public interface IColourScheme
    {   
        Color Text { get; }
        Color MidBottom { get; }
        Color Bottom { get; }
        Color MidTop { get; }
        Color Top { get; }
    }
}
