// Stand-in for the outside control library DevComponents.DotNetBar: the style manager, its colour
// schemes and the enums that the app sets. Only what the app calls, doing the real work.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;

namespace DevComponents.DotNetBar
{
    public enum eStyle { Office2007Blue, Office2010Silver, VisualStudio2012Dark }

    /// <summary>Office2007 is a style of its own (the default); StyleManagerControlled follows the
    /// StyleManager.</summary>
    public enum eDotNetBarStyle { Office2007, StyleManagerControlled }

    public enum eColorSchemePart { None, PanelBackground, PanelBorder, PanelText, ItemText, BarBackground, ItemCheckedBackground, ItemPressedBackground2 }

    public enum eBorderType { None, SingleLine }

    /// <summary>Sets the style of the whole application: every control whose colours follow the
    /// manager takes the colours of the new style at once.</summary>
    public class StyleManager : Component
    {
        private static eStyle style = eStyle.Office2007Blue;
        internal static event EventHandler StyleChanged;

        public StyleManager(IContainer container) { container?.Add(this); }

        public eStyle ManagerStyle
        {
            get => style;
            set { style = value; StyleChanged?.Invoke(null, EventArgs.Empty); }
        }

        /// <summary>The colours from which the Metro styles are made; the styles here are not Metro.</summary>
        public Metro.ColorTables.MetroColorGeneratorParameters MetroColorParameters { get; set; }

        // RGB of the parts, in the order of eColorSchemePart after None.
        private static readonly Dictionary<eStyle, int[]> Schemes = new Dictionary<eStyle, int[]>
        {
            [eStyle.Office2007Blue] = new[] { 0xDFEBFA, 0x6593CF, 0x15428B, 0x000000, 0xC4DAF4, 0xFFD58C, 0xFB8C3C },
            [eStyle.Office2010Silver] = new[] { 0xEEF1F5, 0xA5ACB5, 0x3B3B3B, 0x000000, 0xE3E7EC, 0xFFDC8C, 0xFFB950 },
            [eStyle.VisualStudio2012Dark] = new[] { 0x2D2D30, 0x3F3F46, 0xF1F1F1, 0xF1F1F1, 0x252526, 0x3E3E40, 0x007ACC },
        };

        /// <summary>The colour of the part in the current style.</summary>
        internal static Color SchemeColor(eColorSchemePart part) =>
            part == eColorSchemePart.None ? Color.Empty : Color.FromArgb(255, Color.FromArgb(Schemes[style][(int)part - 1]));
    }

    /// <summary>A colour given directly or as a part of the colour scheme.</summary>
    public class ColorEx
    {
        public Color Color { get; set; }
        public eColorSchemePart ColorSchemePart { get; set; }
    }

    /// <summary>How a panel is drawn.</summary>
    public class ItemStyle
    {
        public StringAlignment Alignment { get; set; }
        public ColorEx BackColor1 { get; } = new ColorEx();
        public eBorderType Border { get; set; }
        public ColorEx BorderColor { get; } = new ColorEx();
        public ColorEx ForeColor { get; } = new ColorEx();
        public int GradientAngle { get; set; }
    }
}

namespace DevComponents.DotNetBar.Metro.ColorTables
{
    public class MetroColorGeneratorParameters
    {
        public MetroColorGeneratorParameters(Color canvasColor, Color baseColor) { CanvasColor = canvasColor; BaseColor = baseColor; }
        public Color CanvasColor { get; }
        public Color BaseColor { get; }
    }
}
