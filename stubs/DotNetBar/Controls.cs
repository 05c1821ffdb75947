// Stand-in for the outside control library DevComponents.DotNetBar: the panel, the splitter that
// collapses a panel, and the grid. Only what the app calls, doing the real work.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
    /// <summary>A panel drawn by its Style. While ColorSchemeStyle is StyleManagerControlled, the
    /// colours of its scheme parts come from the StyleManager's current style.</summary>
    public class PanelEx : Panel
    {
        public PanelEx() { StyleManager.StyleChanged += Restyle; }

        public Color CanvasColor { get; set; }
        public eDotNetBarStyle ColorSchemeStyle { get; set; }
        /// <summary>The background while disabled; Color.Empty keeps the usual one.</summary>
        public Color DisabledBackColor { get; set; }
        public ItemStyle Style { get; } = new ItemStyle();

        public override Color BackColor
        {
            get => !Enabled && !DisabledBackColor.IsEmpty ? DisabledBackColor : Shown(Style.BackColor1, base.BackColor);
            set => base.BackColor = value;
        }

        public override Color ForeColor
        {
            get => Shown(Style.ForeColor, base.ForeColor);
            set => base.ForeColor = value;
        }

        private Color Shown(ColorEx color, Color otherwise) =>
            ColorSchemeStyle == eDotNetBarStyle.StyleManagerControlled && color.ColorSchemePart != eColorSchemePart.None ? StyleManager.SchemeColor(color.ColorSchemePart)
            : color.Color.IsEmpty ? otherwise : color.Color;

        private void Restyle(object sender, EventArgs e)
        {
            OnBackColorChanged(EventArgs.Empty);
            OnForeColorChanged(EventArgs.Empty);
            Invalidate(true);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Style.Border != eBorderType.SingleLine) return;
            using (var pen = new Pen(Shown(Style.BorderColor, ForeColor)))
                e.Graphics.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
        }

        protected override void Dispose(bool disposing)
        {
            StyleManager.StyleChanged -= Restyle;
            base.Dispose(disposing);
        }
    }

    /// <summary>A splitter that a click collapses and expands: collapsed, its ExpandableControl is
    /// hidden, and expanded again at its former size. Dragging it resizes as a Splitter does. It is drawn in its back colours (the hot
    /// ones under the mouse); a colour with a scheme part comes from the StyleManager's style.</summary>
    public class ExpandableSplitter : Splitter
    {
        private bool expanded = true;
        private Size expandedSize;
        private Point downAt;
        private Rectangle downBounds;

        public ExpandableSplitter() { StyleManager.StyleChanged += Restyle; }

        public Control ExpandableControl { get; set; }

        public bool Expanded
        {
            get => expanded;
            set
            {
                if (value == expanded) return;
                expanded = value;
                if (ExpandableControl is null) return;
                // The size is kept while collapsed: a drag of the collapsed splitter changes nothing.
                if (!value) expandedSize = ExpandableControl.Size;
                else ExpandableControl.Size = expandedSize;
                ExpandableControl.Visible = value;
            }
        }

        public Color BackColor2 { get; set; }
        public eColorSchemePart BackColorSchemePart { get; set; }
        public eColorSchemePart BackColor2SchemePart { get; set; }
        public Color HotBackColor { get; set; }
        public Color HotBackColor2 { get; set; }
        public eColorSchemePart HotBackColorSchemePart { get; set; }
        public eColorSchemePart HotBackColor2SchemePart { get; set; }
        public Color ExpandFillColor { get; set; }
        public eColorSchemePart ExpandFillColorSchemePart { get; set; }
        public Color ExpandLineColor { get; set; }
        public eColorSchemePart ExpandLineColorSchemePart { get; set; }
        public Color GripDarkColor { get; set; }
        public eColorSchemePart GripDarkColorSchemePart { get; set; }
        public Color GripLightColor { get; set; }
        public eColorSchemePart GripLightColorSchemePart { get; set; }
        public Color HotExpandFillColor { get; set; }
        public eColorSchemePart HotExpandFillColorSchemePart { get; set; }
        public Color HotExpandLineColor { get; set; }
        public eColorSchemePart HotExpandLineColorSchemePart { get; set; }
        public Color HotGripDarkColor { get; set; }
        public eColorSchemePart HotGripDarkColorSchemePart { get; set; }
        public Color HotGripLightColor { get; set; }
        public eColorSchemePart HotGripLightColorSchemePart { get; set; }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            downAt = e.Location;
            downBounds = Bounds;
            base.OnMouseDown(e);
        }

        /// <summary>A press and release on the same spot that did not move the splitter is a click.</summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (e.Button == MouseButtons.Left && e.Location == downAt && Bounds == downBounds) Expanded = !Expanded;
        }

        protected override void OnMouseEnter(EventArgs e) { base.OnMouseEnter(e); Invalidate(); }
        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Width <= 0 || Height <= 0) return;
            var hot = ClientRectangle.Contains(PointToClient(MousePosition));
            var back = hot ? Shown(HotBackColorSchemePart, HotBackColor) : Shown(BackColorSchemePart, BackColor);
            var back2 = hot ? Shown(HotBackColor2SchemePart, HotBackColor2) : Shown(BackColor2SchemePart, BackColor2);
            using (var brush = new LinearGradientBrush(ClientRectangle, back, back2, Dock == DockStyle.Top || Dock == DockStyle.Bottom ? 90f : 0f))
                e.Graphics.FillRectangle(brush, ClientRectangle);
        }

        private static Color Shown(eColorSchemePart part, Color color) => part == eColorSchemePart.None ? color : StyleManager.SchemeColor(part);

        private void Restyle(object sender, EventArgs e) => Invalidate();

        protected override void Dispose(bool disposing)
        {
            StyleManager.StyleChanged -= Restyle;
            base.Dispose(disposing);
        }
    }
}

namespace DevComponents.DotNetBar.Controls
{
    /// <summary>The library's grid; the app uses it as a plain DataGridView.</summary>
    public class DataGridViewX : DataGridView { }
}
