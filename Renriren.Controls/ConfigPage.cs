/*
 * Base class for configuration pages whose child ConfigSection controls report edits upward.
 * TryInit hands each section the page's Device, runs its Init and subscribes to its ItemChanged
 * once. Every ItemChanged then refreshes the grandparent pgConfiguration's scrollbar and re-raises
 * SectionsChanged from this page. IsChanged asks the direct child sections whether any were
 * edited, and the virtual write methods succeed by default until a subclass overrides them.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class ConfigPage : Page
    {
        protected List<int> Sections;
        protected dlgProgress Progress;

        public event EventHandler<EventArgs> SectionsChanged;

        /// <summary>
        /// Null when there is no parent, no grandparent, or the grandparent is not a
        /// pgConfiguration.
        /// </summary>
        protected pgConfiguration ParentPage
        { get {
                pgConfiguration r = null;
                if ( Parent != null)
                {
                    if ( Parent.Parent != null)
                    {
                        r = Parent.Parent as pgConfiguration;
                    }
                }
                return r;
            } }

        protected void RefreshScrollbar()
        {
            if (ParentPage != null)
            {
                ParentPage.RefreshScrollbar();
            }
        }

        public virtual bool WriteToActive()
        {
            return true;
        }

        public virtual bool WriteCopyToDatabase(string name)
        {
            return true;
        }

        public virtual bool WriteCopyToXML(string name)
        {
            return true;
        }

        public virtual void LoadConfig(Device.Device dev)
        {
        }

        /// <summary>
        /// Sections whose ItemChanged is already subscribed, so calling TryInit again does not
        /// raise SectionsChanged twice per edit.
        /// </summary>
        protected List<ConfigSection> HandlerAdded = new List<ConfigSection>();

        protected override void OnMouseEnter(EventArgs e)
        {
            base.OnMouseEnter(e);
            // Taking focus on hover lets mouse wheel input reach this page without a click.
            Focus();
        }

        protected void TryInit(ConfigSection page)
        {
            try{
                if(!HandlerAdded.Contains(page))
                {
                    page.ItemChanged += ChildSectionsChanged;
                    HandlerAdded.Add(page);
                }
                // Device is set before Init so the section can use it there. An exception is
                // logged with the section's text and not rethrown, and a handler added before the
                // failure stays subscribed.
                page.Device = this.Device;
                page.Init();
            }
            catch(Exception)
            {
                AppGlobals.OutMsg("Failed initialising " + page.Text, false);
            }
        }

        protected void ChildSectionsChanged(object sender, EventArgs e)
        {
            RefreshScrollbar();
            if(SectionsChanged != null)
            {
                SectionsChanged(this, e);
            }
        }

        protected void ForceChangedCheck()
        {
            if(SectionsChanged != null)
            {
                SectionsChanged(this,new EventArgs());
            }
        }

        public virtual bool IsChanged
        {
            get{
                // Only direct children are checked, so a section nested inside another container
                // is not seen. The first changed section returns true.
                foreach(Control c in Controls)
                {
                    ConfigSection s = c as ConfigSection;
                    if (s != null)
                    {
                        if (s.IsChanged)
                        {
                            return true;
                        }
                    }
                }
                return false;
            }
        }

        protected override Point ScrollToControl(Control activeControl)
        {
            // Returning the current position keeps the page from scrolling when a child gets
            // focus.
            return AutoScrollPosition;
        }
    }
}
