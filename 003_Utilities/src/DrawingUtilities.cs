/*
 * Wraps System.Drawing calls for circles, rectangles, lines, crosshairs and dot markers given
 * centers, corners or sizes. Overloads that take a Color build their own Pen or SolidBrush and
 * dispose it after the single draw call. Overloads that take a Pen only borrow it, so its lifetime
 * stays with the caller. Center-based helpers turn a center and radius into the bounding rectangle
 * that the Graphics ellipse methods need.
 */
using System.Drawing;
using System.Drawing.Drawing2D;


using Utilities;

namespace Utilities {
    public class DrawingUtilities {
        #region public methods
        /// <summary>
        /// The bounding square has side 2*radius and starts radius to the left of and above center,
        /// so center (50,40) with radius 10 gives the rectangle (40,30,20,20).
        /// </summary>
        public static void draw_circle (Graphics graphics, Point center, int radius, Color pen_color, int pen_width, DashStyle pen_dash_style) {
            Pen pen = new Pen (pen_color, pen_width);
            Rectangle rectangle;

            Size size = new Size (2 * radius, 2 * radius);
            Point UL_corner = new Point (center.X - radius, center.Y - radius);

            // Set before drawing so the outline uses the requested dash pattern; the other
            // center-based draw_circle overload keeps the pen's default solid style.
            pen.DashStyle = pen_dash_style;
            rectangle = new Rectangle (UL_corner, size);

            graphics.DrawEllipse (pen, rectangle);
            pen.Dispose();
        }

        /// <summary>
        /// The region is filled as given and not disposed here, so the caller keeps ownership of
        /// it.
        /// </summary>
        public static void draw_filled_region (Graphics graphics, Region region, Color brush_color) {
            Brush brush = new SolidBrush (brush_color);

            graphics.FillRegion (brush, region);
            brush.Dispose();
        }
                


        /// <summary>
        /// Uses the same center-to-rectangle conversion as draw_circle, but fills the interior
        /// instead of stroking the outline.
        /// </summary>
        public static void draw_filled_circle (Graphics graphics, Point center, int radius, Color brush_color) {
            Brush brush = new SolidBrush (brush_color);
            Rectangle rectangle;
            
            Size size = new Size (2*radius, 2*radius);
            Point UL_corner = new Point (center.X - radius, center.Y - radius);

            rectangle = new Rectangle (UL_corner, size);
            graphics.FillEllipse (brush, rectangle);
            brush.Dispose();
        }
                   
        public static void draw_circle (Graphics graphics, Point center, int radius, Color pen_color, int pen_width) {
            Pen pen = new Pen (pen_color, pen_width);
            Rectangle rectangle;

            Size size = new Size (2 * radius, 2 * radius);
            Point UL_corner = new Point (center.X - radius, center.Y - radius);

            rectangle = new Rectangle (UL_corner, size);

            graphics.DrawEllipse (pen, rectangle);
            pen.Dispose();
        }

        /// <summary>
        /// Here the point is the upper-left corner of the bounding square rather than the center,
        /// and diameter is the side length.
        /// </summary>
        public static void draw_circle (Graphics graphics, Point UL_corner, int diameter, Pen pen) {
            Rectangle rectangle;
            Size size = new Size (diameter, diameter);

            rectangle = new Rectangle (UL_corner, size);
            graphics.DrawEllipse (pen, rectangle);
        }

        public static void draw_circle (Graphics graphics, Rectangle rectangle, Pen pen) {
            graphics.DrawEllipse (pen, rectangle);
        }

        public static void draw_ellipse (Graphics graphics, Rectangle rectangle, Pen pen) {
            graphics.DrawEllipse (pen, rectangle);
        }

        public static void draw_circle (Graphics graphics, PointF UL_corner, float diameter, Pen pen) {
            RectangleF rectangle;
            SizeF size = new SizeF (diameter, diameter);

            rectangle = new RectangleF (UL_corner, size);
            graphics.DrawEllipse (pen, rectangle);
        }

        public static void draw_rectangle (Graphics graphics, Rectangle rectangle, Pen pen) {
            graphics.DrawRectangle (pen, rectangle);
        }

        public static void draw_rectangle (Graphics graphics, Point UL_corner, Size size, Pen pen) {
            Rectangle rectangle = new Rectangle (UL_corner, size);
            graphics.DrawRectangle (pen, rectangle);
        }

        public static void draw_rectangle (Graphics graphics, float x, float y, float width, float height, Pen pen) {
            graphics.DrawRectangle (pen, x, y, width, height);
        }

        public static void draw_line (Graphics graphics, Point P1, Point P2, Pen pen) {
            graphics.DrawLine (pen, P1, P2);
        }

        public static void draw_line (Graphics graphics, Point P1, Point P2, Color pen_color, int pen_width) {
            Pen pen = new Pen (pen_color, pen_width);
            draw_line (graphics, P1, P2, pen);
            pen.Dispose();
        }

        /// <summary>
        /// Draws a crosshair of one horizontal and one vertical line, each 2*radius long, crossing
        /// at center; center (50,40) with radius 5 gives (45,40)-(55,40) and (50,35)-(50,45).
        /// </summary>
        public static void draw_reticule (Graphics graphics, Point center, int radius, Pen pen) {
            Point P1 = new Point();
            Point P2 = new Point();

            P1.X = center.X - radius;
            P1.Y = center.Y;
            P2.X = center.X + radius;
            P2.Y = P1.Y;
            draw_line (graphics, P1, P2, pen);

            // P1 and P2 are reused, so both coordinates of each must be reassigned for the
            // vertical stroke.
            P1.Y = center.Y - radius;
            P1.X = center.X;
            P2.Y = center.Y + radius;
            P2.X = P1.X;
            draw_line (graphics, P1, P2, pen);
        }

        /// <summary>
        /// The casts truncate each coordinate toward zero, so a center of (10.7, 3.2) draws the
        /// crosshair around (10, 3).
        /// </summary>
        public static void draw_reticule (Graphics graphics, PointF center, int radius, Pen pen) {
			Point center2 = new Point();
			center2.X = (int)center.X;
			center2.Y = (int)center.Y;
			draw_reticule (graphics, center2, radius, pen);
        }
        /// <summary>
        /// Draws the same crosshair as the Pen overload, but builds its own pen and disposes it
        /// only after both lines are drawn.
        /// </summary>
        public static void draw_reticule (Graphics graphics, Point center, int radius, Color pen_color, int pen_width) {
            Point P1 = new Point();
            Point P2 = new Point();
            Pen pen = new Pen (pen_color, pen_width);

            P1.X = center.X - radius;
            P1.Y = center.Y;
            P2.X = center.X + radius;
            P2.Y = P1.Y;
            draw_line(graphics, P1, P2, pen);

            P1.Y = center.Y - radius;
            P1.X = center.X;
            P2.Y = center.Y + radius;
            P2.X = P1.X;
            draw_line (graphics, P1, P2, pen);

            pen.Dispose();
        }

		/// <summary>
		/// Unlike the circle helpers, the point here is the rectangle's upper-left corner rather
		/// than its center.
		/// </summary>
		public static void draw_filled_rectangle (Graphics graphics, Point upper_left, Size size, Color fill_color) {
            Brush brush = new SolidBrush (fill_color);
            Rectangle rectangle = new Rectangle (upper_left, size);

            graphics.FillRectangle (brush, rectangle);
            brush.Dispose();
        }

        /// <summary>
        /// Draws a solid dot as a circle of diameter radius stroked with a pen radius wide, so the
        /// stroke spreads half a pen width to each side and covers a disc about 2*radius across;
        /// radius 4 gives a 4x4 box offset 2 from center.
        /// </summary>
        public static void draw_point (Graphics graphics, Point center, int radius, Color color) {
            Point upper_left;
            Pen pen = new Pen (color, radius);

            // Integer division rounds the half-size down, so an odd radius such as 5 offsets the
            // box by 2 and leaves it half a pixel off center.
            upper_left = new Point (center.X - radius / 2, center.Y - radius / 2);
            Rectangle rectangle = new Rectangle (upper_left, new Size (radius, radius));

            pen.DashStyle = DashStyle.Solid;
            graphics.DrawEllipse (pen, rectangle);
            pen.Dispose();
        }

        /// <summary>
        /// The floating-point variant computes the half-size offset exactly, so there is no integer
        /// rounding.
        /// </summary>
        public static void draw_point (Graphics graphics, PointF center, float radius, Color color) {
            PointF upper_left;
            Pen pen = new Pen (color, radius);

            upper_left = new PointF (center.X - radius / 2, center.Y - radius / 2);
            RectangleF rectangle = new RectangleF (upper_left, new SizeF (radius, radius));

            pen.DashStyle = DashStyle.Solid;
            graphics.DrawEllipse (pen, rectangle);
            pen.Dispose();
        }

        /// <summary>
        /// Draws an outline-only rectangle placed by its upper-left corner; the pen is built,
        /// styled and disposed here.
        /// </summary>
        public static void draw_rectangle (Graphics graphics, Point upper_left, Size size, Color pen_color, int pen_width, DashStyle pen_style) {
            Pen pen = new Pen (pen_color, pen_width);
            Rectangle rectangle = new Rectangle (upper_left, size);

            pen.DashStyle = pen_style;
            graphics.DrawRectangle (pen, rectangle);
            pen.Dispose();
        }
        #endregion
    }
}
