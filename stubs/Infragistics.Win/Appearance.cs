// Stand-in for the Infragistics grid library (Infragistics.Win): not the real library.
// Appearance settings are kept as plain values; the grid applies only a cell's own BackColor/ForeColor.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    public class Appearance
    {
        private Color backColor;
        private Color foreColor;

        // Lets a grid repaint when a cell's colours change.
        internal Action Changed;

        public Color BackColor
        {
            get { return backColor; }
            set { backColor = value; Changed?.Invoke(); }
        }

        public Color ForeColor
        {
            get { return foreColor; }
            set { foreColor = value; Changed?.Invoke(); }
        }

        public Color BackColor2 { get; set; }
        public Color BorderColor { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public GradientAlignment BackGradientAlignment { get; set; }
        public TextTrimming TextTrimming { get; set; }
        public string TextHAlignAsString { get; set; }
    }

    // In every enum 0 means "not set".
    public enum DefaultableBoolean
    {
        False = 1
    }

    public enum GradientStyle
    {
        Vertical = 1,
        ForwardDiagonal
    }

    public enum GradientAlignment
    {
        Element = 1
    }

    public enum HeaderStyle
    {
        WindowsXPCommand = 1
    }

    public enum TextTrimming
    {
        None = 1,
        EllipsisCharacter
    }

    public enum UIElementBorderStyle
    {
        Solid = 1,
        Dotted
    }
}
