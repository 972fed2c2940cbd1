using System.Drawing;

namespace AttitudeIndicator
{
    /// <summary>
    /// Structure to hold information surrounding tick marks on the attitude indicator
    /// </summary>
    public class TickMark
    {
        private int degrees;
        private Point from;
        private Tick_Type tick_type;
        private Point to;

        /// <summary>
        /// Specifies the specific tick mark to display on the attitude indicator
        /// </summary>
        public enum Tick_Type
        {
            LARGE_DIAMOND, SMALL_TICK, LARGE_TICK, SMALL_DIAMOND
        };

        /// <summary>
        /// Construct a TickMark to hold information surrounding a particular tick mark on the attitude indicator
        /// </summary>
        /// <param name="degrees">Position the tick mark should rotate to</param>
        /// <param name="from">First point used to draw the TickMark</param>
        /// <param name="to">Second point used to draw the TickMark</param>
        /// <param name="tick_type">Determines which kind of tick mark this is</param>
        public TickMark(int degrees, Point from, Point to, Tick_Type tick_type)
        {
            Degrees = degrees;
            From = from;
            To = to;
            TickType = tick_type;
        }

        /// <summary>
        /// The rotation for the tick mark
        /// </summary>
        public int Degrees
        {
            get { return degrees; }
            set { degrees = value; }
        }

        /// <summary>
        /// The top-left corner where painting should originate from
        /// </summary>
        public Point From
        {
            get { return from; }
            set { from = value; }
        }

        /// <summary>
        /// Which kind of tick mark this is
        /// </summary>
        public Tick_Type TickType
        {
            get { return tick_type; }
            set { tick_type = value; }
        }

        /// <summary>
        /// The bottom-right corner where painting should draw to
        /// </summary>
        public Point To
        {
            get { return to; }
            set { to = value; }
        }
    }
}
