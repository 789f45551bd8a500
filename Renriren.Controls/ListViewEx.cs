/*
 * Lays out a list of items as classic rows, block tiles, a scrolled "smart" list or a centred
 * summary, with optional groups, column headers and checkboxes. Populate rebuilds the children of
 * pnlContainer for the current Mode. Classic and block modes build one section panel for all
 * Items, or one per group wrapped in a GroupBox. Smart mode reuses a single SmartPanel that paints
 * one page of a flattened group-and-item list. Summary mode adds one centred panel.
 * ColumnHeaderPanel in pnlHeaders draws the headers, resizes columns by dragging and sorts Items
 * on click, then calls Populate again. Selection, check and hover state live on the ListViewEx,
 * and the panels read it while painting. Callers add columns, groups and items, set the mode
 * properties, then call Populate.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

namespace Renriren.Controls
{
    public partial class ListViewEx : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// Backing lists for Columns, Groups and Items; each public getter creates its list on
        /// first read, so callers never receive null.
        /// </summary>
        private List<ListViewExColumn> _Columns;
        private List<ListViewExGroup> _Groups;
        private List<ListViewExItem> _Items;

        /// <summary>
        /// Only the designer children (header panel, container, scroll bar) exist after
        /// construction; nothing is drawn in the container until Populate runs.
        /// </summary>
        public ListViewEx()
        {
            InitializeComponent();
        }

        #region "Public Properties"
        /// <summary>
        /// When true and at least one group exists, classic and block modes draw only the items
        /// held in each group's Items list. Smart mode then reads groups only, even when the Groups
        /// list is empty.
        /// </summary>
        public bool UseGroups { get; set; } = true;
        public bool UseColumns { get; set; } = true;
        /// <summary>
        /// One shared 20 px fixed column that Populate puts at index 0 of Columns in smart mode
        /// when ImageColumns is set; reusing the same instance lets the First() check there stop it
        /// being inserted twice.
        /// </summary>
        private ListViewExColumn ImageColumn = new ListViewExColumn() { MinimumSize = new Size(20,0), MaximumSize = new Size(20,0), ColumnWidth= 20 };
        /// <summary>
        /// Tile size for block mode: the width sets the horizontal step and how many tiles fit in a
        /// row, and the height sets the row step.
        /// </summary>
        public Size BlockSize { get; set; } = new Size(100, 40);
        /// <summary>
        /// When true, Populate ends by calling AutoResize on every column, provided Items is not
        /// empty.
        /// </summary>
        public bool AutosizeColumns { get; set; } = true;
        #endregion
        #region "Helper Classes"
        /// <summary>
        /// Selects which kind of panel Populate builds inside pnlContainer.
        /// </summary>
        public enum ListMode
        {
            ClassicList , 
            BlockItemList , 
            SmartList , 
            SummaryList
        }
        /// <summary>
        /// Base for the panels that draw a list of items inside pnlContainer. It keeps the owning
        /// list view and the list it draws, which is either the whole Items list or one group's
        /// Items. Whenever its size changes it resets the scroll bar and sets its height back to
        /// RequiredHeight.
        /// </summary>
        private abstract class SectionPanel : Panel
        {
            protected ListViewEx ListView;
            protected List<ListViewExItem> Items;
            private bool EventsSubscribed;
            public SectionPanel(ListViewEx par,List<ListViewExItem> items)
            {
                ListView = par;
                Items = items;
                SubscribeToEvents();
            }
            /// <summary>
            /// Always reports the theme background, and the setter ignores the value it is given,
            /// so the panel follows the active theme whatever a caller assigns.
            /// </summary>
            public override System.Drawing.Color BackColor
            {
                get { return AppGlobalsModule.ActiveColourTheme.BackGround; }
                set { base.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround; }
            }
            /// <summary>
            /// scrVertical.Init runs on every resize so the scroll bar is set up again for the new
            /// layout. Height is then forced back to RequiredHeight, so docking cannot leave the
            /// panel with a height different from its rows.
            /// </summary>
            private void SectionPanel_SizeChanged(System.Object sender, System.EventArgs e)
            {
                ListView.scrVertical.Init(ListView);
                Refresh();
                Height = RequiredHeight();
            }
            /// <summary>
            /// Height in pixels the panel needs for its visible items; Populate assigns it to
            /// Height straight after construction.
            /// </summary>
            public abstract int RequiredHeight();
            /// <summary>
            /// The flag makes a second call a no-op. Handlers are attached once per panel, so a
            /// resize never runs the handler twice.
            /// </summary>
            private void SubscribeToEvents()
            {
                if (EventsSubscribed)
                    return;
                EventsSubscribed = true;
                SizeChanged += SectionPanel_SizeChanged;
            }
        }
        /// <summary>
        /// Draws one text row per visible item, with an optional checkbox glyph, column-clipped
        /// cells, hover colouring, and a Primary fill on selected rows or across a shift range.
        /// </summary>
        private class ClassicSectionPanel : SectionPanel
        {
            /// <summary>
            /// Separate flag for this class's own SubscribeToEvents; the base class's method and
            /// flag are private and guard only the SizeChanged handler.
            /// </summary>
            private bool EventsSubscribed;
            public ClassicSectionPanel(ListViewEx par, List<ListViewExItem> items) : base(par, items)
            {
                SubscribeToEvents();
            }
            /// <summary>
            /// One FontHeight per visible item, matching the row step in OnPaint: three visible
            /// items at a 16 px font need 48 px.
            /// </summary>
            public override int RequiredHeight()
            {
                int ret = 0;
                foreach (ListViewExItem i in Items)
                {
                    if (i.Visible)
                    {
                        ret += FontHeight;
                    }
                }
                return ret;
            }
            /// <summary>
            /// The row under the pointer, set by MouseMove from the visible rows and cleared on
            /// MouseLeave; OnPaint uses it for hot glyphs and colours, and Click uses it as the
            /// target.
            /// </summary>
            private ListViewExItem MouseOverItem { get; set; }

            /// <summary>
            /// Rows are painted top-down, one FontHeight apart. Only visible items move indY
            /// forward, so row n on screen is the nth visible item, the same count MouseMove uses.
            /// </summary>
            protected override void OnPaint(PaintEventArgs e)
            {
                if (Items == null)
                    return;
                int indX = 0, indY = 0;
                // The incoming clip is kept so each row can start from it again; the column loop
                // below narrows the clip to one cell at a time.
                var rgn = e.Graphics.Clip;
                // Declared outside the loop, so the first-column width adjustment below uses the
                // glyph size for the state just drawn on this row.
                CheckBoxState state = CheckBoxState.UncheckedNormal;
                e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

                foreach (ListViewExItem item in Items)
                {
                    if (item.Visible)
                    {
                        indX = 0;
                        e.Graphics.Clip = rgn;
                        Color c;
                        if (ListView.CheckBoxes)
                        {
                            //Selected
                            if (My.TheComputer.Computer.Keyboard.ShiftKeyDown && ((Items.IndexOf(item) >= Math.Min(Items.IndexOf(ListView.SelectedItem), Items.IndexOf(MouseOverItem))) & (Items.IndexOf(item) <= Math.Max(Items.IndexOf(ListView.SelectedItem), Items.IndexOf(MouseOverItem)))))
                            {
                                // While Shift is held, every row whose index in this panel's list
                                // lies between the selected item and the hovered item, inclusive,
                                // gets the Primary fill. With the selection at 2 and the pointer
                                // on 5, rows 2 to 5 are filled.
                                using (SolidBrush sb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.Primary))
                                    e.Graphics.FillRectangle(sb, indX, indY, Width, FontHeight);

                            }

                            // The checkbox sits at the row's left edge. Hot states mark the
                            // hovered row, and the text then starts 2 px past the glyph.
                            Point p = new Point(indX, indY);
                            state = item.Checked ? item == MouseOverItem ? CheckBoxState.CheckedHot : CheckBoxState.CheckedNormal : item == MouseOverItem ? CheckBoxState.UncheckedHot : CheckBoxState.UncheckedNormal;
                            CheckBoxRenderer.DrawCheckBox(e.Graphics, p, state);
                            indX += CheckBoxRenderer.GetGlyphSize(e.Graphics, state).Width + 2;
                        }
                        else if (item == ListView.SelectedItem)
                        {
                            // Without checkboxes, only the selected row gets the Primary
                            // background fill.
                            using (SolidBrush sb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.Primary))
                                e.Graphics.FillRectangle(sb, indX, indY, Width, FontHeight);
                        }
                        // Records where this row's text begins, after any checkbox, in panel
                        // coordinates.
                        item.Position = new Point(indX, indY);
                        // Hover colours apply only when selection is allowed. On a selected row
                        // the text sits on a Primary fill, so it uses Secondary, or the background
                        // colour when Primary and Secondary are the same, keeping the text
                        // distinct from the fill.
                        if (ListView.AllowSelection && item == MouseOverItem)
                        {
                            if (ListView.CheckBoxes)
                            {
                                c = AppGlobalsModule.ActiveColourTheme.ForeGround;
                            }
                            else if (item == ListView.SelectedItem)
                            {
                                c = AppGlobalsModule.ActiveColourTheme.Primary == AppGlobalsModule.ActiveColourTheme.Secondary ? AppGlobalsModule.ActiveColourTheme.BackGround : AppGlobalsModule.ActiveColourTheme.Secondary;
                            }
                            else
                            {
                                c = AppGlobalsModule.ActiveColourTheme.Secondary;
                            }

                        }
                        else
                        {
                            // ListViewExItem.UseColor is read on the type rather than on the item,
                            // so it turns per-item colours on or off for every row at once.
                            c = ListViewExItem.UseColor ? item.Color : AppGlobalsModule.ActiveColourTheme.ForeGround;
                        }
                        using (SolidBrush sb = new SolidBrush(c))
                        {
                            // Without columns only the first subitem is drawn, and only the row's
                            // restored clip applies.
                            if (ListView.UseColumns==false)
                            {
                                e.Graphics.DrawString(item.SubItems[0].Text, Font, sb, indX, indY);
                            }
                            else
                            {
                                foreach (ListViewExSubItem i in item.SubItems)
                                {
                                    // Each cell is clipped to its column width so long text stops
                                    // at the column edge instead of running into the next cell.
                                    int wid = i.ColumnWidth();
                                    if (i == item.SubItems.First() & ListView.CheckBoxes)
                                    {
                                        // The first cell loses the glyph width plus 2 px so later
                                        // cells still line up with the headers. With a 13 px
                                        // glyph, a 100 px first column leaves 85 px for text.
                                        wid -= CheckBoxRenderer.GetGlyphSize(e.Graphics, state).Width + 2;
                                    }
                                    e.Graphics.Clip = new Region(new Rectangle(indX, indY, wid, FontHeight));
                                    e.Graphics.DrawString(i.Text, Font, sb, indX, indY);
                                    indX += wid;
                                }
                            }
                        }
                        // Advances only for visible items, so hidden items leave no gap.
                        indY += FontHeight;
                    }
                }
            }

            /// <summary>
            /// Repaints on key changes so the shift-range highlight appears as soon as Shift goes
            /// down.
            /// </summary>
            private void ClassicSectionPanel_KeyDown(System.Object sender, System.Windows.Forms.KeyEventArgs e)
            {
                Refresh();
            }

            /// <summary>
            /// Repaints on key release so the shift-range highlight clears as soon as Shift comes
            /// up.
            /// </summary>
            private void ClassicSectionPanel_KeyUp(System.Object sender, System.Windows.Forms.KeyEventArgs e)
            {
                Refresh();
            }

            /// <summary>
            /// A plain click selects the hovered row and toggles its checkbox. A shift click moves
            /// the selection to the hovered row, and with checkboxes copies the previous
            /// selection's checked state to every item between the two, using indexes in
            /// ListView.Items. With item 2 checked and selected, a shift click on item 5 checks
            /// items 3 to 5. ItemChecked is raised after every click, whether or not anything
            /// changed.
            /// </summary>
            private void ClassicSectionPanel_Click(object sender, System.EventArgs e)
            {
                if (My.TheComputer.Computer.Keyboard.ShiftKeyDown)
                {
                    // With no earlier selection the hovered row becomes the anchor, so i1 equals
                    // i2 and neither loop runs.
                    if (ListView.SelectedItem == null)
                        ListView.SelectedItem = MouseOverItem;
                    int i1 = ListView.Items.IndexOf(ListView.SelectedItem);
                    ListView.SelectedItem = MouseOverItem;
                    int i2 = ListView.Items.IndexOf(ListView.SelectedItem);
                    if (ListView.CheckBoxes & MouseOverItem != null)
                    {
                        if (i1 < i2)
                        {
                            for (int i = i1 + 1; i <= i2; i++)
                            {
                                ListView.Items[i].Checked = ListView.Items[i1].Checked;
                            }
                        }
                        else if (i1 > i2)
                        {
                            // Walking downward from the anchor itself, the first pass writes the
                            // anchor's own value back, and the rest copy it onto items i2 to i1-1.
                            for (int i = i1, loopTo = i2; i >= loopTo; i -= 1)
                            {
                                ListView.Items[i].Checked = ListView.Items[i1].Checked;

                            }
                        }
                    }
                }
                else
                {
                    // A click below the last row leaves MouseOverItem null, so the selection
                    // becomes null.
                    ListView.SelectedItem = MouseOverItem;
                    if (ListView.CheckBoxes & MouseOverItem != null)
                        MouseOverItem.Checked = !MouseOverItem.Checked;
                }

                ListView.OnItemChecked();
            }

            /// <summary>
            /// Dropping the hover and repainting removes the hot glyph and hover text colour once
            /// the pointer leaves.
            /// </summary>
            private void ClassicSectionPanel_MouseLeave(System.Object sender, System.EventArgs e)
            {
                Cursor = Cursors.Default;
                MouseOverItem = null;
                Refresh();
            }

            private void ClassicSectionPanel_MouseMove(System.Object sender, System.Windows.Forms.MouseEventArgs e)
            {
                // With selection disabled, hover is never tracked, so rows keep their normal
                // colours and clicks only set a null selection.
                if (ListView.AllowSelection == false)
                {
                    Cursor = Cursors.Default;
                    MouseOverItem = null;
                    return;
                }
                // The hovered row is the pointer's Y divided by the row height, rounded down; at a
                // 16 px font, Y = 40 gives row 2. Rows hidden by Visible are skipped here, so
                // the index counts visible items only.
                int my = Convert.ToInt32((Math.Floor(Convert.ToDecimal(e.Y) / Convert.ToDecimal(FontHeight))));
                List<ListViewExItem> shown = Items.Where(i => i.Visible).ToList();
                // A pointer below the last visible row clears the hover and shows the default
                // cursor.
                if (my >= 0 & my < shown.Count)
                {
                    Cursor = Cursors.Hand;
                    MouseOverItem = shown[my];
                }
                else
                {
                    Cursor = Cursors.Default;
                    MouseOverItem = null;
                }
                // Repaints on every pointer move, so hover and the shift range follow the mouse.
                Refresh();
            }

            /// <summary>
            /// Attaches keyboard and mouse handlers once, guarded by this class's own flag.
            /// </summary>
            private void SubscribeToEvents()
            {
                if (EventsSubscribed)
                    return;
                EventsSubscribed = true;
                this.KeyDown += ClassicSectionPanel_KeyDown;
                this.KeyUp += ClassicSectionPanel_KeyUp;
                this.Click += ClassicSectionPanel_Click;
                this.MouseLeave += ClassicSectionPanel_MouseLeave;
                this.MouseMove += ClassicSectionPanel_MouseMove;
            }


        }

        /// <summary>
        /// Lays visible items out as BlockSize tiles from left to right, wrapping to new rows, with
        /// each subitem on its own line inside its tile.
        /// </summary>
        private class BlockSectionPanel : SectionPanel
        {
            public BlockSectionPanel(ListViewEx par, List<ListViewExItem> items) : base(par, items)
            {
            }
            public override int RequiredHeight()
            {
                int ret = 0;
                foreach (ListViewExItem i in Items)
                {
                    if (i.Visible)
                    {
                        ret += ListView.BlockSize.Width;
                    }
                }
                // Each visible tile adds one block width; the tile count over the tiles per row
                // (control width over block width, at least one) gives the number of rows, rounded
                // up, times the block height. With 5 tiles of 100 px in a 400 px control, 5 / 4
                // rounds up to 2 rows, so 80 px at the default 40 px height.
                int perRow = Math.Max(1, ListView.Width / ListView.BlockSize.Width);
                return Convert.ToInt32(Math.Ceiling((double)ret / ListView.BlockSize.Width / perRow) * ListView.BlockSize.Height);
            }
            /// <summary>
            /// Each tile is clipped to BlockSize, so subitem lines beyond the tile height are cut
            /// off.
            /// </summary>
            protected override void OnPaint(PaintEventArgs e)
            {
                if (Items == null)
                    return;
                int indY = 0, indX = 0;
                Size size = ListView.BlockSize;

                e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

                foreach (ListViewExItem item in Items)
                {
                    if (item.Visible)
                    {
                        int offY = 0;
                        e.Graphics.Clip = new Region(new Rectangle(indX, indY, size.Width, size.Height));
                        foreach (ListViewExSubItem i in item.SubItems)
                        {
                            using (SolidBrush sb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.ForeGround))
                                e.Graphics.DrawString(i.Text, Font, sb, indX, indY + offY);
                            offY += FontHeight;
                        }
                        indX += ListView.BlockSize.Width;
                        // The next row starts when less than one block width is left past indX. At
                        // a 400 px width and 100 px blocks, indX reaches 400 after the fourth tile
                        // and wraps, giving four per row, the same count RequiredHeight uses.
                        if ((ListView.Width - ListView.BlockSize.Width) < indX)
                        {
                            indX = 0;
                            indY += ListView.BlockSize.Height;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Header strip shown in pnlHeaders. It draws each column's title and turns the mouse into
        /// edge-dragging for widths, double-click autosize and click-to-sort on the body of a
        /// header.
        /// </summary>
        private class ColumnHeaderPanel : Panel
        {
            private ListViewEx ListView;
            private List<ListViewExColumn> Columns;

            /// <summary>
            /// Index of the column that sorts by each item's TimeStamp rather than its text; -1
            /// means none. It is set through ListViewEx.SetTimeStampIndex.
            /// </summary>
            public int TimeStampIndex = -1;
            private bool EventsSubscribed;
            public ColumnHeaderPanel(ListViewEx par, List<ListViewExColumn> columns)
            {
                ListView = par;
                Columns = columns;
                SubscribeToEvents();
            }
            public override Color BackColor
            {
                get { return AppGlobalsModule.ActiveColourTheme.BackGround; }
                set { base.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround; }
            }
            /// <summary>
            /// Swaps in a new column list when it differs from the current one and repaints in
            /// either case; Populate calls it when it reuses an existing header panel.
            /// </summary>
            public void SetColumns(List<ListViewExColumn> cols)
            {
                if (Columns != cols)
                    Columns = cols;
                Refresh();
            }

            /// <summary>
            /// Column whose right edge is being dragged, or -1 when no drag is in progress.
            /// </summary>
            private int TrackingIndex = -1;
            /// <summary>
            /// Column whose body is under the pointer, or -1 when none is; cleared while the
            /// pointer is over an edge.
            /// </summary>
            private int HighlightIndex = -1;

            /// <summary>
            /// Returns the index of the column whose right edge lies within 2 px of x, or -1. The
            /// last column is never a drag target because painting stretches it to fill the strip.
            /// With widths 100, 80 and 60, x from 98 to 102 gives 0, x from 178 to 182 gives 1, and
            /// x = 240 gives -1.
            /// </summary>
            private int GetOverIndex(int x)
            {
                int ret = 0, total = 0;
                foreach (ListViewExColumn i in Columns)
                {
                    if (Columns.IndexOf(i) == Columns.Count - 1)
                        break;
                    total += i.HeaderWidth;
                    if (x >= total - 2 & x <= total + 2)
                    {
                        return ret;
                    }
                    ret += 1;
                }
                return -1;
            }

            /// <summary>
            /// True between MouseDown and MouseUp; it switches the highlighted header to the
            /// inverted gradient.
            /// </summary>
            private bool MouseIsDown;
            /// <summary>
            /// Returns the column whose span contains x, or -1 past the last one: with widths 100
            /// and 80, x = 150 gives 1 and x = 200 gives -1.
            /// </summary>
            private int GetOverBodyIndex(int x)
            {
                int ret = 0, total = 0;
                foreach (ListViewExColumn i in Columns)
                {
                    total += i.HeaderWidth;
                    if (x < total)
                    {
                        return ret;
                    }
                    ret += 1;
                }
                return -1;
            }

            /// <summary>
            /// One direction flag for all columns, flipped on every sort click, so clicking a
            /// different column also reverses the direction.
            /// </summary>
            private bool SortAscending;
            /// <summary>
            /// Paints the gradient strip and border across the full width, then each header cell.
            /// Widths are adjusted here and stored back into each column's HeaderWidth.
            /// </summary>
            protected override void OnPaint(PaintEventArgs e)
            {
                using (Pen border = new Pen(AppGlobalsModule.ActiveColourTheme.Border))
                using (SolidBrush sb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.ForeGround))
                {
                    Rectangle r = new Rectangle(0, 0, ListView.Width, FontHeight+6);
                    Rectangle t = new Rectangle(0, 0, ListView.Width - 1, FontHeight+5);
                    e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;
                    e.Graphics.FillRectangle(AppGlobals.GenerateGradientBackground(r,SelectedScheme.Standard,270,255),r);
                    e.Graphics.DrawRectangle(border, t);
                    int indX = 0, indCol = 0;
                    foreach (ListViewExColumn i in Columns)
                    {
                        // The last column takes whatever width remains, so the headers always
                        // reach the right edge.
                        if (Columns.IndexOf(i) == Columns.Count - 1)
                        {
                            i.HeaderWidth = Width - indX;
                        }
                        else
                        {
                            // Any column that would leave less than 10 px for each later column is
                            // shrunk. In a 300 px strip with three columns, a 290 px first column
                            // becomes 280 so the remaining two keep 10 px each.
                            int fut = 0;
                            for (int j = (indCol + 1); j < Columns.Count; j++)
                                fut += 10;
                            if (indX + fut + i.HeaderWidth > Width)
                                i.HeaderWidth = Width - (indX + fut);
                        }
                        Rectangle r1 = new Rectangle(indX, 0, i.HeaderWidth, this.FontHeight+6);
                        Rectangle r2 = new Rectangle(indX, 0, i.HeaderWidth, this.FontHeight+5);
                        e.Graphics.Clip = new Region(r1);
                        // Only the hovered header gets the gradient fill, and only when header
                        // clicks are enabled; it shows inverted while the button is down.
                        if (ListView.AllowHeaderClick & Columns.IndexOf(i) == HighlightIndex)
                        {
                            e.Graphics.FillRectangle(AppGlobals.GenerateGradientBackground(r, MouseIsDown ? SelectedScheme.Inverted : SelectedScheme.Upright, 270, 255), r2);
                        }
                        e.Graphics.DrawString(i.Text, Font, sb, new Point(indX+3,3));
                        e.Graphics.DrawRectangle(border, r2);
                        indX += i.HeaderWidth;
                        indCol += 1;
                    }
                }
            }

            /// <summary>
            /// A double-click on a column edge autosizes the column to the left of that edge;
            /// double-clicks elsewhere do nothing.
            /// </summary>
            private void ColumnHeaderPanel_MouseDoubleClick(System.Object sender, System.Windows.Forms.MouseEventArgs e)
            {
                int ind = GetOverIndex(e.X);
                if (ind >= 0)
                {
                    Columns[ind].AutoResize();
                }
            }

            /// <summary>
            /// Pressing on an edge starts a drag of that column; pressing elsewhere sets
            /// TrackingIndex to -1, so MouseMove keeps doing hover tracking.
            /// </summary>
            private void ColumnHeaderPanel_MouseDown(System.Object sender, System.Windows.Forms.MouseEventArgs e)
            {
                TrackingIndex = GetOverIndex(e.X);
                MouseIsDown = true;
                Refresh();
            }

            /// <summary>
            /// While dragging, the new width is the pointer x minus the widths of the columns to
            /// the left. With columns of 100 and 80 px, dragging the second edge to x = 220 makes
            /// it 120. Widths under 10 px are ignored, and the whole list view repaints.
            /// </summary>
            private void ColumnHeaderPanel_MouseMove(System.Object sender, System.Windows.Forms.MouseEventArgs e)
            {
                if (TrackingIndex >= 0)
                {
                    int ofst = 0;
                    for (int i = 0, loopTo = (TrackingIndex - 1); i <= loopTo; i++)
                        ofst += Columns[i].HeaderWidth;
                    int newsize = e.X - ofst;
                    if (newsize >= 10)
                    {
                        Columns[TrackingIndex].HeaderWidth = newsize;
                        ListView.Refresh();
                    }
                }
                else
                {
                    // Outside a drag, an edge shows the split cursor and clears the highlight, and
                    // a body shows the hand. The panel repaints only when the highlighted column
                    // changes.
                    int oldind = HighlightIndex;
                    if (GetOverIndex(e.X) >= 0)
                    {
                        this.Cursor = Cursors.VSplit;
                        HighlightIndex = -1;
                    }
                    else
                    {
                        HighlightIndex = GetOverBodyIndex(e.X);
                        this.Cursor = HighlightIndex >= 0 ? System.Windows.Forms.Cursors.Hand : System.Windows.Forms.Cursors.Default;
                    }
                    if (oldind != HighlightIndex)
                        this.Refresh();
                }
            }

            /// <summary>
            /// Clears the hover highlight and cursor when the pointer leaves the strip.
            /// </summary>
            private void ColumnHeaderPanel_MouseLeave(System.Object sender, System.EventArgs e)
            {
                Cursor = Cursors.Default;
                HighlightIndex = -1;
                Refresh();
            }

            /// <summary>
            /// Ends any drag and then treats the release as a header click. A drag starts on an
            /// edge, where MouseMove has already set HighlightIndex to -1, and that value is not
            /// updated during the drag, so releasing a drag never sorts.
            /// </summary>
            private void ColumnHeaderPanel_MouseUp(System.Object sender, System.Windows.Forms.MouseEventArgs e)
            {
                TrackingIndex = -1;
                MouseIsDown = false;
                Refresh();
                if (HighlightIndex >= 0 && ListView.AllowHeaderClick == true)
                {
                    SortAscending = !SortAscending;
                    if (TimeStampIndex != -1 && TimeStampIndex == HighlightIndex)
                    {
                        // The time stamp sort follows the sort direction and rebuilds the display
                        // before returning.
                        ListView.Items.Sort((x1, x2) => (SortAscending ? 1 : -1) * (x1.TimeStamp > x2.TimeStamp ? 1 : x1.TimeStamp == x2.TimeStamp ? 0 : -1));
                        ListView.Populate();
                        return;
                    }
                    else
                    {
                        // Columns 3 and 4 are fixed positions: their text is parsed with
                        // Convert.ToDateTime and Convert.ToInt32 respectively. In both, null text
                        // sorts before any value regardless of direction. Every other column
                        // compares text with the invariant culture.
                        switch (HighlightIndex)
                        {
                            case 3:
                                {
                                    // Date
                                    ListView.Items.Sort((x1, x2) =>
                                    {
                                        if (x1.SubItems[HighlightIndex].Text == null && x2.SubItems[HighlightIndex].Text == null) return 0;
                                        if (x1.SubItems[HighlightIndex].Text == null) return -1;
                                        if (x2.SubItems[HighlightIndex].Text == null) return 1;
                                        if (SortAscending)
                                            return Convert.ToDateTime(x1.SubItems[HighlightIndex].Text).CompareTo(Convert.ToDateTime(x2.SubItems[HighlightIndex].Text));
                                        else
                                            return Convert.ToDateTime(x2.SubItems[HighlightIndex].Text).CompareTo(Convert.ToDateTime(x1.SubItems[HighlightIndex].Text));
                                    });
                                    break;
                                }

                            case 4:
                                {
                                    // Time
                                    ListView.Items.Sort((x1, x2) =>
                                    {
                                        if (x1.SubItems[HighlightIndex].Text == null && x2.SubItems[HighlightIndex].Text == null) return 0;
                                        if (x1.SubItems[HighlightIndex].Text == null) return -1;
                                        if (x2.SubItems[HighlightIndex].Text == null) return 1;
                                        if (SortAscending)
                                            return Convert.ToInt32(x1.SubItems[HighlightIndex].Text).CompareTo(Convert.ToInt32(x2.SubItems[HighlightIndex].Text));
                                        else
                                            return Convert.ToInt32(x2.SubItems[HighlightIndex].Text).CompareTo(Convert.ToInt32(x1.SubItems[HighlightIndex].Text));
                                    });

                                    break;
                                }

                            default:
                                {
                                    // Alphanumeric
                                    ListView.Items.Sort((x1, x2) => String.Compare((SortAscending == true ? x1 : x2).SubItems[HighlightIndex].Text, (SortAscending == true ? x2 : x1).SubItems[HighlightIndex].Text, StringComparison.InvariantCulture));
                                    break;
                                }
                        }
                    }
                    // Items has been reordered in place, so a full Populate is needed to rebuild
                    // the panels in the new order.
                    ListView.Populate();
                }
            }

            /// <summary>
            /// Repaints on resize because the last column's width is derived from the current
            /// Width.
            /// </summary>
            private void ColumnHeaderPanel_SizeChanged(System.Object sender, System.EventArgs e)
            {
                Refresh();
            }

            private void SubscribeToEvents()
            {
                if (EventsSubscribed)
                    return;
                EventsSubscribed = true;
                this.MouseDoubleClick += ColumnHeaderPanel_MouseDoubleClick;
                this.MouseDown += ColumnHeaderPanel_MouseDown;
                this.MouseMove += ColumnHeaderPanel_MouseMove;
                this.MouseLeave += ColumnHeaderPanel_MouseLeave;
                this.MouseUp += ColumnHeaderPanel_MouseUp;
                this.SizeChanged += ColumnHeaderPanel_SizeChanged;
            }
        }
        /// <summary>
        /// Fills the container with a centred table: a bold row of column titles in the Secondary
        /// colour, then each item's subitems, with a blank line after each item.
        /// </summary>
        private class SummaryPanel : SectionPanel
        {
            public override int RequiredHeight()
            {
                // Claims the whole list view height, so the size-changed handler keeps the panel
                // as tall as the control.
                return ListView.Height;
            }
            public SummaryPanel(ListViewEx par, List<ListViewExItem> items) : base(par, items)
            {
            }

            public override Color BackColor
            {
                get { return AppGlobalsModule.ActiveColourTheme.BackGround; }
                set { base.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround; }
            }
            protected override void OnPaint(PaintEventArgs e)
            {
                // The block is centred vertically by counting one title line plus one line per
                // item. At a height of 445 with 3 items and a 16 px font, (445 - 64) / 2 = 190.5,
                // which Convert.ToInt32 rounds to even, giving 190.
                int x = 0, y = Convert.ToInt32((ListView.Height - ((Items.Count + 1) * FontHeight)) / 2.0);
                foreach (ListViewExColumn i in ListView.Columns)
                    x += i.ColumnWidth;
                // Horizontal centring uses the sum of the column widths: a 543 px control with 300
                // px of columns gives 121.5, which rounds to 122.
                x = Convert.ToInt32((ListView.Width - x) / 2.0);
                using (SolidBrush titleBrush = new SolidBrush(AppGlobalsModule.ActiveColourTheme.Secondary))
                using (SolidBrush infoBrush = new SolidBrush(AppGlobalsModule.ActiveColourTheme.ForeGround))
                using (Font font = new Font(Font, FontStyle.Bold))
                {
                    e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;
                    int indX = x, indY = y;
                    foreach (ListViewExColumn i in ListView.Columns)
                    {
                        e.Graphics.DrawString(i.Text, font, titleBrush, indX, y);
                        indX += i.ColumnWidth;
                    }
                    indY += FontHeight;
                    foreach (ListViewExItem i in Items)
                    {
                        indX = x;
                        foreach (ListViewExSubItem j in i.SubItems)
                        {
                            e.Graphics.DrawString(j.Text, Font, infoBrush, indX, indY);
                            indX += j.ColumnWidth();
                        }
                        // Two lines per item leave an empty line between items.
                        indY += FontHeight * 2;
                    }
                }
            }
        }

        /// <summary>
        /// Paints one page of a flattened list of group headers and items, starting at TopIndex.
        /// The list view's scroll bar and the mouse wheel move it. While painting it builds a map
        /// from pixel rows to items, which MouseMove uses to raise MouseOverItemChanged.
        /// </summary>
        public class SmartPanel : Panel
        {
            public ListViewExItem MouseOverItem = default;
            /// <summary>
            /// Cleared and refilled on every paint. Only rows whose image is drawn in the image
            /// column are entered, so hover detection covers those rows alone.
            /// </summary>
            private Dictionary<int, ListViewExItem> MouseOverDict = new Dictionary<int, ListViewExItem>();
            public event EventHandler MouseOverItemChanged;
            protected ListViewEx ListView;
            /// <summary>
            /// Assigned by Populate; OnMouseWheel writes TopIndex back to it so the scroll bar
            /// follows the wheel.
            /// </summary>
            public ScrollBar Scrollbar = default;
            public SmartPanel(ListViewEx par)
            {
                ListView = par;
                SubscribeToEvents();
            }

            public override Color BackColor
            {
                get { return AppGlobalsModule.ActiveColourTheme.BackGround; }
                set { base.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround; }
            }
            /// <summary>
            /// Flattened display order rebuilt by UpdateItems: each group header is followed by its
            /// items.
            /// </summary>
            private List<SmartItem> Items = new List<SmartItem>();

            /// <summary>
            /// Counts visible entries, group headers included, so it is the number of rows the list
            /// can scroll through.
            /// </summary>
            public int Count
            {
                get
                {
                    int ret = 0;
                    foreach (SmartItem i in Items)
                        if (i.Visible)
                            ret++;
                    return ret;
                }
            }

            private int _TopIndex;

            /// <summary>
            /// Keeps TopIndex between 0 and Count minus ItemsPerPage, applying the lower bound
            /// last. With 50 rows and a 20-row page, 40 becomes 30. With 5 rows the upper bound is
            /// -15, so it becomes 0. Every assignment repaints.
            /// </summary>
            public int TopIndex
            {
                get { return _TopIndex; }
                set { _TopIndex = value; if (_TopIndex > Count - ItemsPerPage) { _TopIndex = Count - ItemsPerPage; } if (_TopIndex < 0) { _TopIndex = 0; } Refresh(); }
            }

            /// <summary>
            /// Row capacity minus one, rounded to nearest: 420 / 16 = 26.25, less 1 gives 25. The
            /// paint loop runs from TopIndex to TopIndex + ItemsPerPage inclusive, so it draws one
            /// row more than this.
            /// </summary>
            public int ItemsPerPage
            {
                get { return Convert.ToInt32((Height / (double)FontHeight) - 1); }
            }

            /// <summary>
            /// Builds a new list on each read; OnPaint reads it once per paint and indexes it by
            /// row.
            /// </summary>
            private List<SmartItem> VisibleItems
            {
                get
                {
                    List<SmartItem> ret = new List<SmartItem>();
                    foreach (SmartItem i in Items)
                        if (i.Visible)
                            ret.Add(i);
                    return ret;
                }
            }
            /// <summary>
            /// Common base so group headers and items can share one flat list; Text and Visible are
            /// read live from the wrapped object.
            /// </summary>
            private abstract class SmartItem
            {
                public enum SmartItemType
                {
                    None,
                    Group,
                    Item
                }
                public abstract SmartItemType Type { get; }
                public abstract string Text { get; }
                public abstract bool Visible { get; }

            }
            private class Group : SmartItem
            {
                public ListViewExGroup Owner;
                public Group(ListViewExGroup par)
                {
                    this.Owner = par;
                }
                public override SmartItemType Type
                {
                    get { return SmartItemType.Group; }
                }
                public override string Text
                {
                    get { return Owner.Text; }
                }
                public override bool Visible
                {
                    get { return Owner.Visible; }
                }
            }

            private class Item : SmartItem
            {
                public ListViewExItem Owner;
                public Item(ListViewExItem par)
                {
                    this.Owner = par;
                }
                public override SmartItemType Type
                {
                    get { return SmartItemType.Item; }
                }

                public override string Text
                {
                    get { return Owner.Text; }
                }
                public override bool Visible
                {
                    get { return Owner.Visible; }
                }
            }

            /// <summary>
            /// Rebuilds the flat list from the owner. With groups, a group with no visible items is
            /// skipped entirely, header included; otherwise its header is followed by its visible
            /// items. Without groups, only the visible items appear. It ends with a repaint.
            /// </summary>
            public void UpdateItems()
            {
                Items.Clear();
                if (ListView.UseGroups)
                {
                    foreach (ListViewExGroup grp in ListView.Groups)
                    {
                        if (grp.VisibleItemCount == 0)
                            continue;
                        Items.Add(new Group(grp));
                        foreach (ListViewExItem item in grp.Items)
                        {
                            if (item.Visible)
                                Items.Add(new Item(item));
                        }
                    }
                }
                else
                {
                    foreach (ListViewExItem item in ListView.Items)
                    {
                        if (item.Visible)
                            Items.Add(new Item(item));
                    }
                }
                Refresh();
            }

            /// <summary>
            /// Paints one row per FontHeight from TopIndex. A group row is a short rule, the group
            /// text at x = 15, then a rule from 20 px past the text to the right edge. An item row
            /// draws each subitem with a nonzero column width, clipped to its cell; when
            /// ImageColumns is set, the first cell shows the item's image instead of text.
            /// </summary>
            protected override void OnPaint(PaintEventArgs e)
            {
                int indY = 0;
                MouseOverDict.Clear();
                using (Pen pen = new Pen(AppGlobals.ActiveColourTheme.Border))
                using (SolidBrush textBrush = new SolidBrush(AppGlobals.ActiveColourTheme.SecondaryText))
                {
                    Region r = e.Graphics.Clip;
                    List<SmartItem> vis = VisibleItems;
                    e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;
                    if (Count > 0)
                    {
                        for (int y = TopIndex, loopTo = TopIndex + ItemsPerPage; y <= loopTo; y++)
                        {
                            // Stops painting once past the last visible entry, so a short list
                            // leaves the rest of the panel blank.
                            if (y >= Count)
                                return;
                            SmartItem it = vis[y];
                            switch (it.Type)
                            {
                                case SmartItem.SmartItemType.Group:
                                    {
                                        e.Graphics.Clip = r;
                                        // Vertical centre of the row for the group rules: indY 32
                                        // with a 16 px font gives 40.
                                        int midY = Convert.ToInt32(indY + FontHeight / 2d);
                                        int txtWidth = Convert.ToInt32(e.Graphics.MeasureString(it.Text, Font).Width);
                                        e.Graphics.DrawLine(pen, 0, midY, 10, midY);
                                        e.Graphics.DrawString(it.Text, this.Font, textBrush, new PointF(15, indY));
                                        e.Graphics.DrawLine(pen, 20 + txtWidth, midY, Width, midY);
                                        break;
                                    }

                                case SmartItem.SmartItemType.Item:
                                    {
                                        var its = (Item)it;
                                        var itm = its.Owner;
                                        int indX = 0;
                                        using (SolidBrush sb = new SolidBrush(ListViewExItem.UseColor ? itm.Color : AppGlobalsModule.ActiveColourTheme.ForeGround))
                                        {
                                            var hlCat = ListViewExItem.get_HighlightCategory(ListView);
                                            // While a highlight category is set, items in any
                                            // other category are drawn at alpha 40 out of 255,
                                            // fading them behind the matching ones.
                                            if (string.IsNullOrEmpty(hlCat) == false && hlCat != itm.Category)
                                            {
                                                sb.Color = Color.FromArgb(40, sb.Color);
                                            }
                                            foreach (ListViewExSubItem i in itm.SubItems)
                                            {
                                                if (i.ColumnWidth() > 0)
                                                {
                                                    var h =  new Region(new Rectangle(indX, indY, i.ColumnWidth(), FontHeight));
                                                    e.Graphics.Clip = h;
                                                    if (ListView.ImageColumns && i == itm.SubItems.First())
                                                    {
                                                        if (itm.Image != null)
                                                        {
                                                            // The image is centred in the first cell. indX is 0
                                                            // there, so no offset is added: a 20 px column and a
                                                            // 16 px image give x = 2.
                                                            int x = Convert.ToInt32(i.ColumnWidth() / 2d - itm.Image.Width / 2.0);
                                                            int y1 = Convert.ToInt32(indY + FontHeight / 2d - itm.Image.Height / 2d);
                                                            e.Graphics.DrawImage(itm.Image, x, y1);
                                                            // Each pixel row from the top of this row to
                                                            // FontHeight below it, inclusive, maps to the item.
                                                            // The shared boundary pixel is overwritten by the
                                                            // next row's entry when that row also has an image.
                                                            for (int y2 = indY, loopTo1 = (indY + FontHeight); y2 <= loopTo1; y2++)
                                                                MouseOverDict[y2] = itm;
                                                        }
                                                    }
                                                    else
                                                    {
                                                        e.Graphics.DrawString(i.Text, Font, sb, indX, indY);
                                                    }
                                                    indX += i.ColumnWidth();
                                                }
                                            }
                                        }

                                        break;
                                    }
                            }
                            indY += FontHeight;
                        }
                    }
                }
            }

            /// <summary>
            /// Scrolls one row per 10 units of wheel delta, upward for positive deltas: a standard
            /// 120-unit notch moves 12 rows. TopIndex clamps the result, and the clamped value is
            /// copied to the scroll bar.
            /// </summary>
            protected override void OnMouseWheel(MouseEventArgs e)
            {
                base.OnMouseWheel(e);
                TopIndex -= Convert.ToInt32(e.Delta / 10d);
                Scrollbar.Value = TopIndex;
            }

            private bool EventsSubscribed;
            private void SubscribeToEvents()
            {
                if (EventsSubscribed)
                    return;
                EventsSubscribed = true;
                this.MouseEnter += SmartPanel_MouseEnter;
                this.MouseMove += SmartPanel_MouseMove;
            }

            /// <summary>
            /// Takes focus when the pointer enters so the panel receives mouse wheel input.
            /// </summary>
            private void SmartPanel_MouseEnter(object sender, System.EventArgs e)
            {
                this.Focus();
            }

            /// <summary>
            /// Raises MouseOverItemChanged only when the mapped item under the pointer changes.
            /// Moving onto an unmapped pixel clears the hover once and raises it once.
            /// </summary>
            private void SmartPanel_MouseMove(System.Object sender, System.Windows.Forms.MouseEventArgs e)
            {
                if (MouseOverDict.ContainsKey(e.Y))
                {
                    if ((MouseOverItem != MouseOverDict[e.Y]))
                    {
                        MouseOverItem = MouseOverDict[e.Y];
                        if (MouseOverItemChanged != null)
                        {
                            MouseOverItemChanged(this, new EventArgs());
                        }
                    }
                }
                else if ((MouseOverItem != null))
                {
                    MouseOverItem = null;
                    if (MouseOverItemChanged != null)
                    {
                        MouseOverItemChanged(this, new EventArgs());
                    }
                }
            }
        }
        #endregion

        #region "Public Events"
        public event EventHandler<EventArgs> SelectedItemChanged;
        public event EventHandler<EventArgs> ItemChecked;
        public event EventHandler MouseOverItemChanged;
        public event EventHandler MouseOverItemClicked;
        #endregion

        #region "Private Items"
        /// <summary>
        /// Holds the selection. The SelectedItem setter always leaves exactly one entry in it,
        /// which may be null.
        /// </summary>
        private List<ListViewExItem> _SelectedItems = new List<ListViewExItem>();
        /// <summary>
        /// Mirrors the SmartPanel's hovered item through SmartPanelMouseOver; no other mode in this
        /// class sets it.
        /// </summary>
        public ListViewExItem MouseOverItem { get; set; }
        #endregion

        #region "Public Properties"
        public ListMode Mode { get; set; }
        public bool CheckBoxes { get; set; }
        public bool ImageColumns { get; set; }
        public bool AllowSelection { get; set; }
        public bool AllowHeaderClick { get; set; }
        /// <summary>
        /// The getter returns the first entry, or null when the list is empty. The setter replaces
        /// the whole list with the value and raises SelectedItemChanged with null event args on
        /// every assignment, even when the item is unchanged.
        /// </summary>
        public ListViewExItem SelectedItem
        {
            get
            {
                return _SelectedItems.Count > 0 ? _SelectedItems[0] : null;
            }
            set
            {
                _SelectedItems.Clear();
                _SelectedItems.Add(value);
                if (SelectedItemChanged is object)
                {
                    SelectedItemChanged(this, null);
                }
            }
        }
        /// <summary>
        /// Returns the live backing list, not a copy, so changes a caller makes to it change the
        /// selection directly.
        /// </summary>
        public List<ListViewExItem> SelectedItems
        {
            get
            {
                return _SelectedItems;
            }
        }
        /// <summary>
        /// Builds a new list on every read by scanning Items for checked entries, in list order.
        /// </summary>
        public List<ListViewExItem> CheckedItems
        {
            get
            {
                List<ListViewExItem> ret = new List<ListViewExItem>();
                foreach (ListViewExItem i in Items)
                {
                    if (i.Checked)
                        ret.Add(i);
                }
                return ret;
            }
        }
        /// <summary>
        /// Raised with null event args after every click on a classic section panel.
        /// </summary>
        protected void OnItemChecked()
        {
            if (ItemChecked is object)
            {
                ItemChecked(this, null);
            }
        }
        public List<ListViewExColumn> Columns
        {
            get
            {
                if (_Columns == null)
                {
                    _Columns = new List<ListViewExColumn>();
                }
                return _Columns;
            }
        }
        public List<ListViewExGroup> Groups
        {
            get
            {
                if (_Groups == null)
                {
                    _Groups = new List<ListViewExGroup>();
                }
                return _Groups;
            }
        }
        public List<ListViewExItem> Items
        {
            get
            {
                if (_Items == null)
                {
                    _Items = new List<ListViewExItem>();
                }
                return _Items;
            }
        }
        #endregion
        #region "Public Methods"
        /// <summary>
        /// Creates the column with a reference back to this list view and appends it, so column
        /// order is call order.
        /// </summary>
        public ListViewExColumn AddColumn(string id, int size)
        {
            ListViewExColumn col = new ListViewExColumn(this, id, size);
            Columns.Add(col);
            return col;
        }
        /// <summary>
        /// Returns the first group whose text equals str exactly, or null when none does.
        /// </summary>
        public ListViewExGroup GetGroupByText(string str)
        {
            ListViewExGroup grp = null;
            foreach (ListViewExGroup i in Groups)
            {
                if (i.Text == str)
                {
                    grp = i;
                    break;
                }
            }
            return grp;
        }
        /// <summary>
        /// With isID true this goes through the three-string overload with empty prefix and suffix;
        /// with false it uses the single-string constructor. Either way the new group is appended
        /// to Groups.
        /// </summary>
        public ListViewExGroup AddGroup(string str, bool isID = true)
        {
            ListViewExGroup grp = null;
            if (isID)
            {
                grp = AddGroup(str, "", "");
            }
            else
            {
                grp = new ListViewExGroup(this, str);
                Groups.Add(grp);
            }
            return grp;
        }
        public ListViewExGroup AddGroup(DateTime dt)
        {
            var grp = new ListViewExGroup(this, dt);
            Groups.Add(grp);
            return grp;
        }
        public ListViewExGroup AddGroup(string id, string pre, string suf)
        {
            var grp = new ListViewExGroup(this, id, pre, suf);
            Groups.Add(grp);
            return grp;
        }
        /// <summary>
        /// Creates the item with its group and image, appends it to Items, and only then adds id as
        /// its first subitem.
        /// </summary>
        public ListViewExItem AddItem(string id, ListViewExGroup grp = null, Image img = null)
        {
            var item = new ListViewExItem(this, grp, img);
            Items.Add(item);
            item.AddSubItem(id);
            return item;
        }
        /// <summary>
        /// Points the item back at this list view before appending it; nothing else about the item
        /// is changed.
        /// </summary>
        public ListViewExItem AddItem(ListViewExItem item)
        {
            item.ListView = this;
            Items.Add(item);
            return item;
        }
        /// <summary>
        /// Tags are compared with == on object, which is reference equality, so a boxed value
        /// matches only the very same box.
        /// </summary>
        public ListViewExItem GetItemByTag(object tag)
        {
            ListViewExItem ret = null;
            foreach (ListViewExItem i in Items)
            {
                if (i.Tag == tag)
                {
                    ret = i;
                    break;
                }
            }
            return ret;
        }

        public int GetScrollPosition()
        {
            return scrVertical.Value;
        }
        public void SetScrollPosition(int value)
        {
            scrVertical.Value = value;
        }
        /// <summary>
        /// Unchecks every item in Items; ItemChecked is not raised.
        /// </summary>
        public void ClearChecked()
        {
            CheckedItems.Clear();
            foreach (ListViewExItem i in Items)
                i.Checked = false;
        }

        /// <summary>
        /// Rebuilds the display for the current Mode inside suspended container layout, then hands
        /// the scroll bar the control it should drive and, if asked, autosizes the columns.
        /// Classic, block and summary modes discard the container's children each time, while smart
        /// mode reuses its SmartPanel. Callers run it after any change to items, groups, columns or
        /// Mode.
        /// </summary>
        public void Populate()
        {
            SmartPanel smart = null;
            pnlContainer.SuspendLayout();

            switch (Mode)
            {
                case ListMode.ClassicList:
                    {
                        pnlContainer.Controls.Clear();
                        if (UseColumns)
                        {
                            // An existing header panel is reused and given the current columns;
                            // otherwise one is created, and the strip is sized to FontHeight + 5.
                            if (pnlHeaders.Controls.Count > 0)
                            {
                                ((ColumnHeaderPanel)pnlHeaders.Controls[0]).SetColumns(Columns);
                            }
                            else
                            {
                                ColumnHeaderPanel h = new ColumnHeaderPanel(this, Columns)
                                {
                                    Dock = DockStyle.Fill
                                };
                                pnlHeaders.Height = FontHeight + 5;
                                pnlHeaders.Controls.Add(h);
                            }
                        }
                        else
                        {
                            pnlHeaders.Height = 0;
                        }
                        pnlHeaders.Visible = UseColumns;
                        pnlContainer.Top = scrVertical.Top;
                        pnlContainer.Height = scrVertical.Height;
                        if (UseGroups & Groups.Count > 0)
                        {
                            // Groups are added last to first because top-docked controls later in
                            // the Controls collection are docked first and sit highest, so
                            // Groups[0] ends up at the top.
                            for (int i = Groups.Count - 1; i >= 0; i--)
                            {
                                var grp = Groups[i];
                                if (grp.VisibleItemCount == 0)
                                    continue;
                                GroupBox grpBox = new GroupBox
                                {
                                    ListStyle = true,
                                    BackColor = AppGlobalsModule.ActiveColourTheme.BackGround,
                                    ForeColor = AppGlobalsModule.ActiveColourTheme.Secondary,
                                    Text = grp.Text
                                };
                                grp.Control = grpBox;
                                ClassicSectionPanel pnl = new ClassicSectionPanel(this, grp.Items)
                                {
                                    Dock = DockStyle.Top
                                };
                                pnl.Height = pnl.RequiredHeight();
                                grpBox.Controls.Add(pnl);
                                grpBox.Dock = DockStyle.Top;
                                grpBox.AutoSize = true;
                                pnlContainer.Controls.Add(grpBox);
                            }
                        }
                        else
                        {
                            ClassicSectionPanel pnl = new ClassicSectionPanel(this, Items)
                            {
                                Dock = DockStyle.Top
                            };
                            pnl.Height = pnl.RequiredHeight();
                            pnlContainer.Controls.Add(pnl);
                        }
                        // The previous scroll offset is kept when the rebuilt container can still
                        // reach it; otherwise the scroll bar goes back to 0.
                        if ((scrVertical.Value <= pnlContainer.VerticalScroll.Maximum))
                            pnlContainer.VerticalScroll.Value = scrVertical.Value;
                        else
                            scrVertical.Value = 0;
                        break;
                    }

                case ListMode.BlockItemList:
                    {
                        pnlContainer.Controls.Clear();
                        pnlHeaders.Visible = false;
                        pnlContainer.Top = scrVertical.Top;
                        pnlContainer.Height = scrVertical.Height;
                        // Builds block tiles with the same reverse group order and top docking as
                        // classic mode, but with no header strip.
                        if (UseGroups & Groups.Count > 0)
                        {
                            for (int i = Groups.Count - 1; i >= 0; i--)
                            {
                                var grp = Groups[i];
                                if (grp.VisibleItemCount == 0)
                                    continue;
                                GroupBox grpBox = new GroupBox
                                {
                                    ListStyle = true,
                                    BackColor = AppGlobalsModule.ActiveColourTheme.BackGround,
                                    ForeColor = AppGlobalsModule.ActiveColourTheme.Secondary,
                                    Text = grp.Text
                                };
                                grp.Control = grpBox;
                                BlockSectionPanel pnl = new BlockSectionPanel(this, grp.Items)
                                {
                                    Dock = DockStyle.Top
                                };
                                pnl.Height = pnl.RequiredHeight();
                                grpBox.Controls.Add(pnl);
                                grpBox.Dock = DockStyle.Top;
                                grpBox.AutoSize = true;
                                pnlContainer.Controls.Add(grpBox);
                            }
                        }
                        else
                        {
                            BlockSectionPanel pnl = new BlockSectionPanel(this, Items)
                            {
                                Dock = DockStyle.Top
                            };
                            pnl.Height = pnl.RequiredHeight();
                            pnlContainer.Controls.Add(pnl);
                        }

                        break;
                    }

                case ListMode.SmartList:
                    {
                        if (UseColumns)
                        {
                            if (ImageColumns && Columns.First() != ImageColumn)
                            {
                                Columns.Insert(0, ImageColumn);
                            }
                            if (pnlHeaders.Controls.Count > 0)
                            {
                                ((ColumnHeaderPanel)pnlHeaders.Controls[0]).SetColumns(Columns);
                            }
                            else
                            {
                                ColumnHeaderPanel h = new ColumnHeaderPanel(this, Columns)
                                {
                                    Dock = DockStyle.Fill
                                };
                                pnlHeaders.Height = FontHeight + 5;
                                pnlHeaders.Controls.Add(h);
                            }
                        }

                        pnlHeaders.Visible = UseColumns;
                        pnlContainer.Top = scrVertical.Top;
                        pnlContainer.Height = scrVertical.Height;
                        // The SmartPanel is created only when the container does not already hold
                        // one, so its event subscriptions are attached once and survive later
                        // Populate calls.
                        if (pnlContainer.Controls.Count == 0 || pnlContainer.Controls[0] is SmartPanel == false)
                        {
                            pnlContainer.Controls.Clear();
                            smart = new SmartPanel(this);
                            smart.MouseOverItemChanged += SmartPanelMouseOver;
                            smart.Click += SmartPanelItemClicked;
                            smart.Dock = DockStyle.Fill;
                            pnlContainer.Controls.Add(smart);
                        }
                        else
                        {
                            smart = (SmartPanel)pnlContainer.Controls[0];
                        }

                        smart.UpdateItems();
                        smart.Scrollbar = scrVertical;
                        // The stored scroll value is clamped by the TopIndex setter, so a value
                        // too large for the new item count still gives a valid page.
                        smart.TopIndex = scrVertical.Value;
                        break;
                    }

                case ListMode.SummaryList:
                    {
                        pnlContainer.Controls.Clear();
                        pnlHeaders.Visible = false;
                        pnlContainer.Top = scrVertical.Top;
                        pnlContainer.Height = scrVertical.Height;
                        // The summary panel fills the container and ignores groups and the header
                        // strip.
                        var pnl = new SummaryPanel(this, Items)
                        {
                            Dock = DockStyle.Fill
                        };
                        pnlContainer.Controls.Add(pnl);
                        break;
                    }
            }

            pnlContainer.Width = Width;
            pnlContainer.ResumeLayout();
            // In smart mode the scroll bar drives the SmartPanel's row index; in every other mode
            // it drives the container panel.
            if (Mode == ListMode.SmartList)
            {
                scrVertical.Control = smart;
            }
            else
            {
                scrVertical.Control = pnlContainer;
            }

            scrVertical.Refresh();

            // Runs on every Populate, including the ones after a header sort, so manual column
            // widths are recalculated while AutosizeColumns is on.
            if (AutosizeColumns && Items.Count > 0)
            {
                foreach (var col in Columns)
                    col.AutoResize();
            }
        }

        /// <summary>
        /// Has no effect until a header panel exists, that is until Populate has run once in
        /// classic or smart mode with UseColumns on.
        /// </summary>
        public void SetTimeStampIndex(int idx)
        {
            if (pnlHeaders.Controls.Count > 0)
            {
                ((ColumnHeaderPanel)pnlHeaders.Controls[0]).TimeStampIndex = idx;
            }
        }

        /// <summary>
        /// Repaints a control and then, recursively, every descendant, parents before children.
        /// </summary>
        private void ForceRefresh(Control ctrl)
        {
            ctrl.Refresh();
            foreach (Control i in ctrl.Controls)
                ForceRefresh(i);
        }
        public void ForceUpdate()
        {
            ForceRefresh(this);
        }

        /// <summary>
        /// Copies the SmartPanel's hovered item onto the list view and re-raises the event with the
        /// list view as sender.
        /// </summary>
        private void SmartPanelMouseOver(object sender, EventArgs e)
        {
            MouseOverItem = ((SmartPanel)sender).MouseOverItem;
            if (MouseOverItemChanged != null)
            {
                MouseOverItemChanged(this, e);
            }
        }
        /// <summary>
        /// Forwards a SmartPanel click only while an item is hovered, which in practice means a row
        /// whose image is drawn.
        /// </summary>
        private void SmartPanelItemClicked(object sender, EventArgs e)
        {
            if (MouseOverItem != null && MouseOverItemClicked!=null )
            {
                MouseOverItemClicked(this, e);
            }
        }
        /// <summary>
        /// Writes a header line of column titles, then one line per visible item. Every field is
        /// wrapped in quotes, and each quote inside it is doubled, so He said "hi" becomes "He said
        /// ""hi""". The file is overwritten rather than appended to.
        /// </summary>
        public void ExportToCSV(string path)
        {
            using (System.IO.StreamWriter sw = new System.IO.StreamWriter(path, false))
            {
                int i = 0;
                foreach (var c in Columns)
                {
                    //write subitem with all quotes replaced
                    sw.Write("\"" + c.Text.Replace("\"", "\"\"") + "\"");

                    //comma except on last one
                    if (Columns.Count - 1 != i)
                    {
                        sw.Write(",");
                    }
                    i++;
                }
                sw.Write(Environment.NewLine);
                i = 0;
                foreach (var item in Items)
                {
                    if (item.Visible)
                    {
                        int c = 0;
                        foreach (var si in item.SubItems)
                        {
                            //write subitem with all quotes replaced
                            sw.Write("\"" + si.Text.Replace("\"", "\"\"") + "\"");

                            //comma except on last one
                            if (Columns.Count - 1 != c)
                            {
                                sw.Write(",");
                            }
                            c++;
                        }
                        if (Items.Count - 1 != i)
                        {
                            sw.Write(Environment.NewLine);
                        }
                        i++;
                    }
                }
                sw.Flush();
            }
        }



        #endregion

        /// <summary>
        /// Clicking the container's own background gives the control focus.
        /// </summary>
        private void pnlContainer_Click(object sender, EventArgs e)
        {
            this.Focus();
        }
    }
}
