/*
 * Tests the controls through what they paint. Shot renders a control off screen, while ScreenPixel
 * samples the real screen of a shown form; the FlatCombo test needs the latter because its
 * highlight follows focus and mouse events. Other tests read TestBar's private font size by
 * reflection, and one compares a rendered bar pixel by pixel against text drawn with the bar's own
 * quality settings.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using TelsaTro;
using Xunit;

public class ControlsTests
{
    static Bitmap Shot(Control c)
    {
        Bitmap bmp = new Bitmap(c.Width, c.Height);
        c.DrawToBitmap(bmp, new Rectangle(0, 0, c.Width, c.Height));
        return bmp;
    }

    /// <summary>
    /// Unboxes the private field as short, so this breaks with an InvalidCastException if the field
    /// changes type and with a NullReferenceException if it is renamed.
    /// </summary>
    static short FontSize(TestBar bar)
    {
        return (short)typeof(TestBar).GetField("myFontsize", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(bar);
    }

    static Color ScreenPixel(Control c, Point p)
    {
        // Lets pending paint messages run first, so the copied pixel reflects the state just set;
        // the form must stay shown and uncovered at that spot.
        Application.DoEvents();
        Bitmap bmp = new Bitmap(1, 1);
        using (Graphics g = Graphics.FromImage(bmp))
            g.CopyFromScreen(c.PointToScreen(p), Point.Empty, new Size(1, 1));
        return bmp.GetPixel(0, 0);
    }

    /// <summary>
    /// Exposes the protected mouse handlers so hover can be simulated without moving the real
    /// pointer.
    /// </summary>
    class Combo : FlatCombo
    {
        public void Enter() { OnMouseEnter(EventArgs.Empty); }
        public void Leave() { OnMouseLeave(EventArgs.Empty); }
    }

    [Fact]
    public void FlatCombo_HighlightsOnMouseEnterAndWhileFocused()
    {
        Combo combo = new Combo { Bounds = new Rectangle(10, 10, 150, 21) };
        TextBox other = new TextBox { Bounds = new Rectangle(10, 50, 100, 20) };
        Form form = new Form { StartPosition = FormStartPosition.Manual, Location = Point.Empty };
        form.Controls.AddRange(new Control[] { other, combo });
        form.Show();
        // The painted background at the combo's left edge shows the highlight state.
        Func<int> edge = () => ScreenPixel(combo, new Point(1, 10)).ToArgb();
        int highlight = SystemColors.Highlight.ToArgb(), window = SystemColors.Window.ToArgb();
        Assert.Equal(window, edge());
        combo.Enter();
        Assert.Equal(highlight, edge());
        combo.Leave();
        Assert.Equal(window, edge());
        // Focus alone must show the highlight, and a mouse enter followed by a leave while focused
        // must not clear it; only moving focus to the text box does.
        combo.Focus();
        Assert.Equal(highlight, edge());
        combo.Enter();
        combo.Leave();
        Assert.Equal(highlight, edge());
        other.Focus();
        Assert.Equal(window, edge());
        // The selected item's text, which the system draws, shows inside the frame.
        combo.DropDownStyle = ComboBoxStyle.DropDownList;
        combo.Items.Add("Li-Ion");
        combo.SelectedIndex = 0;
        combo.Focus();
        // Samples 40 columns from x 4 at mid-height; more than one distinct colour there means
        // text was drawn over the background.
        Assert.True(Enumerable.Range(4, 40).Select(x => ScreenPixel(combo, new Point(x, 10)).ToArgb()).Distinct().Count() > 1);
        form.Close();
    }

    [Fact]
    public void DisplayPanel_TextsAndColoursReachTheirLabels()
    {
        ucDisplayPanel panel = new ucDisplayPanel
        {
            text_Caption = "capacity", text_Value = "2489 mAh", text_Icon = "5", text_Info = "88.3 %",
            CaptionFontColor = Color.Gray, ValueFontColor = Color.White, IconFontColor = Color.GreenYellow, InfoFontColor = Color.Teal
        };
        // Finds each label by its dock style, which the constructor gives to exactly one label;
        // Single throws if that stops holding.
        Func<DockStyle, Label> label = d => panel.Controls.OfType<Label>().Single(l => l.Dock == d);
        Assert.Equal(new object[] { "capacity", Color.Gray }, new object[] { label(DockStyle.Top).Text, label(DockStyle.Top).ForeColor });
        Assert.Equal(new object[] { "2489 mAh", Color.White }, new object[] { label(DockStyle.Fill).Text, label(DockStyle.Fill).ForeColor });
        Assert.Equal(new object[] { "5", Color.GreenYellow }, new object[] { label(DockStyle.Right).Text, label(DockStyle.Right).ForeColor });
        Assert.Equal(new object[] { "88.3 %", Color.Teal }, new object[] { label(DockStyle.Bottom).Text, label(DockStyle.Bottom).ForeColor });
    }

    [Theory]
    [InlineData(TestBar.Importance.HalfCircle, TestBar.BalkenGröße.thin, 150, 24, 100)]
    [InlineData(TestBar.Importance.HalfCircle, TestBar.BalkenGröße.biggest, 150, 12, 100)]
    [InlineData(TestBar.Importance.DrawCircle, TestBar.BalkenGröße.thin, 150, 18, 100)]
    [InlineData(TestBar.Importance.DrawCircle, TestBar.BalkenGröße.biggest, 150, 6, 100)]
    [InlineData(TestBar.Importance.DrawBar, TestBar.BalkenGröße.thin, 30, 13, 30)]
    [InlineData(TestBar.Importance.DrawBar, TestBar.BalkenGröße.thin, 50, 19, 50)]
    [InlineData(TestBar.Importance.DrawBar, TestBar.BalkenGröße.thin, 80, 27, 80)]
    [InlineData(TestBar.Importance.DrawBar, TestBar.BalkenGröße.thin, 100, 24, 100)]
    public void Resize_SetsFontSizeByStyleAndThickness_AndHalvesCircles(TestBar.Importance art, TestBar.BalkenGröße thickness, int height, int font, int heightAfter)
    {
        // The expected values show circles forcing the height to half the 200 width (150 becomes
        // 100) while a bar keeps its height, and a bar's font growing with height (30 gives 13, 80
        // gives 27) yet dropping to 24 at 100.
        TestBar bar = new TestBar { ProgressArt = art, ProgressBalkenbreite = thickness, Size = new Size(200, height) };
        Assert.Equal(font, FontSize(bar));
        Assert.Equal(heightAfter, bar.Height);
    }

    [Fact]
    public void HalfCircle_StrokeIsThicknessPercentOfWidth()
    {
        int[] percent = { 2, 5, 10, 15, 20, 25, 30 };
        for (int i = 0; i < percent.Length; i++)
        {
            // Casting the index assumes the thickness enum runs 0 to 6 from thin to biggest in
            // step with the percent table; on a 200-wide bar, 10 percent means a 20-pixel stroke,
            // checked within one pixel either way for antialiasing.
            TestBar bar = new TestBar { ProgressArt = TestBar.Importance.HalfCircle, ProgressBalkenbreite = (TestBar.BalkenGröße)i,
                Size = new Size(200, 100), Value = 100, showProzente = false, BalkenColor = Color.Black };
            // The full arc crosses the middle column at the top: count its dark pixels there.
            Bitmap shot = Shot(bar);
            int dark = Enumerable.Range(0, shot.Height).Count(y => shot.GetPixel(100, y).R < 128);
            Assert.InRange(dark, 2 * percent[i] - 1, 2 * percent[i] + 1);
        }
    }

    [Fact]
    public void Bar_ShowsPercentAndFillOfValueBetweenMinimumAndMaximum()
    {
        // The Resize that the size raises sets the label's font size: 13 for height 30.
        TestBar bar = new TestBar { Minimum = 50, Maximum = 150, Value = 100, Size = new Size(200, 30),
            BalkenColor = Color.Blue, BalkenBackGroundColor = Color.LightGray };
        Bitmap shot = Shot(bar);
        // Minimum 50, Maximum 150 and Value 100 make 50 percent, so the fill ends near x 100 of
        // 200; pixels 98 and 102 on row 1 sit on either side of that edge, above the label.
        Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(98, 1).ToArgb());
        Assert.Equal(Color.LightGray.ToArgb(), shot.GetPixel(102, 1).ToArgb());

        // Bar and background in white leave only the label: "50%", Arial 13 at (84, 4).
        bar.BalkenColor = bar.BalkenBackGroundColor = Color.White;
        Bitmap text = new Bitmap(200, 30);
        using (Graphics g = Graphics.FromImage(text))
        {
            g.Clear(Color.White);
            // Applies the bar's own rendering settings to the reference graphics, so the
            // hand-drawn label antialiases exactly like the bar's and the comparison can be
            // pixel-exact.
            bar.InstallQuality(new PaintEventArgs(g, bar.ClientRectangle));
            g.DrawString("50%", new Font("Arial", 13f), Brushes.Black, 84f, 4f);
        }
        Bitmap got = Shot(bar);
        for (int x = 0; x < 200; x++)
            for (int y = 0; y < 30; y++)
                Assert.True(text.GetPixel(x, y) == got.GetPixel(x, y), "label differs at " + x + "," + y);
    }
}
