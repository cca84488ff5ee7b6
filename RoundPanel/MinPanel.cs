/*
 * Clips a panel to a rounded rectangle rebuilt on every resize. CreateRound traces four corner
 * arcs, and OnResize turns that path into the control's Region, disposes the old region and
 * repaints.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;

namespace RoundPanel
{
    public class MinPanel : Panel
    {
        private GraphicsPath CreateRound(Rectangle rect, int radius)
        {
            GraphicsPath gp = new GraphicsPath();

            //添加四个角的RoundRect
            Rectangle arc_rect = new Rectangle(rect.Location, new Size(radius, radius));
            // One radius-square box moves clockwise from the top-left corner, and GraphicsPath
            // joins consecutive arcs with straight edges; radius 20 yields 10-pixel curves.
            gp.AddArc(arc_rect, 180, 90);
            arc_rect.X = rect.Right - radius;
            gp.AddArc(arc_rect, 270, 90);
            arc_rect.Y = rect.Bottom - radius;
            gp.AddArc(arc_rect, 0, 90);
            arc_rect.X = rect.Left;
            gp.AddArc(arc_rect, 90, 90);
            // This adds the left edge, from the last arc back to the first.
            gp.CloseFigure();
            return gp;
        }

        /// <summary>
        /// The region is rebuilt, the previous one and the path released, then the base OnResize
        /// runs the Resize handlers.
        /// </summary>
        protected override void OnResize(EventArgs eventargs)
        {
            Rectangle r1 = new Rectangle(0, 0, this.Width, this.Height);
            using (GraphicsPath path = CreateRound(r1, 20))
            {
                Region old = this.Region;
                this.Region = new Region(path);
                if (old != null) old.Dispose();
            }
            this.Refresh();
            base.OnResize(eventargs);
        }
    }
}
