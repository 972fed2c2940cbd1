namespace Utilities {
    // This class defines constants used to indicate
    // relative placement of a label in relation to some other object
    // upon which it relies.
    public class LabelPosition {
        public enum Label_Position {
            NONE,
            RIGHT_CENTER,
            BOTTOM_RIGHT,
            BOTTOM_CENTER,
            BOTTOM_LEFT,
            LEFT_CENTER,
            TOP_LEFT,
            TOP_CENTER, 
            TOP_RIGHT,
        };

    }
}
