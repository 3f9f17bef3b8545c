// Stand-in for UtilityLibrary.WinControls.TextComboBox, a third-party combo box that draws its own
// text items. ToolBarUse drops the border for use on a tool bar.
using System.Drawing;
using System.Windows.Forms;

namespace UtilityLibrary.WinControls
{
    public class TextComboBox : ComboBox
    {
        public bool ToolBarUse
        {
            get { return FlatStyle == FlatStyle.Flat; }
            set { FlatStyle = value ? FlatStyle.Flat : FlatStyle.Standard; }
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            e.DrawBackground();
            if (e.Index >= 0)
                TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            e.DrawFocusRectangle();
            base.OnDrawItem(e);
        }
    }
}
