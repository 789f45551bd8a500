using System;

namespace Renriren.Controls
{
    /// <summary>
    /// A service tile that runs no process of its own: a click raises Clicked, so the page holding
    /// it decides what the choice does.
    /// </summary>
    public class srvCustomItem : srvItem
    {
        public event EventHandler Clicked;

        protected override void OnClicked()
        {
            Clicked?.Invoke(this, new EventArgs());
        }
    }
}
