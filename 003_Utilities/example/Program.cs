/*
 * Parses six arguments, prints the result of each numeric and colour helper, then draws with the
 * drawing helpers onto a 200 by 200 bitmap saved as PNG to the last argument.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using Utilities;

namespace UtilitiesExample {
    // Calls each helper once: usage: UtilitiesExample NUMBER COLOUR FACTOR THREAD_ID LABEL_POSITION OUT.png
    public static class Program {
        public static void Main (string [] args) {
            uint number = uint.Parse (args [0], CultureInfo.InvariantCulture);
            // FromHtml takes a colour as #RRGGBB or by name, such as Red.
            Color color = ColorTranslator.FromHtml (args [1]);
            float factor = float.Parse (args [2], CultureInfo.InvariantCulture);
            int thread_ID = int.Parse (args [3], CultureInfo.InvariantCulture);
            // Enum.Parse needs a member name of Label_Position in exact case, or a number.
            LabelPosition.Label_Position position = (LabelPosition.Label_Position)Enum.Parse (typeof (LabelPosition.Label_Position), args [4]);

            Console.WriteLine ("first_bit_set: " + BitManipulation.first_bit_set (number));
            Console.WriteLine ("all_bits_set: " + string.Join ("", BitManipulation.all_bits_set (number)));
            Console.WriteLine ("modify_color_brightness: " + ColorManipulation.modify_color_brightness (color, factor));
            Console.WriteLine ("register_thread: " + InterThreadMessaging.register_thread (thread_ID));
            // The same ID is registered twice in a row, so the two results can be compared.
            Console.WriteLine ("register_thread again: " + InterThreadMessaging.register_thread (thread_ID));
            Console.WriteLine ("label_UL of a 40x20 label at (100, 100): " + InstrumentUtilities.label_UL (new Point (100, 100), new Size (40, 20), position));

            using (Bitmap bitmap = new Bitmap (200, 200))
            using (Graphics graphics = Graphics.FromImage (bitmap))
            using (Pen pen = new Pen (Color.White, 2)) {
                graphics.Clear (Color.DimGray);
                // The rounded rectangle is filled before set_clipping_region is called, so that
                // call cannot limit it.
                graphics.FillPath (Brushes.Black, InstrumentUtilities.rounded_rectangle_path (10, 10, 180, 180, 20));
                InstrumentUtilities.set_clipping_region (graphics, new Point (20, 20), new Size (160, 160));
                DrawingUtilities.draw_filled_circle (graphics, new Point (100, 100), 80, color);
                DrawingUtilities.draw_circle (graphics, new Point (100, 100), 60, Color.Yellow, 3, DashStyle.Dash);
                DrawingUtilities.draw_reticule (graphics, new Point (100, 100), 50, pen);
                DrawingUtilities.draw_line (graphics, new Point (20, 180), new Point (180, 20), Color.Red, 2);
                bitmap.Save (args [5], ImageFormat.Png);
            }
            // By this point the using blocks have disposed the pen, the Graphics and the bitmap,
            // after the file was written.
            Console.WriteLine ("drawing saved to " + args [5]);
        }
    }
}
