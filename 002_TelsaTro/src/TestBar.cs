/*
 * Paints a progress indicator in one of three shapes chosen by ProgressArt: a horizontal bar, a
 * full ring or an upper half ring, each with optional percentage text. OnPaint sets high-quality
 * rendering, then hands off to Drawbar, DrawCircle or DrawHalfCircle. Each of these derives a
 * percent from Value within Minimum..Maximum. Ring thickness comes from ProgressBalkenbreite as a
 * percentage of the control size, via Get_BalkenBreite. The Resize handler sets the text font size
 * from the current shape and size and, for ring shapes, forces the height to half the width.
 * Changing the shape or thickness alone leaves the font size as it was until the next resize.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Text;

namespace TelsaTro
{
    /// <summary>
    /// Shows the standard ProgressBar icon for this control in the designer toolbox.
    /// </summary>
    [ToolboxBitmapAttribute(typeof(ProgressBar))]
    public class TestBar : Control
    {
        /// <summary>
        /// Point size of the percentage text. It starts at 12 and only TestBar_Resize changes it.
        /// </summary>
        private short myFontsize;

        /// <summary>
        /// Selects the drawing routine in OnPaint. Any value outside these three also draws the
        /// bar.
        /// </summary>
        public enum Importance
        {
            DrawBar,
            DrawCircle,
            HalfCircle
        }

        /// <summary>
        /// Thickness steps for the rings. Get_BalkenBreite turns them into 2, 5, 10, 15, 20, 25 or
        /// 30 percent of the ring's base size. The bar shape ignores them.
        /// </summary>
        public enum BalkenGröße
        {
            thin,
            smaller,
            small,
            medium,
            big,
            bigger,
            biggest
        }

        private Importance _ProgressArt;

        [Browsable(true), DefaultValue(false), Category("Behavior"), Description("Art der Progressbar")]
        public Importance ProgressArt
        {
            get { return _ProgressArt; }

            // Only stores the value. No repaint is triggered, and the font size and forced height
            // follow only on the next Resize.
            set { _ProgressArt = value; }
        }

        private BalkenGröße _BalkenBreite;

        [Browsable(true), DefaultValue(false), Category("Behavior"), Description("Stärke der Progressbar")]
        public BalkenGröße ProgressBalkenbreite
        {
            get { return _BalkenBreite; }

            set { _BalkenBreite = value; }
        }
        private bool _showProzent;

        [Browsable(true), DefaultValue(false), Category("Behavior"), Description("ob die Prozente als Text angezeigt werden soll")]
        public bool showProzente
        {
            get { return _showProzent; }

            set { _showProzent = value; }
        }

        /// <summary>
        /// Nothing keeps val inside min..max, so a value of 150 in 0..100 is drawn as 150% and the
        /// bar runs past the control's width.
        /// </summary>
        private int max;
        private int min;
        private int val;

        public TestBar()
        {
            // Ties font size, and for rings the height, to the control's size.
            this.Resize += new EventHandler(TestBar_Resize);
            this.myFontsize = 12;
            this.showProzente = true;
            this.max = 100;
            this.min = 0;
            this.val = 70;
            this.balkencol = Color.DeepSkyBlue;
            this.balkenbgcol = Color.LightGray;
	        // LightGray
            this.valcol = Color.Black;
            // All drawing happens in OnPaint on a double buffer, and ResizeRedraw repaints the
            // whole control after every size change.
            base.SetStyle(ControlStyles.UserPaint |
                ControlStyles.ResizeRedraw |
                ControlStyles.AllPaintingInWmPaint |
                ControlStyles.OptimizedDoubleBuffer, true);
            base.UpdateStyles();
            this.SuspendLayout();
            this.ResumeLayout(false);
        }
        [Category("Werte")]
        public int Maximum
        {
            get { return this.max; }
            set
            {
                // Maximum and Minimum only store their values, so a new range shows at the next
                // repaint. They must differ, because every drawing routine divides by Maximum -
                // Minimum.
                this.max = value;
            }
        }
        [Category("Werte")]
        public int Minimum
        {
            get { return this.min; }
            set
            {
                this.min = value;
            }
        }
        [Category("Werte")]
        public int Value
        {
            get { return this.val; }
            set
            {
                // Repaints at once, so setting Value is enough to show progress.
                this.val = value;
                Invalidate();
            }
        }

        private System.Drawing.Color balkencol;
        public Color BalkenColor
        {
            get
            {
                return this.balkencol;
            }
            set
            {
                this.balkencol = value;
            }
        }

        private System.Drawing.Color balkenbgcol;
        public Color BalkenBackGroundColor
        {
            get
            {
                return this.balkenbgcol;
            }
            set
            {
                this.balkenbgcol = value;
            }
        }

        private System.Drawing.Color valcol;
        public Color ValueColor
        {
            get
            {
                return this.valcol;
            }
            set
            {
                this.valcol = value;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {

            base.OnPaint(e);
            // Applied before drawing any shape, so arcs and text are antialiased.
            this.InstallQuality(e);
            switch (this.ProgressArt)
            {
                case Importance.DrawBar:
                    {
                        Drawbar(e);
                        break;
                    }

                case Importance.DrawCircle:
                    {
                        DrawCircle(e);
                        break;
                    }

                case Importance.HalfCircle:
                    {
                        DrawHalfCircle(e);
                        break;
                    }

                default:
                    {
                        Drawbar(e);
                        break;
                    }
            }

        }

        /// <summary>
        /// Returns a percentage of the ring's base size, not pixels, and the callers scale it. An
        /// undefined enum value leaves the default 0.
        /// </summary>
        private short Get_BalkenBreite()
        {
            short BalkenBreite = default(short);
            switch (this.ProgressBalkenbreite)
            {
                case BalkenGröße.thin:
                    {
                        BalkenBreite = 2;
                        break;
                    }

                case BalkenGröße.smaller:
                    {
                        BalkenBreite = 5;
                        break;
                    }

                case BalkenGröße.small:
                    {
                        BalkenBreite = 10;
                        break;
                    }

                case BalkenGröße.medium:
                    {
                        BalkenBreite = 15;
                        break;
                    }

                case BalkenGröße.big:
                    {
                        BalkenBreite = 20;
                        break;
                    }

                case BalkenGröße.bigger:
                    {
                        BalkenBreite = 25;
                        break;
                    }

                case BalkenGröße.biggest:
                    {
                        BalkenBreite = 30;
                        break;
                    }
            }

            return BalkenBreite;
        }
        
        public void Drawbar(PaintEventArgs e)
        {
            Graphics gr = e.Graphics;
            int height = ClientRectangle.Height;
            int width = ClientRectangle.Width;
            int drawheight = ClientRectangle.Height;
            // The filled width scales the control's full Width by the value's share of the range.
            // For Width 200, range 0..100 and Value 70 it is 140. This is integer division, so
            // equal Maximum and Minimum throw DivideByZeroException.
            int drawwidth = (this.Width * (this.Value - this.Minimum)) / (this.Maximum - this.Minimum);
            Rectangle Backrect = new Rectangle(0, 0, width, height);
            gr.FillRectangle(new SolidBrush(this.BalkenBackGroundColor), Backrect);
            Rectangle drawrect = new Rectangle(0, 0, drawwidth, drawheight);
            gr.FillRectangle(new SolidBrush(this.BalkenColor), drawrect);
            if ((showProzente == true))
            {
                int maxInt = Maximum - Minimum;
                // The percent is relative to the range and rounded: 70 in 0..100 gives 70, and 5
                // in 0..8 gives 63.
                int proz = (int)Math.Round((double)((this.val - Minimum) * 100) / maxInt);
                // The text start is moved left and up from the middle by multiples of the font
                // size. With Width 200, Height 30 and size 12 it starts at (85, 5).
                long x = (long)Math.Round((this.Width / 2.0) - myFontsize*1.25);
                long y = (long)Math.Round((this.Height / 1.3) - myFontsize*1.5);

                SolidBrush brush = new SolidBrush(this.ValueColor);
                gr.DrawString(Convert.ToString(proz) + "%", new System.Drawing.Font("Arial", this.myFontsize), brush, x, y);
                gr = null;
            }
        }

        public void DrawCircle(PaintEventArgs e)
        {
            Graphics gr = e.Graphics;
            int height = ClientRectangle.Height;
            int width = ClientRectangle.Width;
            // The ring fits the smaller side, so a 200x100 control gives a base size of 100.
            int CircleHighOrWidth = height;
            if (width < height)
            {
                CircleHighOrWidth = width;
            }
            // Turns the thickness percentage into pixels. With base 100 and medium (15%), the pen
            // is 15 wide, half of it rounds to 8, and the arc square is 100 - 23 = 77 at (15, 15).
            // The pen straddles the arc line, so the ring covers 7.5 to 99.5.
            short vBalkenBreite = (short)Math.Round((double)(Get_BalkenBreite() * CircleHighOrWidth) / 100);
            short vHalfBreite = (short)Math.Round((double)vBalkenBreite / 2);
            int ArcSize = CircleHighOrWidth - (short)(vBalkenBreite + vHalfBreite);
            Pen PenBackColor = new Pen(this.BalkenBackGroundColor, vBalkenBreite);
            Rectangle r_BackColor = new Rectangle(vBalkenBreite, vBalkenBreite, ArcSize, ArcSize);
            float angStart = 0f;
            float angSweep = 360f;
            // The full 360° background ring, drawn before the value arc so the arc lies on top.
            gr.DrawArc(PenBackColor, r_BackColor, angStart, angSweep);
            //frontColor
            int maxInt = Maximum - Minimum;
            int proz = (int)Math.Round((double)((this.val - Minimum) * 100) / maxInt);
            // The sweep runs clockwise from the 3 o'clock position, GDI+ angle 0. At 70% the sweep
            // is 252°.
            angSweep = (int)Math.Round(proz * 360 / 100.0);
            Pen Penfrontcolor = new Pen(this.BalkenColor, vBalkenBreite);
            gr.DrawArc(Penfrontcolor, r_BackColor, angStart, angSweep);
            //proz Draw
            if (showProzente == true)
            {
                // The text is centred horizontally on the ring's square, which starts at the left
                // edge, and vertically on the whole control.
                long x = (long)Math.Round(((CircleHighOrWidth / 2.0) - myFontsize * 1.2));
                long y = (long)Math.Round((Height / 2.0) - myFontsize*0.9);

                SolidBrush brush = new SolidBrush(this.ValueColor);
                gr.DrawString(Convert.ToString(proz) + "%", new System.Drawing.Font("Arial", this.myFontsize), brush, x, y);
                gr = null;
            }
        }

        /// <summary>
        /// Called by OnPaint before each shape; it only changes settings on the paint Graphics.
        /// </summary>
        public void InstallQuality(PaintEventArgs e)
        {
            Graphics gr = e.Graphics;
            gr.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
            gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias;
            gr.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality;
            gr.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear;
            gr.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality;
        }
        
        public void DrawHalfCircle(PaintEventArgs e)
        {
            // Any exception while drawing is caught and ignored, which ends this paint of the half
            // ring early without an error.
            try
            {
                Graphics gr = e.Graphics;
                int width = ClientRectangle.Width;
                // The half ring scales with the width only. At Width 200 and medium, the pen is 30
                // wide, half of it is 15, and the arc square is 170 at (15, 15), so the stroke
                // spans 0 to 200 horizontally.
                short vBalkenBreite = (short)Math.Round((double)(Get_BalkenBreite() * width) / 100);
                Pen pBackColor = new Pen(BalkenBackGroundColor, vBalkenBreite);
                Pen pfrontColor = new Pen(this.BalkenColor, vBalkenBreite);
                short vHalfBreite = (short)Math.Round((double)vBalkenBreite / 2);
                int ArcSize = width - vBalkenBreite;
                Rectangle r1 = new Rectangle(vHalfBreite, vHalfBreite, ArcSize, ArcSize);
                // Starts at 180° (9 o'clock) and sweeps clockwise over the top to 0°. At 70% the
                // value arc sweeps 126°.
                float angStart = 180f;
                float angSweep = 180f;
                gr.DrawArc(pBackColor, r1, angStart, angSweep);
                int maxInt = this.Maximum - this.Minimum;
                int proz = (int)Math.Round((double)((this.val - this.Minimum) * 100) / maxInt);
                angSweep = (int)Math.Round(proz * 180 / 100.0);
                gr.DrawArc(pfrontColor, r1, angStart, angSweep);
                if (showProzente == true)
                {
                    long x = (long)Math.Round(((this.Width / 2.0) - myFontsize*1.25));
                    // The text sits near the bottom, between the arc's flat ends. In the 200-wide
                    // example those ends lie at y = 100, which is the bottom edge once the height
                    // is forced to Width / 2.
                    long y = (long)Math.Round((this.Height - myFontsize*1.6));
                    SolidBrush brush = new SolidBrush(this.ValueColor);
                    gr.DrawString(Convert.ToString(proz) + "%", new System.Drawing.Font("Arial", this.myFontsize), brush, x, y);
                    gr = null;
                }

            }
            catch (Exception)
            {
            }
        }
        
        private void TestBar_Resize(object sender, EventArgs e)
        {
            // Thicker half rings use a smaller factor of Width, from 12% down to 6%. For example,
            // thin at Width 200 gives size 24.
            if (this.ProgressArt == Importance.HalfCircle)
            {
                switch (this.ProgressBalkenbreite)
                {
                    case BalkenGröße.thin:
                        myFontsize = (short)Math.Round((double)(12 * this.Width) / 100);
                        break;
                    case BalkenGröße.smaller:
                        myFontsize = (short)Math.Round((double)(11 * this.Width) / 100);
                        break;
                    case BalkenGröße.small:
                        myFontsize = (short)Math.Round((double)(10 * this.Width) / 100);
                        break;
                    case BalkenGröße.medium:
                        myFontsize = (short)Math.Round((double)(9 * this.Width) / 100);
                        break;
                    case BalkenGröße.big:
                        myFontsize = (short)Math.Round((double)(8 * this.Width) / 100);
                        break;
                    case BalkenGröße.bigger:
                        myFontsize = (short)Math.Round((double)(7 * this.Width) / 100);
                        break;
                    case BalkenGröße.biggest:
                        myFontsize = (short)Math.Round((double)(6 * this.Width) / 100);
                        break;
                }
            }
            // Full rings use 9% down to 3% of Width, not of the smaller side, and small and medium
            // share 6%.
            if (this.ProgressArt == Importance.DrawCircle)
            {
                switch (this.ProgressBalkenbreite)
                {
                    case BalkenGröße.thin:
                        myFontsize = (short)Math.Round((double)(9 * this.Width) / 100);
                        break;
                    case BalkenGröße.smaller:
                        myFontsize = (short)Math.Round((double)(8 * this.Width) / 100);
                        break;
                    case BalkenGröße.small:
                        myFontsize = (short)Math.Round((double)(6 * this.Width) / 100);
                        break;
                    case BalkenGröße.medium:
                        myFontsize = (short)Math.Round((double)(6 * this.Width) / 100);
                        break;
                    case BalkenGröße.big:
                        myFontsize = (short)Math.Round((double)(5 * this.Width) / 100);
                        break;
                    case BalkenGröße.bigger:
                        myFontsize = (short)Math.Round((double)(4 * this.Width) / 100);
                        break;
                    case BalkenGröße.biggest:
                        myFontsize = (short)Math.Round((double)(3 * this.Width) / 100);
                        break;
                }
            }
            // The bar scales the font with Height in bands: 42% up to 30 px, 38% up to 60, 34% up
            // to 90 and 24% above that. Height 20 gives 8, and Height 100 gives 24.
            if (this.ProgressArt == Importance.DrawBar)
            {
                int Höhe = this.Height;
                if ((Höhe >= 0) && (Höhe <= 30))
                {
                    myFontsize = (short)Math.Round((double)(42 * this.Height) / 100);
                }
                else if ((Höhe >= 31) && (Höhe <= 60))
                {
                    myFontsize = (short)Math.Round((double)(38 * this.Height) / 100);
                }
                else if ((Höhe >= 61) && (Höhe <= 90))
                {
                    myFontsize = (short)Math.Round((double)(34 * this.Height) / 100);
                }
                else
                {
                    myFontsize = (short)Math.Round((double)(24 * this.Height) / 100);
                }
            }
            // Ring shapes are forced into a 2:1 box. Setting Height raises Resize again, but with
            // Width unchanged that pass computes the same height, so no further Resize follows.
            if (this.ProgressArt != Importance.DrawBar)
            {
                this.Height = (int)(Math.Round(this.Width / 2.0));
            }
        }

    }

}
