/*
 * Exercises the Utilities library's static helpers with fixed inputs and checks the exact results.
 * It covers bit scans, channel scaling of a Color, thread-id registration, label placement around
 * an anchor, and GDI+ drawing. The drawing tests render into a fresh 100x100 Bitmap, which starts
 * fully transparent, and then sample single pixels. An alpha of 0 proves that nothing was drawn
 * there.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using Utilities;
using Xunit;

namespace Libraries.Tests {
    public class UtilitiesTests {
        [Fact]
        public void first_bit_set_gives_the_highest_set_bit_and_minus_one_for_zero () {
            // Zero has no set bit, so the expected result is -1. For 0x1F (binary 11111) the
            // highest set bit is 4, whatever lower bits are set.
            Assert.Equal (-1, BitManipulation.first_bit_set (0));
            Assert.Equal (0, BitManipulation.first_bit_set (1));
            Assert.Equal (31, BitManipulation.first_bit_set (0x80000001));
            Assert.Equal (4, BitManipulation.first_bit_set (0x1F));
        }

        [Fact]
        public void all_bits_set_flags_the_32_bits_highest_first () {
            // 0x80000001 sets only bits 31 and 0. Flags at indices 0 and 31, with a sum of 2, show
            // that index 0 holds bit 31 and no other flag is set.
            int [] flags = BitManipulation.all_bits_set (0x80000001);
            Assert.Equal (32, flags.Length);
            Assert.Equal (1, flags [0]);
            Assert.Equal (1, flags [31]);
            Assert.Equal (2, System.Linq.Enumerable.Sum (flags));
            Assert.All (BitManipulation.all_bits_set (0), flag => Assert.Equal (0, flag));
        }

        [Fact]
        public void modify_color_brightness_darkens_lightens_and_gives_black_out_of_range () {
            Color color = Color.FromArgb (200, 100, 50);
            // -0.5 scales each channel toward 0, so 200,100,50 becomes 100,50,25. +0.5 moves each
            // channel halfway to 255 and truncates: 200+27.5→227, 100+77.5→177, 50+102.5→152.
            Assert.Equal (Color.FromArgb (100, 50, 25), ColorManipulation.modify_color_brightness (color, -0.5F));
            Assert.Equal (Color.FromArgb (227, 177, 152), ColorManipulation.modify_color_brightness (color, 0.5F));
            // Factors beyond ±1 are expected to give Black rather than a clamped colour.
            Assert.Equal (Color.Black, ColorManipulation.modify_color_brightness (color, 2.0F));
            Assert.Equal (Color.Black, ColorManipulation.modify_color_brightness (color, -2.0F));
        }

        [Fact]
        public void register_thread_gives_success_then_duplicate_and_refuses_ids_out_of_range () {
            // The second call repeats id 31 and expects DUPLICATE_THREAD, so the registration from
            // the first call persists. Ids 32 and -1 fall outside the accepted range.
            Assert.Equal (InterThreadMessaging.ITM_State.SUCCESS, InterThreadMessaging.register_thread (31));
            Assert.Equal (InterThreadMessaging.ITM_State.DUPLICATE_THREAD, InterThreadMessaging.register_thread (31));
            Assert.Equal (InterThreadMessaging.ITM_State.THREAD_ID_OUT_OF_RANGE, InterThreadMessaging.register_thread (32));
            Assert.Equal (InterThreadMessaging.ITM_State.THREAD_ID_OUT_OF_RANGE, InterThreadMessaging.register_thread (-1));
        }

        /// <summary>
        /// Anchor (100,100) and label 40x20. RIGHT_CENTER gives (100-40, 100-20/2)=(60,90), so the
        /// anchor lies on the label's right-edge midpoint. BOTTOM_CENTER sits 5 pixels above
        /// BOTTOM_RIGHT's row, and TOP_CENTER 12 below TOP_LEFT's. NONE gives the origin.
        /// </summary>
        [Theory]
        [InlineData (LabelPosition.Label_Position.NONE, 0, 0)]
        [InlineData (LabelPosition.Label_Position.RIGHT_CENTER, 60, 90)]
        [InlineData (LabelPosition.Label_Position.BOTTOM_RIGHT, 60, 80)]
        [InlineData (LabelPosition.Label_Position.BOTTOM_CENTER, 80, 75)]
        [InlineData (LabelPosition.Label_Position.BOTTOM_LEFT, 100, 80)]
        [InlineData (LabelPosition.Label_Position.LEFT_CENTER, 100, 90)]
        [InlineData (LabelPosition.Label_Position.TOP_LEFT, 100, 100)]
        [InlineData (LabelPosition.Label_Position.TOP_CENTER, 80, 112)]
        [InlineData (LabelPosition.Label_Position.TOP_RIGHT, 60, 100)]
        public void label_UL_places_the_label_for_each_position (LabelPosition.Label_Position position, int x, int y) {
            Assert.Equal (new Point (x, y), InstrumentUtilities.label_UL (new Point (100, 100), new Size (40, 20), position));
        }

        [Fact]
        public void rounded_rectangle_path_and_circular_clip_bound_what_is_drawn () {
            // (60,45) is the rectangle's centre. (11,21) lies in the corner that the radius-10
            // rounding cuts away. (12,45) is just inside the straight left edge.
            GraphicsPath path = InstrumentUtilities.rounded_rectangle_path (new Rectangle (10, 20, 100, 50), 10);
            Assert.True (path.IsVisible (60, 45));
            Assert.False (path.IsVisible (11, 21));
            Assert.True (path.IsVisible (12, 45));

            using (Bitmap bitmap = new Bitmap (100, 100))
            using (Graphics graphics = Graphics.FromImage (bitmap)) {
                // Clear paints only inside the clip. The centre turns red, while (2,2), outside
                // the circle inscribed in the 100x100 box, keeps alpha 0.
                InstrumentUtilities.set_clipping_region (graphics, new Point (0, 0), new Size (100, 100));
                graphics.Clear (Color.Red);
                Assert.Equal (Color.Red.ToArgb (), bitmap.GetPixel (50, 50).ToArgb ());
                Assert.Equal (0, bitmap.GetPixel (2, 2).A);
            }
        }

        [Fact]
        public void drawing_helpers_draw_what_their_names_say () {
            using (Bitmap bitmap = new Bitmap (100, 100))
            using (Graphics graphics = Graphics.FromImage (bitmap))
            using (Pen pen = new Pen (Color.Blue, 1)) {
                DrawingUtilities.draw_filled_circle (graphics, new Point (50, 50), 20, Color.Red);
                DrawingUtilities.draw_reticule (graphics, new Point (50, 50), 40, pen);
                DrawingUtilities.draw_circle (graphics, new Point (50, 50), 45, Color.Lime, 1, DashStyle.Solid);
                DrawingUtilities.draw_filled_rectangle (graphics, new Point (0, 0), new Size (5, 5), Color.Yellow);
                DrawingUtilities.draw_point (graphics, new Point (15, 85), 4, Color.Orange);
                DrawingUtilities.draw_point (graphics, new PointF (85F, 15F), 4F, Color.Orange);
                // (60,60) is about 14 pixels from the centre, inside the radius-20 fill. It is off
                // both axes, so the reticule drawn afterwards leaves it red.
                Assert.Equal (Color.Red.ToArgb (), bitmap.GetPixel (60, 60).ToArgb ());
                // Points 35 pixels out along each axis prove the reticule lines reach that far.
                Assert.Equal (Color.Blue.ToArgb (), bitmap.GetPixel (50, 15).ToArgb ());
                Assert.Equal (Color.Blue.ToArgb (), bitmap.GetPixel (85, 50).ToArgb ());
                Assert.Equal (Color.Lime.ToArgb (), bitmap.GetPixel (95, 50).ToArgb ());
                Assert.Equal (Color.Yellow.ToArgb (), bitmap.GetPixel (2, 2).ToArgb ());
                // Each point of size 4 is expected to cover 3 pixels to the right of its centre,
                // at (18,85) and (88,15).
                Assert.Equal (Color.Orange.ToArgb (), bitmap.GetPixel (18, 85).ToArgb ());
                Assert.Equal (Color.Orange.ToArgb (), bitmap.GetPixel (88, 15).ToArgb ());
                Assert.Equal (0, bitmap.GetPixel (80, 80).A);
            }
        }
    }
}
