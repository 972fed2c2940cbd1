using System;
using System.Drawing;

namespace Utilities {
    public class ColorManipulation {
        #region public methods
        // A Color is immutable, so the input color cannot be changed.
        public static Color modify_color_brightness (Color color, float factor) {
            Color new_color = Color.Black;

            try {
                float new_red = color.R;
                float new_green = color.G;
                float new_blue = color.B;

                // Decrease the brightness by moving all 3 components towards 0 (black)
                if (factor < 0.0F) {
                    factor = 1.0F + factor;
                    new_red *= factor;
                    new_green *= factor;
                    new_blue *= factor;
                } else { // increase brightness by moving all 3 components towards 255 (white)
                    new_red = (255.0F - new_red) * factor + new_red;
                    new_green = (255.0F - new_green) * factor + new_green;
                    new_blue = (255.0F - new_blue) * factor + new_blue;
                }
                new_color = Color.FromArgb(color.A, (int)new_red, (int)new_green, (int)new_blue);
            } catch (Exception) {
                new_color = Color.Black;
            }
            return new_color;
        }
        #endregion
    }
}
