/*
 * A tile of four labels that the constructor docks into fixed places and styles. Every public
 * property reads or writes one label's text or colour directly, so the control keeps no state of
 * its own and a value set here shows at once.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;

namespace TelsaTro
{
    /// <summary>
    /// A display tile: caption above, the value large, an icon glyph beside the value and an
    /// info line below, each label with its own colour. The icon is a glyph code of Webdings
    /// ("5" up, "4" middle, "6" down).
    /// </summary>
    public class ucDisplayPanel : UserControl
    {
        private Label lblCaption = new Label();
        private Label lblValue = new Label();
        private Label lblIcon = new Label();
        private Label lblInfo = new Label();

        public ucDisplayPanel()
        {
            lblCaption.Dock = DockStyle.Top;
            lblInfo.Dock = DockStyle.Bottom;
            lblIcon.Dock = DockStyle.Right;
            lblValue.Dock = DockStyle.Fill;
            lblIcon.Width = 40;
            lblValue.TextAlign = ContentAlignment.MiddleLeft;
            lblIcon.TextAlign = ContentAlignment.MiddleCenter;
            lblIcon.Font = new Font("Webdings", 20F);
            // Takes the family of the panel's font as it is at construction. Because this label
            // now has its own Font, a later change to the panel's Font no longer reaches the value
            // label.
            lblValue.Font = new Font(Font.FontFamily, 18F, FontStyle.Bold);
            // WinForms lays out docked controls from the last in this collection to the first. So
            // the caption and info labels take full-width strips, the icon takes the right side
            // between them, and the value, added first, fills what is left.
            Controls.AddRange(new Control[] { lblValue, lblIcon, lblInfo, lblCaption });
        }

        [Browsable(true), Category("Appearance")]
        public string text_Caption { get { return lblCaption.Text; } set { lblCaption.Text = value; } }

        [Browsable(true), Category("Appearance")]
        public string text_Value { get { return lblValue.Text; } set { lblValue.Text = value; } }

        [Browsable(true), Category("Appearance")]
        public string text_Icon { get { return lblIcon.Text; } set { lblIcon.Text = value; } }

        [Browsable(true), Category("Appearance")]
        public string text_Info { get { return lblInfo.Text; } set { lblInfo.Text = value; } }

        [Browsable(true), Category("Appearance")]
        public Color CaptionFontColor { get { return lblCaption.ForeColor; } set { lblCaption.ForeColor = value; } }

        [Browsable(true), Category("Appearance")]
        public Color ValueFontColor { get { return lblValue.ForeColor; } set { lblValue.ForeColor = value; } }

        [Browsable(true), Category("Appearance")]
        public Color IconFontColor { get { return lblIcon.ForeColor; } set { lblIcon.ForeColor = value; } }

        [Browsable(true), Category("Appearance")]
        public Color InfoFontColor { get { return lblInfo.ForeColor; } set { lblInfo.ForeColor = value; } }
    }
}
