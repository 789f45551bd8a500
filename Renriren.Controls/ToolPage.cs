using System;
using System.Drawing;
using Renriren.Device;

namespace Renriren.Controls
{
    /// <summary>
    /// Parent class of the tool splash pages that implements the common events and some method defaults.
    /// </summary>
    public class ToolPage : Page
    {
        /// <summary>
        /// Hosting data container object.
        /// </summary>
        /// <remarks>Contains the commands that initialise the test and test data for read and write.</remarks>
        public ToolContainer Container;

        /// <summary>
        /// Occurs when the test has been cancelled, usually by the operator by either pressing Close or the Cancel/Finish button when there are no other tests available in the workblock.
        /// </summary>
        public event EventHandler<EventArgs> Cancel;
        /// <summary>
        /// Occurs when the test will go to next page.
        /// </summary>
        public event EventHandler<EventArgs> NextPage;
        /// <summary>
        /// Occurs when the test has completed. This has same affect as Cancel, however,
        /// this should be used when there are external references being used to track the tools
        /// location in a sequence.
        /// </summary>
        public event EventHandler<EventArgs> FinalPage;
        /// <summary>
        /// Occurs when the test retests something.
        /// </summary>
        public event EventHandler<EventArgs> Restart;

        /// <summary>
        /// overrides the base forecolour property with the colour theme to be applied.
        /// </summary>
        /// <value>The forecolor.</value>
        public override Color ForeColor
        {
            // Both accessors go through the active colour theme, so the page colour always follows
            // the theme and any colour set by the designer or a caller is replaced by the theme
            // foreground.
            get { return AppGlobalsModule.ActiveColourTheme.ForeGround; }
            set { base.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround; }
        }

        /// <summary>
        /// Fires the cancel event.
        /// </summary>
        protected void OnCancel()
        {
            // Each raise checks for subscribers first, so a page with no listener does nothing
            // instead of throwing. Handlers receive null rather than EventArgs.Empty, so they must
            // not read from the arguments.
            if (this.Cancel != null)
                this.Cancel(this, null);
        }

        /// <summary>
        /// Fires the go to next page event.
        /// </summary>
        protected void OnNextPage()
        {
            if (this.NextPage != null)
                this.NextPage(this, null);
        }

        /// <summary>
        /// Fires the final page event.
        /// </summary>
        protected void OnFinalPage()
        {
            // Raised instead of Cancel when something outside the page tracks the tool's position
            // in a sequence.
            if (this.FinalPage != null)
                this.FinalPage(this, null);
        }

        /// <summary>
        /// Fires the restart event.
        /// </summary>
        protected void OnRestart()
        {
            if (this.Restart != null)
                this.Restart(this, null);
        }

        /// <summary>
        /// Default Fail method.
        /// </summary>
        /// <remarks>Returns Not Implemented.</remarks>
        protected virtual void OnFail()
        {
            // Derived pages are expected to override this; the base version only shows a
            // placeholder message box.
            AppGlobals.RenrirenMessageBox("Not Implemented", "DEFAULT", System.Windows.Forms.MessageBoxButtons.OK, null, false, "");
        }

        /// <summary>
        /// Updates the unit text.
        /// </summary>
        /// <param name="lbl">Label object that has the milliamp and millivolt placeholder text keys of [UNIT], to replace with the appropriate units for the current settings.</param>
        protected void UpdateUnitText(Label lbl)
        {
            // With no active device there is no output mode to choose from, so the label is left
            // with its placeholder keys.
            if (AppGlobalsModule.ActiveDevice == null)
                return;

            // The [VALUE] key is replaced before [UNIT]. Each Replace works on the text left by
            // the one before, so once a key has been replaced, a second call on the same label
            // finds nothing to change.
            if (AppGlobalsModule.ActiveDevice.AOutUnit == AOutUnit.MilliAmp)
            {
                // Container must be set before this runs, since its Type chooses the value. In
                // standard mode an Rtd feature shows 4 and any other shows 20, both in milliamps;
                // otherwise an Rtd shows 0 and any other shows 100, in millivolts.
                if (this.Container.Type == FeatureType.AOutZero)
                    lbl.Text = lbl.Text.Replace("[VALUE]", "4");
                else
                    lbl.Text = lbl.Text.Replace("[VALUE]", "20");

                lbl.Text = lbl.Text.Replace("[UNIT]", AppGlobalsModule.LoadStr("UnitMilliamps"));
            }
            else
            {
                if (this.Container.Type == FeatureType.AOutZero)
                    lbl.Text = lbl.Text.Replace("[VALUE]", "0");
                else
                    lbl.Text = lbl.Text.Replace("[VALUE]", "100");

                lbl.Text = lbl.Text.Replace("[UNIT]", AppGlobalsModule.LoadStr("UnitMillivolts"));
            }
        }
    }
}
