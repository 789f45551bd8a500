/*
 * Group box painted by hand with theme colours, offering an optional collapse button and a list
 * style. Making it collapsible creates the button, and its clicks toggle Collapsed. Collapsing
 * saves the height, shrinks the box to FontHeight, and raises CollapsedChanged. ListStyle swaps
 * the full border for a single top line and draws the title in the secondary colour. LoadString
 * fills the text through AppGlobalsModule.LoadStr.
 */
using System.Diagnostics;
using System.Windows.Forms;
using Renriren.Device;
using System;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Renriren.Controls
{
	public partial class GroupBox : System.Windows.Forms.GroupBox, ITranslatable
	{
        // Variables
        [AccessedThroughProperty("CollapseButton")]
        private Button _CollapseButton;
        private bool _Collapsable;
        private int _OldHeight;
        private bool _Collapsed;
        private bool EventsSubscribed;

        public event EventHandler<EventArgs> CollapsedChanged;

        public GroupBox()
        {
            this.DoubleBuffered = true;
            SubscribeToEvents();
        }

        /// <summary>
        /// The setter moves the Click handler from the old button to the new one, so only the
        /// current button toggles the box.
        /// </summary>
        private Button CollapseButton
        {
            [DebuggerNonUserCode]
            get
            {
                return _CollapseButton;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                if (_CollapseButton != null)
                {
                    _CollapseButton.Click -= CollapseButton_Click;
                }

                _CollapseButton = value;

                if (value != null)
                {
                    _CollapseButton.Click += CollapseButton_Click;
                }
            }
        }

        /// <summary>
        /// The first time this becomes true, a 10x10 button is created. With FontHeight 13, ypos =
        /// 6.5 - 5 = 1.5, which rounds to even as 2.
        /// </summary>
        public bool Collapsable
        {
            get { return _Collapsable; }
            set
            {
                if (_Collapsable != value)
                {
                    _Collapsable = value;

                    if (value && CollapseButton == null)
                    {
                        CollapseButton = new Button();
                        var ypos = Convert.ToInt32(((FontHeight / 2d) - 5));
                        CollapseButton.Location = new Point(0, ypos);
                        CollapseButton.Size = new Size(10, 10);
                        CollapseButton.Text = "-";
                        Controls.Add(CollapseButton);
                    }

                    // This runs only on a real change. Going to false means it was true before, so
                    // the button exists.
                    CollapseButton.Visible = value;
                }
            }
        }

        public bool Collapsed
        {
            get { return _Collapsed; }
            set
            {
                // Because of this check, setting true twice never overwrites the saved height with
                // the collapsed one.
                if (_Collapsed != value)
                {
                    _Collapsed = value;
                    if (value)
                    {
                        _OldHeight = Height;
                        Height = FontHeight;
                    }
                    else
                    {
                        Height = _OldHeight;
                    }

                    // Subscribers receive null event args.
                    if (CollapsedChanged != null) CollapsedChanged(this, null);
                }
            }
        }

        public bool ListStyle { get; set; }

        public string Identifier
        {
            get;
            set;
        }
        public string Prefix
        {
            get;
            set;
        }
        public string Suffix
        {
            get;
            set;
        }

        public void LoadString()
        {
            AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
        }

        private void GroupBox_Paint(object sender, PaintEventArgs e)
        {
            var textSize = TextRenderer.MeasureText(Text, Font);
            var colour = ListStyle ? AppGlobalsModule.ActiveColourTheme.Secondary : AppGlobalsModule.ActiveColourTheme.ForeGround;

            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

            using (SolidBrush bb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.BackGround))
            {
                // Background
                e.Graphics.FillRectangle(bb, ClientRectangle);

                // Border
                var borderArea = ClientRectangle;
                // The border starts half a text height down so the title sits across its top line.
                // With text height 15, Y gains 8 (7.5 rounded to even) and Height loses 15 / 2 + 1
                // = 8.
                borderArea.Y = borderArea.Y + Convert.ToInt32(textSize.Height / 2d);
                borderArea.Height = borderArea.Height - ((textSize.Height / 2) + 1);

                if (ListStyle)
                {
                    using (Pen p = new Pen(AppGlobalsModule.ActiveColourTheme.Border))
                    {
                        e.Graphics.DrawLine(p, borderArea.Left, borderArea.Top, borderArea.Right, borderArea.Top);
                    }
                }
                else
                {
                    ControlPaint.DrawBorder(e.Graphics, borderArea, AppGlobalsModule.ActiveColourTheme.Border, ButtonBorderStyle.Solid);
                }

                // Text
                var textArea = ClientRectangle;
                // The title moves further right when collapsible, clearing the button at x 0.
                textArea.X = textArea.X + (Collapsable ? 9 : 6);
                textArea.Width = (textSize.Width + 6);
                textArea.Height = textSize.Height;
                using (SolidBrush sb = new SolidBrush(colour))
                {
                    // Filling the title area with the background hides the border line behind the
                    // text.
                    e.Graphics.FillRectangle(bb, textArea);
                    e.Graphics.DrawString(Text, Font, sb, textArea);
                }
            }
        }

        private void CollapseButton_Click(object sender, EventArgs e)
        {
            // The button shows "+" when collapsed and "-" when expanded.
            Collapsed = !Collapsed;
            if (Collapsed)
            {
                CollapseButton.Text = "+";
            }
            else
            {
                CollapseButton.Text = "-";
            }
        }

        private void SubscribeToEvents()

        {
            if (EventsSubscribed) return;
            // The flag makes repeated calls attach the Paint handler only once.
            EventsSubscribed = true;
            Paint += GroupBox_Paint;
        }
    }

}
