/*
 * Builds shapes for instrument-style graphics: a rounded-rectangle GraphicsPath, an elliptical
 * clip on a Graphics, and the upper-left corner that places a label of a given size relative to an
 * anchor point using LabelPosition values. The returned path belongs to the caller. The clip
 * helper disposes its own temporary path and region.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;


using Utilities;

namespace Utilities {
    public class InstrumentUtilities {
        #region public methods
        /// <summary>
        /// Each corner is a quarter arc in a square of side 2*radius, added clockwise from the
        /// bottom right. Within one figure the path joins consecutive arcs with straight edges, and
        /// CloseFigure joins the last arc back to the first. For (0,0,100,50) with radius 10, the
        /// bottom-right arc box sits at (80,30) and is 20x20.
        /// </summary>
        public static GraphicsPath rounded_rectangle_path (int x, int y, int width, int height, int radius) {
            float diameter = 2.0F * radius;
            GraphicsPath path = new GraphicsPath();

            path.StartFigure();
            path.AddArc (x+width-diameter, y+height-diameter, diameter, diameter, 0, 90); //bottom right
            path.AddArc (x,        y+height-diameter, diameter, diameter, 90, 90); //bottom left
            path.AddArc (x,        y,        diameter, diameter, 180, 90); //top left
            path.AddArc (x+width-diameter, y,        diameter, diameter, 270, 90);  //top right
            path.CloseFigure();
            return path;
        }

        public static GraphicsPath rounded_rectangle_path (Rectangle rectangle, int radius) {
            return rounded_rectangle_path (rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height, radius);
        }

        public static void set_clipping_region (Graphics graphics, Point graphic_UL, Size graphic_size) {
            Rectangle rectangle;
            GraphicsPath path = null;
            Region region = null;
            rectangle = new Rectangle (graphic_UL, graphic_size);
            path = new GraphicsPath ();

            path.AddEllipse (rectangle);

            region = new Region (path);
            // Replace discards any earlier clip, so later drawing on this Graphics is confined to
            // the ellipse inscribed in the rectangle.
            graphics.SetClip (region, CombineMode.Replace);
            region.Dispose ();
            path.Dispose ();
        }


        /// <summary>
        /// Returns the label's upper-left corner so that from becomes the named point of the label;
        /// NONE or any unlisted value returns Point.Empty.
        /// </summary>
        public static Point label_UL (Point from, Size label_size, LabelPosition.Label_Position label_position) {
            Point point = Point.Empty;
            switch (label_position) {
                case LabelPosition.Label_Position.RIGHT_CENTER:
                    point.X = from.X - label_size.Width;
                    point.Y = from.Y - label_size.Height / 2;
                    break;
                case LabelPosition.Label_Position.BOTTOM_RIGHT:
                    point.X = from.X - label_size.Width;
                    point.Y = from.Y - label_size.Height;
                    break;
                case LabelPosition.Label_Position.BOTTOM_CENTER:
                    point.X = from.X - label_size.Width / 2;
                    // Puts the label's bottom a quarter of its height above from; a height of 20
                    // gives Y = from.Y - 25, leaving a 5-pixel gap.
                    point.Y = from.Y - 5 * label_size.Height / 4;
                    break;
                case LabelPosition.Label_Position.BOTTOM_LEFT:
                    point.X = from.X;
                    point.Y = from.Y - label_size.Height;
                    break;
                case LabelPosition.Label_Position.LEFT_CENTER:
                    point.X = from.X;
                    point.Y = from.Y - label_size.Height / 2;
                    break;
                case LabelPosition.Label_Position.TOP_LEFT:
                    point.X = from.X;
                    point.Y = from.Y;
                    break;
                case LabelPosition.Label_Position.TOP_CENTER:
                    point.X = from.X - label_size.Width / 2;
                    // Puts the label's top 3/5 of its height below from, so a height of 20 places
                    // it 12 pixels down.
                    point.Y = from.Y + 3 * label_size.Height / 5;
                    break;
                case LabelPosition.Label_Position.TOP_RIGHT:
                    point.X = from.X - label_size.Width;
                    point.Y = from.Y;
                    break;
            }
            return point;
        }
        #endregion

    }
}
