// Stand-in for the Magic library's TabControl and TabPage (Crownwood.Magic.Controls), which is not
// to be had. A strip of page buttons above the page area; each page is a Panel shown below the
// 25-pixel strip while it is the selected one. Only the members the console's designer uses.
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace Crownwood.Magic.Controls
{
    /// <summary>
    /// Pages are Panels laid out below a 25-pixel strip of buttons sized to their titles. Only the
    /// selected page is visible, and a mouse press on a button selects its page. TabPageCollection
    /// adds each page as a child control and removes it again, then calls PagesChanged so that the
    /// selection moves to a remaining page when needed.
    /// </summary>
    public class TabPage : Panel
    {
        private string title = "";

        public string Title
        {
            get { return title; }
            set { title = value; if (Parent != null) Parent.Invalidate(); }
        }

        public Icon Icon { get; set; }

        public int ImageIndex { get; set; }

        public bool Selected
        {
            get { TabControl owner = Parent as TabControl; return owner != null && owner.SelectedTab == this; }
            set { TabControl owner = Parent as TabControl; if (value && owner != null) owner.SelectedTab = this; }
        }
    }

    public class TabControl : Control
    {
        public enum HideTabsModes { ShowAlways, HideAlways, HideUsingLogic, HideWithoutMouse }

        private const int StripHeight = 25;
        private readonly TabPageCollection pages;
        private TabPage selected;

        public TabControl()
        {
            pages = new TabPageCollection(this);
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public Color ButtonActiveColor { get; set; }
        public Color ButtonInactiveColor { get; set; }
        public Color TextColor { get; set; } = Color.Black;
        public HideTabsModes HideTabsMode { get; set; }
        /// <summary>
        /// HotTrack, IDEPixelArea, PositionTop and BorderStyle are only stored, and nothing here
        /// reads them. The strip is always drawn flat across the top, whereas in the Magic control
        /// these properties change how and where the tabs are drawn.
        /// </summary>
        public bool HotTrack { get; set; }
        public bool IDEPixelArea { get; set; }
        public bool PositionTop { get; set; }
        public BorderStyle BorderStyle { get; set; }

        public TabPageCollection TabPages
        {
            get { return pages; }
        }

        public TabPage SelectedTab
        {
            get { return selected; }
            set
            {
                selected = value;
                foreach (TabPage page in pages)
                    page.Visible = page == selected;
                LayoutPages();
                Invalidate();
            }
        }

        // Set by the designer before the pages are added; then it names the page to show first.
        public int SelectedIndex
        {
            get { return pages.IndexOf(selected); }
            set { if (value >= 0 && value < pages.Count) SelectedTab = pages[value]; }
        }

        // With HideUsingLogic the strip is left out while there is no choice to make.
        private bool StripShown
        {
            // HideAlways and HideWithoutMouse both leave the strip out here, even while the mouse
            // is over the control. LayoutPages still places the pages below the empty 25-pixel
            // band.
            get { return HideTabsMode == HideTabsModes.ShowAlways || (HideTabsMode == HideTabsModes.HideUsingLogic && pages.Count > 1); }
        }

        // A page selected before it is added stays the choice; removing the selected page
        // selects the first one left.
        internal void PagesChanged(TabPage removed)
        {
            if (selected == null || selected == removed)
                selected = pages.Count > 0 ? pages[0] : null;
            SelectedTab = selected;
        }

        private void LayoutPages()
        {
            foreach (TabPage page in pages)
                page.SetBounds(0, StripHeight, Width, Height - StripHeight);
        }

        protected override void OnResize(System.EventArgs e)
        {
            base.OnResize(e);
            LayoutPages();
        }

        private Rectangle ButtonBounds(int index)
        {
            int left = 0;
            for (int i = 0; i < index; i++)
                left += ButtonWidth(pages[i]);
            return new Rectangle(left, 2, ButtonWidth(pages[index]), StripHeight - 4);
        }

        private int ButtonWidth(TabPage page)
        {
            return TextRenderer.MeasureText(page.Title, Font).Width + (page.Icon != null ? 28 : 12);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!StripShown)
                return;
            for (int i = 0; i < pages.Count; i++)
            {
                Rectangle bounds = ButtonBounds(i);
                Color back = pages[i] == selected ? ButtonActiveColor : ButtonInactiveColor;
                if (back.A > 0)
                    using (Brush brush = new SolidBrush(back))
                        e.Graphics.FillRectangle(brush, bounds);
                int textLeft = bounds.Left + 6;
                if (pages[i].Icon != null)
                {
                    e.Graphics.DrawIcon(pages[i].Icon, new Rectangle(textLeft, bounds.Top + 2, 16, 16));
                    textLeft += 16;
                }
                TextRenderer.DrawText(e.Graphics, pages[i].Title, Font, new Point(textLeft, bounds.Top + 3), TextColor);
                if (pages[i] == selected)
                    e.Graphics.DrawRectangle(Pens.White, bounds.Left, bounds.Top, bounds.Width - 1, bounds.Height - 1);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (!StripShown)
                return;
            for (int i = 0; i < pages.Count; i++)
                if (ButtonBounds(i).Contains(e.Location))
                    SelectedTab = pages[i];
        }
    }

    public class TabPageCollection : CollectionBase
    {
        private readonly TabControl owner;

        internal TabPageCollection(TabControl owner)
        {
            this.owner = owner;
        }

        public TabPage this[int index]
        {
            get { return (TabPage) List[index]; }
        }

        public void AddRange(TabPage[] pages)
        {
            foreach (TabPage page in pages)
                List.Add(page);
        }

        public void Insert(int index, TabPage page)
        {
            List.Insert(index, page);
        }

        public int IndexOf(TabPage page)
        {
            return List.IndexOf(page);
        }

        protected override void OnInsertComplete(int index, object value)
        {
            owner.Controls.Add((TabPage) value);
            owner.PagesChanged(null);
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            owner.Controls.Remove((TabPage) value);
            owner.PagesChanged((TabPage) value);
        }

        protected override void OnClear()
        {
            foreach (TabPage page in List)
                owner.Controls.Remove(page);
        }

        protected override void OnClearComplete()
        {
            owner.PagesChanged(owner.SelectedTab);
        }
    }
}
