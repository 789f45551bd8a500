/*
 * Holds the data behind a ListViewEx: columns, groups, items and sub-items, each a Control used
 * mainly to carry Text and Visible. Items keep references to their list and group. A sub-item
 * copies its ListView from the item it is built for, so the item's ListView must be set before
 * AddSubItem is called. A column and a sub-item are matched by index: the sub-item's position in
 * its item's SubItems picks the column at the same position in ListView.Columns. The highlight
 * category lives in one static dictionary keyed by list view, so it is shared by all items of a
 * list rather than held per item.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public class ListViewExColumn : Control
    {
        public ListViewEx ListView { get; set; }

        /// <summary>
        /// Backs both ColumnWidth and HeaderWidth, so setting either one changes what the other
        /// returns.
        /// </summary>
        private int _ColumnWidth;

        public int ColumnWidth
        {
            get
            {
                // A hidden column reports 0 but keeps its stored width, so making it visible again
                // restores the old value.
                if (!Visible) return 0;
                return _ColumnWidth;
            }
            set
            {

                // Widths below 10 are raised to 10. For example, setting 4 stores 10, and an
                // AutoResize that finds no matching sub-items (width 0) also ends at 10.
                if (value < 10) value = 10;

                _ColumnWidth = value;
            }
        }

        public int HeaderWidth
        {
            get
            {
                if (!Visible) return 0;
                return _ColumnWidth;
            }
            set
            {

                if (value < 10) value = 10;

                _ColumnWidth = value;
            }
        }

        public ListViewExColumn()
        {
        }

        public ListViewExColumn(ListViewEx par, string str, int width)
        {
            ListView = par;
            ColumnWidth = width;
            Text = str;
        }

        /// <summary>
        /// Sizes the column to its widest cell. The column's own index in ListView.Columns picks
        /// the sub-item to measure in each item, and items with too few sub-items are skipped. The
        /// result goes through the ColumnWidth setter and the list is then repainted. ListView must
        /// be set and must contain this column.
        /// </summary>
        public void AutoResize()
        {
            var index = ListView.Columns.IndexOf(this);
            var width = 0;

            foreach (ListViewExItem item in ListView.Items)
            {

                if (index < item.SubItems.Count)
                {

                    // Text is measured in the list's font plus 10 pixels of padding, so text
                    // measuring 62 pixels gives 72, and the largest value over all items is kept.
                    var temp = TextRenderer.MeasureText(item.SubItems[index].Text, ListView.Font).Width + 10;
                    if (temp > width) width = temp;
                }

            }

            ColumnWidth = width;
            ListView.Refresh();

        }
    }

    public class ListViewExGroup : Control, ITranslatable
    {

        public Control Control { get; set; }
        public List<ListViewExItem> Items { get; set; } = new List<ListViewExItem>();
        public ListViewEx ListView { get; set; }
        public string Identifier { get; set; }
        public string Prefix { get; set; }
        public string Suffix { get; set; }


        /// <summary>
        /// Counts only items whose Visible is true, so an empty group or one with every item hidden
        /// gives 0.
        /// </summary>
        public int VisibleItemCount
        {
            get
            {
                var count = 0;

                foreach (var item in Items)
                {
                    if (item.Visible) count += 1;
                }

                return count;
            }
        }

        public void LoadString()
        {
            // Null Prefix or Suffix adds nothing, because string concatenation treats null as
            // empty.
            Text = Prefix + AppGlobalsModule.LoadStr(Identifier) + Suffix;
        }

        public ListViewExGroup()
        {
        }

        public ListViewExGroup(ListViewEx par, string str)
        {
            ListView = par;
            Text = str;
        }

        public ListViewExGroup(ListViewEx par, DateTime dt)
        {
            ListView = par;
            // Uses a two-digit day, the abbreviated month name, a four-digit year and a 24-hour
            // time, all taken from the current culture.
            Text = dt.ToString("dd/MMM/yyyy HH:mm:ss");
        }

        public ListViewExGroup(ListViewEx par, string id, string pre, string suf)
        {
            ListView = par;
            Identifier = id;
            Prefix = pre;
            Suffix = suf;

            // Runs after all three parts are stored, so the first Text is already built from them.
            LoadString();
        }
    }

    public class ListViewExItem : Control
    {
        public Image Image { get; set; }
        public List<ListViewExSubItem> SubItems { get; set; } = new List<ListViewExSubItem>();
        public ListViewEx ListView { get; set; }
        public ListViewExGroup Group { get; set; }
        public Control Control { get; set; }
        public List<ListViewExItem> Children { get; set; } = new List<ListViewExItem>();
        public DateTime TimeStamp { get; set; }
        public string Category { get; set; }
        public bool Checked { get; set; }
        public Point Position { get; set; }
        /// <summary>
        /// The initializer runs for each new item, so every item takes the theme's foreground
        /// colour as it is when the item is created.
        /// </summary>
        public Color Color { get; set; } = AppGlobalsModule.ActiveColourTheme.ForeGround;

        /// <summary>
        /// Every item in the same ListView reads and writes one shared entry. ListView must be
        /// non-null because it is used as the dictionary key.
        /// </summary>
        public string HighlightCategory
        {
            get
            {
                return get_HighlightCategory(ListView);
            }
            set
            {
                set_HighlightCategory(ListView, value);
            }
        }


        /// <summary>
        /// A list view with no entry yet gives an empty string.
        /// </summary>
        public static string get_HighlightCategory(ListViewEx lvw)
        {
            var category = "";
            if (HighlightDictionary.ContainsKey(lvw))
            {
                category = HighlightDictionary[lvw];
            }
            return category;
        }

        public static void set_HighlightCategory(ListViewEx lvw, string value)
        {
            // Adds a new entry or overwrites the existing one, so each list view keeps at most one
            // value.
            if (HighlightDictionary.ContainsKey(lvw))
            {
                HighlightDictionary[lvw] = value;
            }
            else
            {
                HighlightDictionary.Add(lvw, value);
            }
        }

        public override string Text
        {
            get
            {
                // When sub-items exist, Text is read from the first one. The setter therefore only
                // changes what is read while SubItems is empty.
                if (SubItems.Count > 0)
                {
                    return SubItems[0].Text;
                }
                else
                {
                    return base.Text;
                }
            }
            set
            {
                base.Text = value;
            }
        }

        public ListViewExSubItem AddSubItem(string str)
        {
            var subItem = new ListViewExSubItem(this, str);
            SubItems.Add(subItem);
            return subItem;
        }

        public void SetGroup(ListViewExGroup grp)
        {
            Group = grp;
            // Links the item and group both ways. The Contains check stops the same item from
            // being added twice to a group's Items.
            if (!grp.Items.Contains(this)) grp.Items.Add(this);
        }

        public static bool UseColor { get; set; } = true;
        private static Dictionary<ListViewEx, string> HighlightDictionary { get; set; } = new Dictionary<ListViewEx, string>();

        public ListViewExItem(ListViewEx par, ListViewExGroup grp = null, Image img = null)
        {
            ListView = par;
            Group = grp;
            Image = img;

            // Unlike SetGroup, this adds the item without a duplicate check. A null group leaves
            // the item ungrouped.
            if (grp != null)
            {
                grp.Items.Add(this);
            }
        }


    }

    public class ListViewExSubItem : Control
    {
        public ListViewEx ListView { get; set; }
        public ListViewExItem Item { get; set; }

        public ListViewExSubItem(ListViewExItem par, string str)
        {
            ListView = par.ListView;
            Item = par;
            Text = str;
        }

        /// <summary>
        /// Width of the column at this sub-item's position; for example, the third sub-item uses
        /// Columns[2]. It gives 0 when the list has fewer columns, and a hidden column also reports
        /// 0.
        /// </summary>
        public int ColumnWidth()
        {
            var index = Item.SubItems.IndexOf(this);
            if (ListView.Columns.Count > index)
            {
                return ListView.Columns[index].ColumnWidth;
            }
            else
            {
                return 0;
            }
        }

    }
}
