/*
 * Gives a ComboBox a flat look: the base window procedure paints first, then on each WM_PAINT the
 * code draws over the client area a two-pixel frame, a filled drop button and a down arrow, using
 * a Graphics from CreateGraphics. Three brush fields hold the current colours. The mouse and focus
 * handlers swap the frame brush between Highlight and Window and invalidate, so the next paint
 * shows the change. Whenever a brush field is replaced, the old brush is disposed first.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Text;

namespace TelsaTro
{
    /// <summary>
    /// A ComboBox that lets the system paint first, then paints over its client area a flat
    /// frame and a custom drop button and arrow.
    /// </summary>
    public class FlatCombo : ComboBox
    {
        /// <summary>
        /// Frame colour: Highlight while the pointer is over the control or it has focus, Window
        /// otherwise.
        /// </summary>
        private Brush BorderBrush;
        /// <summary>
        /// Rebuilt on every paint from the drop-down state, so whatever it held before a paint is
        /// never used.
        /// </summary>
        private Brush ArrowBrush;
        /// <summary>
        /// Fill of the drop button; replaced only through ButtonColor.
        /// </summary>
        private Brush DropButtonBrush;

        private Color _ButtonColor;
        public FlatCombo()
        {
            BorderBrush = new SolidBrush(SystemColors.Window);
            ArrowBrush = new SolidBrush(SystemColors.ControlText);
            DropButtonBrush = new SolidBrush(SystemColors.Control);
            _ButtonColor = SystemColors.Control;
        }
        public Color ButtonColor
        {
            get { return _ButtonColor; }
            set
            {
                // The old brush is disposed before the new one is stored, and Invalidate makes the
                // next WM_PAINT use the new colour.
                _ButtonColor = value;
                DropButtonBrush.Dispose();
                DropButtonBrush = new SolidBrush(ButtonColor);
                this.Invalidate();
            }
        }

        protected override void WndProc(ref Message m)
        {
            // Runs before the overlay so the overlay lands on top of the system's drawing rather
            // than being painted over by it.
            base.WndProc(ref m);
            switch (m.Msg)
            {
                // 0xF is WM_PAINT, so the overlay is redrawn after every system paint.
                case 0xF:
                    {
                        Graphics g = this.CreateGraphics();
                        Pen p = new Pen(BorderBrush, 2.0F);
                        Rectangle r;
                        // A frame two pixels wide in the border brush around the client area, so
                        // the hover and focus highlight shows around the text the system drew.
                        g.DrawRectangle(p, 1, 1, this.ClientRectangle.Width - 2, this.ClientRectangle.Height - 2);
                        // The button hugs the right edge with a 3-pixel margin at top and bottom.
                        // For Width 120 and Height 21 the rectangle is (105, 3, 12, 15).
                        r = new Rectangle(this.Width - 15, 3, 12, this.Height - 6);
                        g.FillRectangle(DropButtonBrush, r);
                        System.Drawing.Drawing2D.GraphicsPath Arrow = new System.Drawing.Drawing2D.GraphicsPath();
                        // These three points form a downward triangle inside the button. For Width
                        // 120 and Height 21 they are (107, 8), (114, 8) and (111, 11.5). FillPath
                        // closes the open two-line figure.
                        System.Drawing.PointF pointF1 = new System.Drawing.PointF((Width - 13), (Height - 5) / 2F);
                        System.Drawing.PointF pointF2 = new System.Drawing.PointF(Width - 6, (Height - 5) / 2F);
                        System.Drawing.PointF pointF3 = new System.Drawing.PointF(Width - 9, (Height + 2) / 2F);
                        Arrow.AddLine(pointF1, pointF2);
                        Arrow.AddLine(pointF2, pointF3);
                        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
                        ArrowBrush.Dispose();
                        // The arrow switches to HighlightText while the list is open, and back to
                        // ControlText otherwise.
                        if ((DroppedDown == true))
                        {
                            ArrowBrush = new SolidBrush(SystemColors.HighlightText);
                        }
                        else
                        {
                            ArrowBrush = new SolidBrush(SystemColors.ControlText);
                        }
                        g.FillPath(ArrowBrush, Arrow);
                        Arrow.Dispose();
                        p.Dispose();
                        g.Dispose();
                        break;
                    }
            }
        }

        protected override void OnMouseEnter(EventArgs e)
        {
            base.OnMouseEnter(e);
            BorderBrush.Dispose();
            BorderBrush = new SolidBrush(SystemColors.Highlight);
            this.Invalidate();
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            // The highlight stays while the control has focus. OnLostFocus clears it later.
            if ((Focused == false))
            {
                BorderBrush.Dispose();
                BorderBrush = new SolidBrush(SystemColors.Window);
                this.Invalidate();
            }
        }

        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
            // Clears the highlight even if the pointer is still over the control.
            BorderBrush.Dispose();
            BorderBrush = new SolidBrush(SystemColors.Window);
            this.Invalidate();
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            BorderBrush.Dispose();
            BorderBrush = new SolidBrush(SystemColors.Highlight);
            this.Invalidate();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // Releases the three brushes the control owns. They are recreated only inside the
                // handlers, so after this the control must not paint again.
                BorderBrush.Dispose();
                ArrowBrush.Dispose();
                DropButtonBrush.Dispose();
            }
            base.Dispose(disposing);
        }

        protected override void OnMouseHover(EventArgs e)
        {
            base.OnMouseHover(e);
            // Hovering re-applies the highlight, the same as entering.
            BorderBrush.Dispose();
            BorderBrush = new SolidBrush(SystemColors.Highlight);
            this.Invalidate();
        }
    }
}
