/*
 * xUnit makes a new instance for each test, so each test starts with a shown form holding the
 * indicator 300 wide, and Dispose closes the form afterwards. sky_at judges a pixel of the
 * control's own rendering, which the tests use to follow the horizon through pitch, roll and layer
 * changes.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Xunit;

namespace Libraries.Tests
{
    // The control hosted in a shown form, as its example hosts it, and drawn to a bitmap.
    public class AttitudeIndicatorTests : IDisposable
    {
        private readonly Form form = new Form();
        private readonly AttitudeIndicator.AttitudeIndicator indicator = new AttitudeIndicator.AttitudeIndicator();

        public AttitudeIndicatorTests()
        {
            form.ClientSize = new Size(400, 400);
            form.Controls.Add(indicator);
            form.Show();
            Application.DoEvents();
            // The width is set only after Show and DoEvents, in the same order the example uses
            // for its values.
            indicator.ControlWidth = 300;
        }

        public void Dispose()
        {
            form.Dispose();
        }

        private bool sky_at(int x, int y)
        {
            using (Bitmap bitmap = new Bitmap(indicator.Width, indicator.Height))
            {
                indicator.DrawToBitmap(bitmap, new Rectangle(0, 0, indicator.Width, indicator.Height));
                Color color = bitmap.GetPixel(x, y);
                // A pixel counts as sky when blue beats red by more than 50: (60, 120, 200) gives
                // 200 > 110, so it is sky.
                return color.B > color.R + 50;
            }
        }

        [Fact]
        public void Draws_sky_above_the_horizon_and_ground_below_through_its_layers()
        {
            // With pitch and roll at 0, a point 60 pixels above the centre (150) of the 300-pixel
            // control is sky and one 60 below is ground.
            Assert.True(sky_at(110, 90));
            Assert.False(sky_at(110, 210));
        }

        [Fact]
        public void Pitch_and_roll_move_the_horizon()
        {
            Assert.False(sky_at(110, 170));
            indicator.CurrentPitch = 40;
            Assert.True(sky_at(110, 170));

            indicator.CurrentPitch = 0;
            Assert.False(sky_at(220, 180));
            // A roll of 45 brings sky to (220, 180), which is 70 right of and 30 below the centre.
            indicator.CurrentRoll = 45;
            Assert.True(sky_at(220, 180));
        }

        [Fact]
        public void Repaints_free_the_bitmaps_they_draw_with()
        {
            // At 4 bytes a pixel, a 400 by 400 bitmap takes 640,000 bytes, so four per repaint
            // over 100 repaints come to 256 million bytes, nearly four times the limit.
            indicator.ControlWidth = 400;
            Process process = Process.GetCurrentProcess();
            long before = process.WorkingSet64;
            for (int roll = 1; roll <= 100; roll++)
            {
                indicator.CurrentRoll = roll - 50;
            }
            // Process caches its figures on first read, so Refresh is needed for WorkingSet64 to
            // show the current value.
            process.Refresh();
            // Each repaint draws through four control-sized bitmaps: kept, a hundred repaints hold hundreds of MB.
            Assert.InRange(process.WorkingSet64 - before, long.MinValue, 64L * 1024 * 1024);
        }

        [Fact]
        public void Pitch_and_roll_are_held_to_their_limits()
        {
            indicator.CurrentPitch = 55;
            indicator.CurrentRoll = 120;
            Assert.Equal(40m, indicator.CurrentPitch);
            Assert.Equal(90m, indicator.CurrentRoll);
            indicator.CurrentPitch = -55;
            indicator.CurrentRoll = -120;
            Assert.Equal(-40m, indicator.CurrentPitch);
            Assert.Equal(-90m, indicator.CurrentRoll);
        }

        [Fact]
        public void Width_is_square_snapped_down_to_fifty_and_at_least_150()
        {
            Assert.Equal(new Size(300, 300), indicator.Size);
            indicator.ControlWidth = 237;
            Assert.Equal(200, indicator.ControlWidth);
            Assert.Equal(new Size(200, 200), indicator.Size);
            indicator.ControlWidth = 90;
            Assert.Equal(new Size(150, 150), indicator.Size);
            indicator.Size = new Size(330, 260);
            Assert.Equal(new Size(250, 250), indicator.Size);
        }

        [Fact]
        public void A_layer_switched_off_is_not_drawn()
        {
            indicator.display_layer["Indicator"] = false;
            Assert.False(sky_at(110, 90));
            indicator.display_layer["SkyGround"] = true;
            Assert.True(sky_at(110, 90));
        }
    }
}
