using System;
using System.Drawing;
using System.Windows.Forms;
using TelsaTro;

// One form with the library's three controls: a TestBar of each kind, a FlatCombo and a
// ucDisplayPanel.
static class Program
{
    static TestBar Bar(TestBar.Importance art, TestBar.BalkenGröße thickness, int value, Rectangle bounds)
    {
        // Style and thickness come before the size: the Resize that the size raises computes the
        // label's font size from them (and forces a circle's height to half its width).
        return new TestBar { ProgressArt = art, ProgressBalkenbreite = thickness, Value = value, Bounds = bounds };
    }

    [STAThread]
    static void Main()
    {
        Form form = new Form { Text = "TelsaTro example", ClientSize = new Size(680, 250) };
        form.Controls.Add(Bar(TestBar.Importance.DrawBar, TestBar.BalkenGröße.medium, 35, new Rectangle(10, 20, 200, 40)));
        form.Controls.Add(Bar(TestBar.Importance.DrawCircle, TestBar.BalkenGröße.small, 70, new Rectangle(240, 10, 200, 200)));
        form.Controls.Add(Bar(TestBar.Importance.HalfCircle, TestBar.BalkenGröße.big, 90, new Rectangle(460, 10, 200, 200)));

        FlatCombo combo = new FlatCombo { Bounds = new Rectangle(10, 90, 200, 21), ButtonColor = Color.DeepSkyBlue };
        combo.Items.AddRange(new object[] { "NiMH", "Li-Ion", "LiFePO4" });
        combo.SelectedIndex = 1;
        form.Controls.Add(combo);

        form.Controls.Add(new ucDisplayPanel
        {
            Bounds = new Rectangle(10, 130, 200, 100),
            BackColor = Color.FromArgb(46, 64, 83),
            text_Caption = "capacity", CaptionFontColor = Color.FromArgb(133, 146, 158),
            text_Value = "2489 mAh", ValueFontColor = Color.FromArgb(235, 237, 239),
            text_Icon = "5", IconFontColor = Color.GreenYellow,
            text_Info = "88.3 %", InfoFontColor = Color.FromArgb(23, 165, 137)
        });
        Application.Run(form);
    }
}
