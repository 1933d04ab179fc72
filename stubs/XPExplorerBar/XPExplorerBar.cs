// Stand-in for the XPExplorerBar library (no package of that name is served): Expando, a titled
// panel that stacks its items under the title, and TaskItem, a link-like button as high as its
// text; with the settings that the main program's designer sets.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace XPExplorerBar
{
    public class HeaderSettings
    {
        public int Margin { get; set; }
        public Image NormalArrowDown { get; set; }
        public Image NormalArrowDownHot { get; set; }
        public Image NormalArrowUp { get; set; }
        public Image NormalArrowUpHot { get; set; }
        public Image NormalBackImage { get; set; }
        public Color NormalTitleColor { get; set; } = Color.Navy;
        public Color NormalTitleHotColor { get; set; }
        public Font TitleFont { get; set; } = SystemFonts.DefaultFont;
    }

    public class ExpandoSettings
    {
        public Color NormalBackColor { get; set; } = Color.White;
        public Color SpecialBackColor { get; set; }
    }

    public class TaskItemSettings
    {
        public FontStyle FontDecoration { get; set; }
        public Color HotLinkColor { get; set; }
        public Color LinkColor { get; set; } = Color.Blue;
    }

    public class ItemCollection
    {
        readonly Expando owner;
        internal ItemCollection(Expando owner) { this.owner = owner; }
        public void AddRange(Control[] items) { foreach (var item in items) owner.Add(item); }
    }

    public class Expando : Panel, ISupportInitialize
    {
        const int TitleHeight = 25;

        public Expando()
        {
            Items = new ItemCollection(this);
            SetStyle(ControlStyles.ResizeRedraw, true);
        }

        /// <summary>
        /// Animate, ExpandedHeight and the header's arrow and back images are only stored in this
        /// stub, so the panel never collapses or expands and shows a plain title bar; the
        /// XPExplorerBar Expando collapses and expands when its title is clicked, animated when
        /// Animate is set.
        /// </summary>
        public bool Animate { get; set; }
        public bool AutoLayout { get; set; }
        public int ExpandedHeight { get; set; }
        public HeaderSettings CustomHeaderSettings { get; } = new HeaderSettings();
        public ExpandoSettings CustomSettings { get; } = new ExpandoSettings();
        public ItemCollection Items { get; }

        internal void Add(Control item)
        {
            item.SetBounds(CustomHeaderSettings.Margin, 0, Width - 2 * CustomHeaderSettings.Margin, 0, BoundsSpecified.X | BoundsSpecified.Width);
            item.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            Controls.Add(item);
        }

        public void BeginInit() { }
        public void EndInit() { BackColor = CustomSettings.NormalBackColor; }

        // With AutoLayout the items stack under the title, as the designer placed them (from 33,
        // 4 pixels apart), and the panel's height follows them.
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            if (!AutoLayout || Controls.Count == 0) return;
            int top = TitleHeight + 8;
            foreach (Control item in Controls)
            {
                item.Top = top;
                top = item.Bottom + 4;
            }
            Height = top + 7;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.FillRectangle(SystemBrushes.Control, 0, 0, Width, TitleHeight);
            TextRenderer.DrawText(e.Graphics, Text, CustomHeaderSettings.TitleFont, new Rectangle(6, 0, Width - 6, TitleHeight),
                CustomHeaderSettings.NormalTitleColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
        }
    }

    public class TaskItem : Button
    {
        public TaskItem()
        {
            FlatStyle = FlatStyle.Flat;
            FlatAppearance.BorderSize = 0;
            Cursor = Cursors.Hand;
        }

        public TaskItemSettings CustomSettings { get; } = new TaskItemSettings();

        // The item is as high as its text, wrapped at its width (at least one 16-pixel line).
        protected override void OnTextChanged(System.EventArgs e)
        {
            base.OnTextChanged(e);
            if (Width > 0) Height = System.Math.Max(16, TextRenderer.MeasureText(Text, Font, new Size(Width, 0), TextFormatFlags.WordBreak).Height);
        }

        /// <summary>
        /// HotLinkColor is never used here, so the text keeps LinkColor under the mouse, unlike
        /// XPExplorerBar's TaskItem, which switches to the hot color on hover.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            e.Graphics.Clear(Parent != null ? Parent.BackColor : BackColor);
            TextRenderer.DrawText(e.Graphics, Text, new Font(Font, CustomSettings.FontDecoration), ClientRectangle,
                Enabled ? CustomSettings.LinkColor : SystemColors.GrayText, TextFormatFlags.Left | TextFormatFlags.Top | TextFormatFlags.WordBreak);
        }
    }
}
