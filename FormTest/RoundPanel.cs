/*
 * Clips a panel to a rounded-rectangle outline that is rebuilt whenever the panel is resized.
 * OnResize passes the panel's current size to CreateRound, turns the resulting path into the
 * control's Region, disposes the replaced region and repaints.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;

namespace FormTest
{
    public class RoundPanel : Panel
    {
        private GraphicsPath CreateRound(Rectangle rect, int radius)
        {
            GraphicsPath gp = new GraphicsPath();
            // The top and left edges sit one pixel outside the rectangle; for a 200-wide panel
            // with radius 38, this line runs from x 37 to x 162 at y -1.
            gp.AddLine(rect.Left + radius - 1, rect.Top - 1, rect.Right - radius, rect.Top - 1);
            // Each arc's box is radius by radius, so 38 gives corners with a 19-pixel curve
            // radius.
            gp.AddArc(rect.Right - radius, rect.Top - 1, radius, radius, 270, 90);
            gp.AddLine(rect.Right, rect.Top + radius, rect.Right, rect.Bottom - radius);
            gp.AddArc(rect.Right - radius, rect.Bottom - radius, radius, radius, 0, 90);
            gp.AddLine(rect.Right - radius, rect.Bottom, rect.Left + radius, rect.Bottom);
            gp.AddArc(rect.Left - 1, rect.Bottom - radius, radius, radius, 90, 90);
            gp.AddLine(rect.Left - 1, rect.Top + radius, rect.Left - 1, rect.Bottom - radius);
            gp.AddArc(rect.Left - 1, rect.Top - 1, radius, radius, 180, 90);
            return gp;
        }
        /// <summary>
        /// The region is rebuilt, the previous one and the path released, then the base OnResize
        /// runs the Resize handlers.
        /// </summary>
        protected override void OnResize(EventArgs eventargs)
        {
            Rectangle r1 = new Rectangle(0, 0, this.Width, this.Height);
            using (GraphicsPath path = CreateRound(r1, 38))
            {
                Region old = this.Region;
                Region r = new Region(path);
                this.Region = r;
                // The old region is disposed only after the new one is assigned, so the control
                // never holds a disposed region.
                if (old != null) old.Dispose();
            }
            this.Refresh();
            base.OnResize(eventargs);
        }
    }
}
