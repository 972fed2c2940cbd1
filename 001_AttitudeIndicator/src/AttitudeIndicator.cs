/*
 * Draws an aircraft attitude indicator as a square Windows Forms control made of stacked
 * off-screen GraphicsBuffer layers, each ControlWidth pixels square. A width change recomputes
 * ring radii, tick geometry and font size, then marks the background and stationary layers stale;
 * rebuilding those also marks the attitude layers stale. On every paint a fresh indicator layer is
 * composed by rotating the sky-ground, pitch, top-bottom and roll bitmaps by the roll angle and
 * shifting the pitch bitmap by the pitch angle. OnPaint then renders the enabled layers bottom to
 * top, ending with the fixed aircraft symbol. The pitch and roll setters clamp their input and
 * repaint.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Utilities;

namespace AttitudeIndicator
{
    /// <summary>
    /// The control is kept square, snapped down to multiples of CONTROL_WIDTH_INCREMENT and never
    /// below MINIMUM_CONTROL_WIDTH. Every layer buffer is the same size, so the layers overlay
    /// pixel for pixel.
    /// </summary>
    public class AttitudeIndicator : Control
    {
        /// <summary>
        /// Per-layer visibility switches keyed by the names in layers. OnPaint reads the keys
        /// Background, Indicator, SkyGround, Pitch, TopBottom, Roll and Stationary with the
        /// indexer, so removing any of them makes painting throw KeyNotFoundException. While
        /// Indicator is true, the four component layers are not rendered on their own.
        /// </summary>
        public Dictionary<string, bool> display_layer = new Dictionary<string, bool>();
        /// <summary>
        /// Seeds display_layer in the constructor; the same names are passed to
        /// InitializeGraphicsBuffer for the matching buffers.
        /// </summary>
        public string[] layers =
            {
                "Background",
                "SkyGround",
                "Pitch",
                "TopBottom",
                "Roll",
                "Indicator",
                "Stationary"
            };

        /// <summary>
        /// Default and starting width, and the reference width that tick_mark_base is scaled
        /// against. The ControlWidth setter clamps only the lower end, so a larger width is
        /// accepted and snapped like any other.
        /// </summary>
        private const int MAXIMUM_CONTROL_WIDTH = 500;
        private const int MINIMUM_CONTROL_WIDTH = 150;
        /// <summary>
        /// Step that widths are rounded down to (273 becomes 250), and the width change that adds
        /// one pixel to font_size.
        /// </summary>
        private const int CONTROL_WIDTH_INCREMENT = 50;
        private const float TICK_MARK_THICKNESS = 1f;
        private const int DEGREES_IN_CIRCLE = 360;
        /// <summary>
        /// font_size at MINIMUM_CONTROL_WIDTH; update_geometry adds one per CONTROL_WIDTH_INCREMENT
        /// above that width, so a width of 500 gives 16.
        /// </summary>
        private const int MINIMUM_CONTROL_FONT = 9;
        private const string FONT_FAMILY = @"Microsoft Sans Serif";
        private const int FONT_SIZE = 10; // ps.
        /// <summary>
        /// Pitch is clamped to plus or minus 40 degrees, which is the outermost labelled line drawn
        /// by draw_pitch_layer and the value draw_indicator_layer maps to four tenths of the outer
        /// ring radius.
        /// </summary>
        private static readonly decimal INITIAL_PITCH = 0.0m;
        private static readonly decimal MAXIMUM_PITCH = 40.0m;
        private static readonly decimal MINIMUM_PITCH = -40.0m;
        /// <summary>
        /// Roll is clamped to plus or minus 90 degrees and is passed straight to RotateTransform as
        /// degrees.
        /// </summary>
        private static readonly decimal INITIAL_ROLL = 0.0m;
        private static readonly decimal MAXIMUM_ROLL = 90.0m;
        private static readonly decimal MINIMUM_ROLL = -90.0m;
        /// <summary>
        /// Tick triangle base in pixels at MAXIMUM_CONTROL_WIDTH. revise_geometry_values scales it
        /// linearly with width, and this ratio sets the height to twice the base.
        /// </summary>
        private const int TICK_MARK_BASE_AT_MAXIMUM = 10;
        private const int TICK_MARK_HEIGHT_TO_BASE = 2;

        /// <summary>
        /// The hemisphere colors feed the ground fills and the four stops of the roll ring
        /// gradient.
        /// </summary>
        private static Color LOWER_HEMISPHERE_COLOR = Color.DarkGoldenrod;
        private static Color LOWER_HEMISPHERE_TOP = Color.Peru;
        private static Color LOWER_HEMISPHERE_BOTTOM = Color.RosyBrown;
        private static Color UPPER_HEMISPHERE_COLOR = Color.DeepSkyBlue;
        private static Color UPPER_HEMISPHERE_TOP = Color.CornflowerBlue;
        private static Color UPPER_HEMISPHERE_BOTTOM = Color.PaleTurquoise;
        private static Color CONTROL_BACKGROUND = Color.DimGray;
        private static Color TICK_MARK_COLOR = Color.White;
        private static Color INDICATOR_BACKGROUND = Color.Gray;
        private static Color INDICATOR_FONT_COLOR = Color.WhiteSmoke;

        /// <summary>
        /// Background and stationary buffers are rebuilt only when revise_background_layer is set.
        /// The sky-ground, pitch, top-bottom and roll buffers are rebuilt when
        /// revise_attitude_layers is set, and the indicator buffer on every paint.
        /// </summary>
        private GraphicsBuffer background_layer = null;
        private decimal current_pitch = INITIAL_PITCH;
        private decimal current_roll = INITIAL_ROLL;
        /// <summary>
        /// Backing value for ControlWidth and the size every geometry value comes from; after each
        /// resize it equals both Width and Height.
        /// </summary>
        private int control_width = MAXIMUM_CONTROL_WIDTH;
        private Point control_center;
        private int font_size = FONT_SIZE;
        /// <summary>
        /// Ring geometry filled by revise_geometry_values. At a width of 500 the outer, middle and
        /// inner radii are 212, 200 and 187, instrument_offset is 25 and orr_div_10 is 21.
        /// </summary>
        private int inner_ring_diameter;
        private int inner_ring_radius;
        private GraphicsBuffer indicator_layer = null;
        private int instrument_offset;
        private int middle_ring_radius;
        private int orr_div_10;
        private double outer_radius;
        private int outer_ring_diameter;
        private int outer_ring_radius;
        private int tick_mark_base;
        private int tick_mark_half_base;
        private int tick_mark_height;
        private GraphicsBuffer pitch_layer = null;
        /// <summary>
        /// Dirty flags read by OnPaint. Rebuilding the background always sets
        /// revise_attitude_layers as well, so a width change redraws every layer in a single paint.
        /// </summary>
        private bool revise_attitude_layers = true;
        private bool revise_background_layer = true;
        private GraphicsBuffer roll_layer = null;
        private GraphicsBuffer sky_ground_layer = null;
        private GraphicsBuffer stationary_layer = null;
        /// <summary>
        /// Roll scale marks, rebuilt by generate_tick_mark_geometry on each geometry update and
        /// read by draw_roll_layer.
        /// </summary>
        private List<TickMark> tick_marks = new List<TickMark>();
        private GraphicsBuffer top_bottom_layer = null;
        

        /// <summary>
        /// Hooks buffer cleanup to application exit, sets the default 500-pixel square and
        /// double-buffered user painting, then turns on only the Background, Indicator and
        /// Stationary layers. No buffer exists yet, so the cleanup call here has nothing to
        /// release; buffers are created on the first paint.
        /// </summary>
        public AttitudeIndicator()
        {
            Application.ApplicationExit += new EventHandler(memory_cleanup);
            memory_cleanup(this, EventArgs.Empty);

            // control_width already holds MAXIMUM_CONTROL_WIDTH from its initializer, so this
            // assignment leaves it unchanged.
            control_width = ControlWidth;
            Size = new Size(ControlWidth, ControlWidth);

            // All drawing is done in OnPaint into a double buffer, which keeps the Refresh calls
            // from every pitch or roll change from flickering.
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.DoubleBuffer, true);
            UpdateStyles();

            foreach (string layer in layers)
            {
                display_layer.Add(layer, false);
            }

            // The composed Indicator layer already contains the sky-ground, pitch, top-bottom and
            // roll layers, so their separate switches start off.
            display_layer["Background"] = true;
            display_layer["Indicator"] = true;
            display_layer["Stationary"] = true;
        }

        /// <summary>
        /// Removing a new delegate for the same method and target unsubscribes the handler added in
        /// the constructor, because delegates compare by target and method. Buffers are released
        /// only on the managed-dispose path.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                Application.ApplicationExit -= new EventHandler(memory_cleanup);
                memory_cleanup(this, EventArgs.Empty);
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Resets attitude to level through the fields, so no Refresh is triggered, and forces
        /// every layer to be rebuilt on the next paint from freshly computed geometry.
        /// </summary>
        protected override void OnCreateControl()
        {
            base.OnCreateControl();

            current_pitch = INITIAL_PITCH;
            current_roll = INITIAL_ROLL;
            revise_background_layer = true;
            revise_attitude_layers = true;
            update_geometry();
        }

        /// <summary>
        /// Releases each layer buffer that exists and stores the return value of
        /// DeleteGraphicsBuffer back in its field. It serves both as the ApplicationExit handler
        /// and as the Dispose step, and it does nothing for fields that are still null.
        /// </summary>
        private void memory_cleanup(object sender, EventArgs e)
        {
            if (background_layer != null)
            {
                background_layer = background_layer.DeleteGraphicsBuffer();
            }
            if (indicator_layer != null)
            {
                indicator_layer = indicator_layer.DeleteGraphicsBuffer();
            }
            if (pitch_layer != null)
            {
                pitch_layer = pitch_layer.DeleteGraphicsBuffer();
            }
            if (roll_layer != null)
            {
                roll_layer = roll_layer.DeleteGraphicsBuffer();
            }
            if (sky_ground_layer != null)
            {
                sky_ground_layer = sky_ground_layer.DeleteGraphicsBuffer();
            }
            if (stationary_layer != null)
            {
                stationary_layer = stationary_layer.DeleteGraphicsBuffer();
            }
            if (top_bottom_layer != null)
            {
                top_bottom_layer = top_bottom_layer.DeleteGraphicsBuffer();
            }
        }

        /// <summary>
        /// Work happens only when the value changes. The value is raised to MINIMUM_CONTROL_WIDTH
        /// and then rounded down to a multiple of CONTROL_WIDTH_INCREMENT, so 273 gives 250 and 120
        /// gives 150. Size, geometry and the background flag are all updated before Refresh, so the
        /// repaint uses the new size.
        /// </summary>
        [DefaultValue(MAXIMUM_CONTROL_WIDTH)]
        [Description(@"Gets/Sets width of the control")]
        [Category(@"Appearance")]
        [Bindable(true)]
        public int ControlWidth
        {
            get
            {
                return control_width;
            }
            set
            {
                if (value != control_width)
                {
                    int ratio = 0;

                    control_width = value;
                    if (control_width < MINIMUM_CONTROL_WIDTH)
                    {
                        control_width = MINIMUM_CONTROL_WIDTH;
                    }
                    // Integer division drops the remainder, so multiplying back rounds the width
                    // down; an exact multiple is left as it is.
                    ratio = control_width / CONTROL_WIDTH_INCREMENT; // integer division.
                    if (control_width % CONTROL_WIDTH_INCREMENT != 0)
                    {
                        control_width = ratio * CONTROL_WIDTH_INCREMENT;
                    }
                    // If this changes the size, OnResize runs adjust_control_dimensions, which
                    // arrives at the same snapped width.
                    Size = new Size(control_width, control_width);
                    update_geometry();
                    revise_background_layer = true;
                    Refresh();
                }
            }
        }

        /// <summary>
        /// Bank angle in degrees, clamped to MINIMUM_ROLL..MAXIMUM_ROLL, so 120 is stored as 90. A
        /// change only repaints: the roll is applied when draw_indicator_layer composes the layers,
        /// and the cached attitude layers are not rebuilt.
        /// </summary>
        [DefaultValue(0)]
        [Description(@"Gets/Sets roll in degrees - plus is to right")]
        [Category(@"Appearance")]
        [Bindable(true)]
        public decimal CurrentRoll
        {
            get
            {
                return current_roll;
            }
            set
            {
                if (value != current_roll)
                {
                    current_roll = value;
                    if (current_roll > MAXIMUM_ROLL)
                    {
                        current_roll = MAXIMUM_ROLL;
                    }
                    if (current_roll < MINIMUM_ROLL)
                    {
                        current_roll = MINIMUM_ROLL;
                    }
                    Refresh();
                }
            }
        }

        /// <summary>
        /// Pitch in degrees, clamped to plus or minus 40, so -55 is stored as -40. As with roll, a
        /// change only repaints, and draw_indicator_layer turns the value into a pixel shift of the
        /// pitch bitmap.
        /// </summary>
        [DefaultValue(0)]
        [Description(@"Gets/Sets pitch in degrees - plus is up")]
        [Category(@"Appearance")]
        [Bindable(true)]
        public decimal CurrentPitch
        {
            get
            {
                return current_pitch;
            }
            set
            {
                if (value != current_pitch)
                {
                    current_pitch = value;
                    if (current_pitch > MAXIMUM_PITCH)
                    {
                        current_pitch = MAXIMUM_PITCH;
                    }
                    if (current_pitch < MINIMUM_PITCH)
                    {
                        current_pitch = MINIMUM_PITCH;
                    }
                    Refresh();
                }
            }
        }

        /// <summary>
        /// Converts degrees to radians for Math.Sin and Math.Cos; 90 gives pi/2.
        /// </summary>
        private double deg_2_rad(double degrees)
        {
            return Math.PI * (degrees / 180.0d);
        }

        /// <summary>
        /// Adds one half and casts to int, and the cast truncates toward zero, so 2.5 gives 3 and
        /// 2.4 gives 2. The float and decimal overloads below work the same way.
        /// </summary>
        private int round(double parameter)
        {
            return (int)(parameter + 0.5);
        }

        private int round(float parameter)
        {
            return (int)(parameter + 0.5f);
        }

        private int round(decimal parameter)
        {
            return (int)(parameter + 0.5m);
        }

        /// <summary>
        /// Derives every ring size from ControlWidth. instrument_offset is a twentieth of the
        /// width, and the outer, middle and inner rings are inset by 1.5, 2 and 2.5 times it. At
        /// 500 this gives insets of 38, 50 and 63, an outer diameter of 424 (radius 212), a middle
        /// radius of 200, an inner diameter of 374 (radius 187), and orr_div_10 of round(21.2) =
        /// 21.
        /// </summary>
        private void revise_geometry_values()
        {
            instrument_offset = round(ControlWidth / 20.0f);

            int diameter;
            int offset = round(1.5f * instrument_offset);
            outer_ring_diameter = ControlWidth - 2 * offset;
            outer_ring_radius = outer_ring_diameter / 2;
            orr_div_10 = round(outer_ring_radius / 10.0f);
            outer_radius = outer_ring_radius;

            offset = round(2.0f * instrument_offset);
            diameter = ControlWidth - 2 * offset;
            middle_ring_radius = diameter / 2;

            offset = round(2.5f * instrument_offset);
            inner_ring_diameter = ControlWidth - 2 * offset;
            inner_ring_radius = inner_ring_diameter / 2;

            // The multiplication comes before the division so small widths keep precision. A width
            // of 150 gives 1500 / 500 = 3, a height of 6 and a half base of 2; a width of 500
            // gives 10, 20 and 5.
            tick_mark_base = TICK_MARK_BASE_AT_MAXIMUM * ControlWidth / MAXIMUM_CONTROL_WIDTH;
            tick_mark_height = TICK_MARK_HEIGHT_TO_BASE * tick_mark_base;
            tick_mark_half_base = round(tick_mark_base / 2.0f);
        }

        /// <summary>
        /// Builds one TickMark per entry in degrees: a radial segment from the inner ring out to
        /// the middle or outer ring, chosen by type. Adding 270 before converting puts degree 0
        /// straight up on screen, where y grows downward: cos 270 is 0 and sin 270 is -1. Angles
        /// then run clockwise, so 30 lies up and to the right and 330 up and to the left.
        /// </summary>
        private void generate_tick_mark_geometry()
        {
            Point center = new Point(control_width / 2, control_width / 2);
            // Marks at 0, 10, 20, 30, 45, 60 and 90 degrees on each side; 270 through 350 are the
            // left-hand marks written as positive angles.
            int[] degrees = { 0, 10, 20, 30, 45, 60, 90, 270, 300, 315, 330, 340, 350 };
            double from_x = 0.0;
            double from_y = 0.0;
            Point from = new Point(control_width / 2, control_width / 2);
            double rad = 0.0;
            int radius = 0;
            int rotation = 0;
            TickMark tickMark;
            TickMark.Tick_Type tickType = TickMark.Tick_Type.LARGE_TICK;
            Point to = new Point(control_width / 2, control_width / 2);

            if (tick_marks.Count > 0)
            {
                tick_marks.Clear();
            }
            
            foreach (int degree in degrees)
            {
                // Every listed degree matches one case of the switch below, so tickType and radius
                // are always overwritten before use.
                tickType = TickMark.Tick_Type.LARGE_DIAMOND;
                rotation = degree + 270;
                radius = 0;
                rad = deg_2_rad(rotation);
                from_x = Math.Cos(rad);
                from_y = Math.Sin(rad);

                switch (degree)
                {
                    case 0:
                        tickType = TickMark.Tick_Type.LARGE_DIAMOND;
                        radius = outer_ring_radius;
                        break;
                    case 10:
                    case 20:
                    case 340:
                    case 350:
                        tickType = TickMark.Tick_Type.SMALL_TICK;
                        radius = middle_ring_radius;
                        break;
                    case 30:
                    case 60:
                    case 90:
                    case 270:
                    case 300:
                    case 330:
                        tickType = TickMark.Tick_Type.LARGE_TICK;
                        radius = outer_ring_radius;
                        break;
                    case 45:
                    case 315:
                        tickType = TickMark.Tick_Type.SMALL_DIAMOND;
                        radius = middle_ring_radius;
                        break;
                }

                // Example at width 500 for degree 90: rotation 360 gives cos 1 and sin near 0, so
                // from is (437, 250) on the inner ring and to is (462, 250) on the outer ring.
                from = new Point(center.X + round(inner_ring_radius * from_x), center.Y + round(inner_ring_radius * from_y));
                to = new Point(center.X + round(radius * from_x), center.Y + round(radius * from_y));
                tickMark = new TickMark(rotation, from, to, tickType);
                tick_marks.Add(tickMark); 
            }
        }

        /// <summary>
        /// Must run after a width change and before any draw_ method, because every layer reads the
        /// center, radii and tick list it fills. font_size grows by one pixel per 50 of width: 9 at
        /// 150, 16 at 500.
        /// </summary>
        private void update_geometry()
        {
            control_center = new Point(control_width / 2, control_width / 2);
            font_size = MINIMUM_CONTROL_FONT + 
                              (control_width - MINIMUM_CONTROL_WIDTH) / 
                              CONTROL_WIDTH_INCREMENT;
            revise_geometry_values();
            generate_tick_mark_geometry();
            revise_background_layer = true;
        }

        /// <summary>
        /// Paints the parent behind the control, brings the size back to a snapped square, rebuilds
        /// stale layers, composes the indicator, then renders the enabled layers bottom to top.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            make_control_backround_transparent(e);
            
            // if the width has been changed recalculate the geometry variables.
            if (Height != control_width || Width != control_width)
            { 
                // The width is pushed through ControlWidth so it is clamped and snapped, and Size
                // is then forced back to a square. If only the height was off, the setter sees no
                // change and the final Size assignment restores the square.
                revise_background_layer = true;
                ControlWidth = Width;
                update_geometry();
                Size = new Size(control_width, control_width);
            }

            // A null background_layer covers the first paint, before any layer has been built.
            if (background_layer == null || revise_background_layer)
            {
                create_background_layer();
                draw_background_layer();
                create_stationary_layer();
                draw_stationary_layer();
                revise_attitude_layers = true;
                revise_background_layer = false;
            }

            // These four layers are drawn level and at zero pitch; the current attitude is applied
            // only when draw_indicator_layer composes them.
            if (revise_attitude_layers)
            {
                create_sky_ground_layer();
                draw_sky_ground_layer();
                create_pitch_layer();
                draw_pitch_layer();
                create_top_bottom_layer();
                draw_top_bottom_layer();
                create_roll_layer();
                draw_roll_layer();
                revise_attitude_layers = false;
            }

            // The indicator buffer is recreated on every paint because it holds the current pitch
            // and roll.
            create_indicator_layer();
            draw_indicator_layer();

            // The render order fixes the stacking: background first, then either the composed
            // indicator or its separate parts, then the stationary aircraft symbol on top.
            if (display_layer["Background"])
            {
                background_layer.RenderGraphicsBuffer(e.Graphics); 
            }

            if (display_layer["Indicator"])
            {
                indicator_layer.RenderGraphicsBuffer(e.Graphics);
            }
            else
            {
                // The component layers appear only while Indicator is off, and they are drawn
                // level and unshifted, because only draw_indicator_layer applies roll and pitch.
                if (display_layer["SkyGround"])
                {
                    sky_ground_layer.RenderGraphicsBuffer(e.Graphics);
                }
                if (display_layer["Pitch"])
                {
                    pitch_layer.RenderGraphicsBuffer(e.Graphics);
                }
                if (display_layer["TopBottom"])
                {
                    top_bottom_layer.RenderGraphicsBuffer(e.Graphics);
                }
                if (display_layer["Roll"])
                {
                    roll_layer.RenderGraphicsBuffer(e.Graphics);
                }
            }

            if (display_layer["Stationary"])
            {
                stationary_layer.RenderGraphicsBuffer(e.Graphics);
            }
        }

        /// <summary>
        /// Fits the square into the smaller requested dimension, then applies the same minimum and
        /// round-down-to-50 rule as ControlWidth, so a 320 by 410 request becomes 300 by 300.
        /// Unlike the setter, it writes control_width directly and marks every layer for rebuild.
        /// </summary>
        private void adjust_control_dimensions(int new_height, int new_width)
        {
            int ratio = 0;
            control_width = new_height;

            if (new_width < control_width)
            {
                control_width = new_width;
            }
            if (control_width < MINIMUM_CONTROL_WIDTH)
            {
                control_width = MINIMUM_CONTROL_WIDTH;
            }
            ratio = control_width / CONTROL_WIDTH_INCREMENT; // integer division.
            if (control_width % CONTROL_WIDTH_INCREMENT != 0)
            {
                control_width = ratio * CONTROL_WIDTH_INCREMENT;
            }
            // Writing Width and Height may raise OnResize again; because the values are already
            // snapped, that second pass computes the same width.
            Width = control_width;
            Height = control_width;
            update_geometry();
            revise_background_layer = true;
            revise_attitude_layers = true;
        }

        /// <summary>
        /// Both overloads end in InstrumentUtilities.set_clipping_region with the rectangle's
        /// corner and size.
        /// </summary>
        private void set_clipping_region(Graphics graphics, Rectangle bounding_rectangle)
        {
            InstrumentUtilities.set_clipping_region(graphics, bounding_rectangle.Location, bounding_rectangle.Size);
        }

        private void set_clipping_region(Graphics graphics, Point graphic_UL, Size graphic_size)
        {
            set_clipping_region(graphics, new Rectangle(graphic_UL, graphic_size));
        }

        /// <summary>
        /// Releases any previous buffer through DeleteGraphicsBuffer, then allocates a
        /// ControlWidth-square buffer with high-quality smoothing. The other create_ methods follow
        /// the same pattern.
        /// </summary>
        private void create_sky_ground_layer()
        {
            if (sky_ground_layer != null)
            {
                sky_ground_layer = sky_ground_layer.DeleteGraphicsBuffer();
            }
            sky_ground_layer = new GraphicsBuffer();
            sky_ground_layer.InitializeGraphicsBuffer("SkyGround", ControlWidth, ControlWidth);
            sky_ground_layer.Graphic.SmoothingMode = SmoothingMode.HighQuality;
        }

        /// <summary>
        /// Paints the level horizon: a sky gradient over the outer-ring square, ground on the two
        /// outer quarters below center, and a white horizon line. The middle half of the ground is
        /// left as sky here, because draw_pitch_layer supplies that strip and it slides with pitch.
        /// At width 500 the side blocks span x 38 to 146 and 356 to 462, and the pitch strip spans
        /// 144 to 356, so they overlap by 2 pixels.
        /// </summary>
        private void draw_sky_ground_layer()
        {
            Brush brush;
            Point center;
            List<Point> horizon_points = new List<Point>();
            LinearGradientBrush linear_gradient_brush;
            int orr_offset = 0;
            Pen pen;
            Point point_1;
            Point point_2;
            Point point_3;
            Point point_4;
            Rectangle rectangle;

            if (sky_ground_layer == null)
            {
                // create.
                create_sky_ground_layer();
            }
            center = new Point(sky_ground_layer.Width / 2, sky_ground_layer.Height / 2);
            // Inset of the outer ring from the control edge, (500 - 424) / 2 = 38 at the default
            // width.
            orr_offset = (control_width - outer_ring_diameter) / 2;
            // draw the background of the gyro.
            set_clipping_region(sky_ground_layer.Graphic, new Point(orr_offset, orr_offset), 
                                new Size(outer_ring_diameter, outer_ring_diameter));
            rectangle = new Rectangle(new Point(orr_offset, orr_offset), new Size(outer_ring_diameter, outer_ring_diameter));
            // The gradient runs vertically from y 0 down to the bottom of the outer ring, so it
            // does not change across x.
            linear_gradient_brush = new LinearGradientBrush(new Point(0, 0), new Point(0, center.Y + outer_ring_radius),
                                    Color.DodgerBlue, Color.SkyBlue);
            sky_ground_layer.Graphic.FillRectangle(linear_gradient_brush, rectangle);
            linear_gradient_brush.Dispose();
            // Lower hemisphere.
            brush = new SolidBrush(LOWER_HEMISPHERE_COLOR);
            point_1 = new Point(center.X - outer_ring_radius, center.Y);
            point_2 = new Point(center.X - outer_ring_radius / 2 + 2, point_1.Y);
            point_3 = new Point(point_2.X, center.Y + outer_ring_radius);
            point_4 = new Point(point_1.X, point_3.Y);
            horizon_points.Add(point_1);
            horizon_points.Add(point_2);
            horizon_points.Add(point_3);
            horizon_points.Add(point_4);
            sky_ground_layer.Graphic.FillPolygon(brush, horizon_points.ToArray());
            horizon_points.Clear();

            point_1 = new Point(center.X + outer_ring_radius / 2, center.Y);
            point_2 = new Point(center.X + outer_ring_radius, point_1.Y);
            point_3 = new Point(point_2.X, center.Y + outer_ring_radius);
            point_4 = new Point(point_1.X, point_3.Y);
            horizon_points.Add(point_1);
            horizon_points.Add(point_2);
            horizon_points.Add(point_3);
            horizon_points.Add(point_4);
            sky_ground_layer.Graphic.FillPolygon(brush, horizon_points.ToArray());
            horizon_points.Clear();
            brush.Dispose();
            point_1 = new Point(orr_offset, center.Y);
            point_2 = new Point(center.X + outer_ring_diameter, center.Y);
            pen = new Pen(Color.White, TICK_MARK_THICKNESS);
            sky_ground_layer.Graphic.DrawLine(pen, point_1, point_2);
            pen.Dispose();
            // end of hemispheres.
        }

        private void create_top_bottom_layer()
        {
            if (top_bottom_layer != null)
            {
                top_bottom_layer = top_bottom_layer.DeleteGraphicsBuffer();
            }
            top_bottom_layer = new GraphicsBuffer();
            top_bottom_layer.InitializeGraphicsBuffer("TopBottom", ControlWidth, ControlWidth);
            top_bottom_layer.Graphic.SmoothingMode = SmoothingMode.HighQuality;
        }

        /// <summary>
        /// Draws two crescents, each the part of a large circle (diameter 58 tenths of the outer
        /// radius) left after removing a smaller one (50 tenths). The first pair places a light sky
        /// band along the top of the outer ring, and the second a brown band along the bottom. At
        /// width 500, with orr_div_10 of 21, the top band on the vertical center line runs from y
        /// 38 to 92.
        /// </summary>
        private void draw_top_bottom_layer()
        {
            if (top_bottom_layer == null)
            {
                create_top_bottom_layer();
            }
            Brush brush;
            Point center = new Point(top_bottom_layer.Width / 2, top_bottom_layer.Height / 2);
            GraphicsPath clip_path_1;
            Rectangle clip_rectangle_1;
            Region clip_region_1;
            GraphicsPath clip_path_2;
            Rectangle clip_rectangle_2;
            Region clip_region_2;
            int orr_offset = (control_width - outer_ring_diameter) / 2;
            Point point_c;
            Size size_c;
            // draw the background of the top of gyro. No region changes.
            point_c = new Point(orr_offset, orr_offset);
            size_c = new Size(outer_ring_diameter, outer_ring_diameter);
            set_clipping_region(top_bottom_layer.Graphic, point_c, size_c);
            // clipping region is set to the outer ring. Last set.

            // large ellipse.
            point_c = new Point(center.X - 29 * orr_div_10, center.Y - outer_ring_radius);
            size_c = new Size(58 * orr_div_10, 58 * orr_div_10);
            clip_rectangle_2 = new Rectangle(point_c, size_c);
            clip_path_2 = new GraphicsPath();
            clip_path_2.AddEllipse(clip_rectangle_2);
            clip_region_2 = new Region(clip_path_2);

            // small ellipse.
            point_c = new Point(center.X - 25 * orr_div_10, center.Y - round(7.5f * orr_div_10));
            size_c = new Size(50 * orr_div_10, 50 * orr_div_10);
            clip_rectangle_1 = new Rectangle(point_c, size_c);
            clip_path_1 = new GraphicsPath();
            clip_path_1.AddEllipse(clip_rectangle_1);
            clip_region_1 = new Region(clip_path_1);

            // combined regions. set and fill the appropriate color.
            clip_region_2.Exclude(clip_region_1);
            brush = new SolidBrush(UPPER_HEMISPHERE_TOP);
            top_bottom_layer.Graphic.FillRegion(brush, clip_region_2);
            brush.Dispose();
            clip_region_2.Dispose();
            clip_path_2.Dispose();
            clip_region_1.Dispose();
            clip_path_1.Dispose();

            // large ellipse.
            point_c = new Point(center.X - 29 * orr_div_10, center.Y - 46 * orr_div_10);
            size_c = new Size(58 * orr_div_10, 58 * orr_div_10);
            clip_rectangle_2 = new Rectangle(point_c, size_c);
            clip_path_2 = new GraphicsPath();
            clip_path_2.AddEllipse(clip_rectangle_2);
            clip_region_2 = new Region(clip_path_2);

            // small ellipse.
            point_c = new Point(center.X - 25 * orr_div_10, center.Y - round(42.5f * orr_div_10));
            size_c = new Size(50 * orr_div_10, 50 * orr_div_10);
            clip_rectangle_1 = new Rectangle(point_c, size_c);
            clip_path_1 = new GraphicsPath();
            clip_path_1.AddEllipse(clip_rectangle_1);
            clip_region_1 = new Region(clip_path_1);

            // combined regions. set and fill the appoprate color.
            clip_region_2.Exclude(clip_region_1);
            brush = new SolidBrush(Color.SaddleBrown);
            top_bottom_layer.Graphic.FillRegion(brush, clip_region_2);
            brush.Dispose();
            clip_region_2.Dispose();
            clip_path_2.Dispose();
            clip_region_1.Dispose();
            clip_path_1.Dispose();
        }

        private void create_stationary_layer()
        {
            if (stationary_layer != null)
            {
                stationary_layer = stationary_layer.DeleteGraphicsBuffer();
            }
            stationary_layer = new GraphicsBuffer();
            stationary_layer.InitializeGraphicsBuffer("Stationary", ControlWidth, ControlWidth);
            stationary_layer.Graphic.SmoothingMode = SmoothingMode.HighQuality;
        }

        /// <summary>
        /// Draws the fixed aircraft symbol that sits above every other layer: a black center dot,
        /// yellow wings, a brown body and stem, a brown pedestal reaching the bottom of the inner
        /// ring, a black shadow line, and a yellow pointer at the top. Sizes scale from size, which
        /// is twice round(width / 160); at width 500, offset is 3 and size is 6, so the wings reach
        /// 60 pixels either side of center.
        /// </summary>
        private void draw_stationary_layer()
        {
            Brush brush;
            int offset;
            Pen pen;
            Point point_c, point_c1, point_c2, point_c3, point_c4, point_c5, point_c6, point_c7, point_c8, point_c9, point_c10;
            int size;
            List<Point> stationary_points = new List<Point>();

            if (stationary_layer == null)
            {
                create_stationary_layer();
            }

            // steering circle.
            brush = new SolidBrush(Color.Black);
            
            offset = round(ControlWidth / 160.0f);
            size = 2 * offset;
            point_c = new Point(control_center.X - offset, control_center.Y - offset);
            Rectangle steering_circle = new Rectangle(point_c, new Size(size, size));
            stationary_layer.Graphic.FillEllipse(brush, steering_circle);
            brush.Dispose();

            // Stationary Body
            point_c1 = new Point(control_center.X - 10 * size, control_center.Y);
            point_c2 = new Point(control_center.X - 3 * size, point_c1.Y);
            point_c3 = new Point(point_c2.X, control_center.Y + 2 * size);
            point_c4 = new Point(point_c2.X, control_center.Y + 4 * size);
            point_c5 = new Point(control_center.X + 3 * size, point_c4.Y);
            point_c6 = new Point(point_c5.X, point_c3.Y);
            point_c7 = new Point(point_c5.X, point_c1.Y);
            point_c8 = new Point(control_center.X + 10 * size, point_c7.Y);
            point_c9 = new Point(control_center.X, point_c3.Y);
            point_c10 = new Point(control_center.X - round(1.5 * size), control_center.Y + inner_ring_radius - 6 * size);
            Point point_c11 = new Point(control_center.X - 3 * size, control_center.Y + inner_ring_radius);
            Point point_c12 = new Point(control_center.X + 3 * size, point_c11.Y);
            Point point_c13 = new Point(control_center.X + round(1.5 * size), point_c10.Y);
            Point point_c14 = new Point(point_c9.X, point_c10.Y);

            if (stationary_points.Count > 0)
            {
                stationary_points.Clear();
            }
            stationary_points.Add(point_c1);
            stationary_points.Add(point_c2);
            stationary_points.Add(point_c3);
            pen = new Pen(Color.LightGoldenrodYellow, size);
            pen.StartCap = LineCap.Square;
            pen.EndCap = LineCap.Square;
            stationary_layer.Graphic.DrawLines(pen, stationary_points.ToArray());
            stationary_points.Clear();
            pen.Dispose();

            stationary_points.Add(point_c6);
            stationary_points.Add(point_c7);
            stationary_points.Add(point_c8);
            pen = new Pen(Color.LightGoldenrodYellow, size);
            pen.StartCap = LineCap.Square;
            pen.EndCap = LineCap.Square;
            stationary_layer.Graphic.DrawLines(pen, stationary_points.ToArray());
            stationary_points.Clear();
            pen.Dispose();

            stationary_points.Add(point_c3);
            stationary_points.Add(point_c4);
            stationary_points.Add(point_c5);
            stationary_points.Add(point_c6);
            pen = new Pen(Color.Brown, size);
            pen.StartCap = LineCap.Square;
            pen.EndCap = LineCap.Square;
            stationary_layer.Graphic.DrawLines(pen, stationary_points.ToArray());
            stationary_points.Clear();
            pen.Dispose();
            pen = new Pen(Color.Brown, size);
            pen.StartCap = LineCap.Square;
            pen.EndCap = LineCap.Square;
            stationary_layer.Graphic.DrawLine(pen, point_c9, point_c14);
            pen.Dispose();

            // The shadow polyline is moved offset pixels down and outward and skips c3 and c6, so
            // it traces the underside of the wings and the U.
            stationary_points.Add(new Point(point_c1.X - offset, point_c1.Y + offset));
            stationary_points.Add(new Point(point_c2.X - offset,point_c2.Y + offset));
            stationary_points.Add(new Point(point_c4.X - offset, point_c4.Y + offset));
            stationary_points.Add(new Point(point_c5.X + offset, point_c5.Y + offset));
            stationary_points.Add(new Point(point_c7.X + offset, point_c7.Y + offset));
            stationary_points.Add(new Point(point_c8.X + offset, point_c8.Y + offset));
            pen = new Pen(Color.Black, 2.0f);
            stationary_layer.Graphic.DrawLines(pen, stationary_points.ToArray());
            stationary_points.Clear();
            pen.Dispose();

            stationary_points.Add(point_c10);
            stationary_points.Add(point_c11);
            stationary_points.Add(point_c12);
            stationary_points.Add(point_c13);
            stationary_points.Add(point_c10);
            brush = new SolidBrush(Color.Brown);
            stationary_layer.Graphic.FillPolygon(brush, stationary_points.ToArray());
            stationary_points.Clear();
            brush.Dispose();

            // turn indicator
            brush = new SolidBrush(Color.Yellow);
            pen = new Pen(Color.Black);
            // Fixed pointer with its tip on the inner ring at the top and its base
            // tick_mark_height lower. It faces the white roll pointer from draw_roll_layer, and
            // the two tips meet at the same point when roll is zero.
            point_c1 = new Point(control_center.X, control_center.Y - inner_ring_radius);
            point_c2 = new Point(control_center.X - tick_mark_half_base, point_c1.Y + tick_mark_height);
            point_c3 = new Point(point_c2.X + tick_mark_base, point_c2.Y);
            stationary_points.Add(point_c1);
            stationary_points.Add(point_c2);
            stationary_points.Add(point_c3);
            stationary_points.Add(point_c1);
            stationary_layer.Graphic.FillPolygon(brush, stationary_points.ToArray());
            stationary_layer.Graphic.DrawPolygon(pen, stationary_points.ToArray());
            stationary_points.Clear();
            pen.Dispose();
            brush.Dispose();
        }

        private void create_background_layer()
        {
            if (background_layer != null)
            {
                background_layer = background_layer.DeleteGraphicsBuffer();
            }
            background_layer = new GraphicsBuffer();
            background_layer.InitializeGraphicsBuffer("Background", ControlWidth, ControlWidth);
            background_layer.Graphic.SmoothingMode = SmoothingMode.HighQuality;
        }

        /// <summary>
        /// Builds a closed rounded-rectangle path from four quarter arcs, starting at the
        /// bottom-right corner and running clockwise on screen; GraphicsPath joins consecutive arcs
        /// with straight edges. radius must be no more than half the width and half the height, or
        /// the arcs overlap.
        /// </summary>
        private GraphicsPath rounded_rectangle_path(int x, int y, int width, int height, int radius)
        {
            int diameter = 2 * radius;
            GraphicsPath path = new GraphicsPath();
            path.StartFigure();
            path.AddArc(x + width - diameter, y + height - diameter, diameter, diameter, 0, 90);
            path.AddArc(x, y + height - diameter, diameter, diameter, 90, 90);
            path.AddArc(x, y, diameter, diameter, 180, 90);
            path.AddArc(x + width - diameter, y, diameter, diameter, 270, 90);
            path.CloseFigure();

            return path;
        }

        private GraphicsPath rounded_rectangle_path(Rectangle rectangle, int radius)
        {
            return rounded_rectangle_path(rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height, radius);
        }

        /// <summary>
        /// Draws the control face: a dim-gray rounded square with corner radius width / 10, a gray
        /// bezel circle inset by width / 40, and a dark instrument face inset by instrument_offset.
        /// At width 500 the insets are 13 and 25, giving circles 474 and 450 pixels across.
        /// </summary>
        private void draw_background_layer()
        {
            Brush brush = null;
            int diameter = 0;
            int offset = 0;
            GraphicsPath path = null;
            Pen pen = null;
            Rectangle rect = new Rectangle(0, 0, control_width, control_width);
            Region region = null;

            if (background_layer == null)
            {
                create_background_layer();
            }

            brush = new SolidBrush(CONTROL_BACKGROUND);
           
            path = rounded_rectangle_path(rect, control_width / 10);
            region = new Region(path);
            // The rounded shape also becomes the clip, so later fills on this layer cannot paint
            // into the square corners.
            background_layer.Graphic.SetClip(region, CombineMode.Replace);
            background_layer.Graphic.FillPath(brush, path);
            region.Dispose();
            path.Dispose();
            brush.Dispose();

            // indicator
            brush = new SolidBrush(INDICATOR_BACKGROUND);
            pen = new Pen(INDICATOR_FONT_COLOR, 3.0f);
            offset = round(control_width / 40.0f);
            diameter = control_width - 2 * offset;
            Point point_ul =  new Point(offset, offset);
            Size size = new Size(diameter, diameter);
            rect = new Rectangle(point_ul, size);
            // The outline is drawn before the fill, so the fill covers the inner half of the
            // 3-pixel stroke.
            background_layer.Graphic.DrawEllipse(pen, rect);
            background_layer.Graphic.FillEllipse(brush, rect);

            set_clipping_region(background_layer.Graphic, point_ul, size);  // only draw within this area.

            // indicator dislay area
            brush.Dispose();
            pen.Dispose();

            brush = new SolidBrush(CONTROL_BACKGROUND);
            pen = new Pen(INDICATOR_FONT_COLOR, 1.0f);
            diameter = control_width - 2 * instrument_offset;
            point_ul = new Point(instrument_offset, instrument_offset);
            size = new Size(diameter, diameter);
            rect = new Rectangle(point_ul, size);
            background_layer.Graphic.DrawEllipse(pen, rect);
            background_layer.Graphic.FillEllipse(brush, rect);

            brush.Dispose();
            pen.Dispose(); 
        }

        private void create_pitch_layer()
        {
            if (pitch_layer != null)
            {
                pitch_layer = pitch_layer.DeleteGraphicsBuffer();
            }
            pitch_layer = new GraphicsBuffer();
            pitch_layer.InitializeGraphicsBuffer("Pitch", ControlWidth, ControlWidth);
            pitch_layer.Graphic.SmoothingMode = SmoothingMode.HighQuality;
        }

        /// <summary>
        /// Draws one horizontal pitch line with half-length x_offset at y_offset above center; a
        /// negative y_offset places it below center. When label is not empty, it is written just
        /// outside both ends and centered vertically on the line using the TextRenderer size; the
        /// overload below draws the line alone.
        /// </summary>
        private void draw_pitch_scale(Graphics graphic, Point center, int x_offset, int y_offset, string label, Font font)
        {
            Brush text_brush = new SolidBrush(TICK_MARK_COLOR);
            Point point_1;
            Point point_2;
            Pen pen = new Pen(TICK_MARK_COLOR, TICK_MARK_THICKNESS);
            Size string_size = TextRenderer.MeasureText(label, font);

            point_1 = new Point(center.X - x_offset, center.Y - y_offset);
            point_2 = new Point(center.X + x_offset, point_1.Y);
            graphic.DrawLine(pen, point_1, point_2);
            if (!String.IsNullOrEmpty(label))
            {
                graphic.DrawString(label, font, text_brush, new Point(point_1.X - string_size.Width, point_1.Y - string_size.Height / 2));
                graphic.DrawString(label, font, text_brush, new Point(point_2.X, point_2.Y - string_size.Height / 2));
            }
            text_brush.Dispose();
            pen.Dispose();
        }

        private void draw_pitch_scale(Graphics graphic, Point center, int x_offset, int y_offset)
        {
            Point point_1;
            Point point_2;
            Pen pen = new Pen(TICK_MARK_COLOR, TICK_MARK_THICKNESS);

            point_1 = new Point(center.X - x_offset, center.Y - y_offset);
            point_2 = new Point(center.X + x_offset, point_1.Y);
            graphic.DrawLine(pen, point_1, point_2);
            pen.Dispose();
        }

        /// <summary>
        /// Draws the part of the pitch display that moves, at zero pitch: a ground strip below the
        /// horizon spanning half the outer radius each side of center, and pitch lines every half
        /// increment, where one increment is a tenth of the outer radius and stands for 10 degrees.
        /// Labelled lines are 3 increments wide and unlabelled ones 2. At width 500 the increment
        /// is 21.2, so the 20 line lies round(42.4) = 42 pixels above center.
        /// </summary>
        private void draw_pitch_layer()
        {
            Brush brush;
            Point center;
            Point bottom_left;
            Font font;
            float increment;
            Point bottom_right;
            Point top_right;
            Point top_left;
            List<Point> pitch_points = new List<Point>();
            // no need to create since it is the size of the gyro and it does not change.
            if (pitch_layer == null)
            {
                create_pitch_layer();
            }

            center = new Point(pitch_layer.Width / 2, pitch_layer.Height / 2);
            // A pixel-unit font makes the label height follow font_size directly: 16 pixels at
            // width 500.
            font = new Font(FONT_FAMILY, round(1.0f * font_size), FontStyle.Bold, GraphicsUnit.Pixel);
            // 10 degree calcualtion.
            increment = outer_ring_radius / 10.0f;

            // lower horizon
            brush = new SolidBrush(LOWER_HEMISPHERE_COLOR);
            top_left = new Point(center.X - outer_ring_radius / 2, center.Y);
            top_right = new Point(center.X + outer_ring_radius / 2, top_left.Y);
            // The strip reaches a full diameter below center, y 674 at width 500, well past the
            // ring's lower edge at 462. This leaves room for the upward shift of about 84 pixels
            // at -40 degrees.
            bottom_right = new Point(top_right.X, center.Y + outer_ring_diameter);
            bottom_left = new Point(top_left.X, bottom_right.Y);
            pitch_points.Add(top_left);
            pitch_points.Add(top_right);
            pitch_points.Add(bottom_right);
            pitch_points.Add(bottom_left);
            pitch_layer.Graphic.FillPolygon(brush, pitch_points.ToArray());
            pitch_points.Clear();
            brush.Dispose();

            // halfway
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), round(4.0f * increment), "40", font);
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.0f * increment), round(3.5f * increment));
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), round(3.0f * increment), "30", font);
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.0f * increment), round(2.5f * increment));
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), round(2.0f * increment), "20", font);
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.0f * increment), round(1.5f * increment));
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), round(1.0f * increment), "10", font);
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.0f * increment), round(0.5f * increment));
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), 0);
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.0f * increment), -round(0.5f * increment));
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), -round(1.0f * increment), "10", font);
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.0f * increment), -round(1.5f * increment));
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), -round(2.0f * increment), "20", font);
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.0f * increment), -round(2.5f * increment));
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), -round(3.0f * increment), "30", font);
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.0f * increment), -round(3.5f * increment));
            draw_pitch_scale(pitch_layer.Graphic, center, round(1.5f * increment), -round(4.0f * increment), "40", font);
            font.Dispose();
        }

        private void create_roll_layer()
        {
            if (roll_layer != null)
            {
                roll_layer = roll_layer.DeleteGraphicsBuffer();
            }
            roll_layer = new GraphicsBuffer();
            roll_layer.InitializeGraphicsBuffer("Roll", ControlWidth, ControlWidth);
            roll_layer.Graphic.SmoothingMode = SmoothingMode.HighQuality;
        }

        /// <summary>
        /// Draws the roll scale that turns with bank: a ring between the inner and outer circles
        /// filled with sky above and ground below, the white roll pointer at the top, the radial
        /// tick marks, and a thin zero line across the inner circle.
        /// </summary>
        private void draw_roll_layer()
        {
            Brush brush;
            Point center;
            ColorBlend color_blend = new ColorBlend();
            Color [] colors =  { UPPER_HEMISPHERE_TOP, UPPER_HEMISPHERE_BOTTOM, LOWER_HEMISPHERE_TOP, LOWER_HEMISPHERE_BOTTOM };
            GraphicsPath clip_path_1;
            Rectangle clip_rectangle_1;
            Region clip_region_1;
            GraphicsPath clip_path_2;
            Rectangle clip_rectangle_2;
            Region clip_region_2;
            List<Point> gyro_points = new List<Point>();
            LinearGradientBrush linear_gradient_brush;
            int offset;
            int orr_offset = 0;
            // The repeated 0.5 position makes a hard color change at mid-height. The top half
            // blends UPPER_HEMISPHERE_TOP into UPPER_HEMISPHERE_BOTTOM, and the bottom half
            // LOWER_HEMISPHERE_TOP into LOWER_HEMISPHERE_BOTTOM, over the vertical span of the
            // outer ring.
            float[] positions = {0.0f, 0.5f, 0.5f, 1.0f};
            // Ring thickness, also used as the inset of the inner circle from the outer one: at
            // width 500 it is 212 - 187 = 25, so the inner circle's box starts at 38 + 25 = 63.
            int radius = outer_ring_radius - inner_ring_radius;
            Point point_1;
            Point point_2;
            Point point_3;
            Point point_c;
            Size size_c;

            // no need to create since it is the size of the gyro and it does not change.
            if (roll_layer == null)
            {
               // create.
               create_roll_layer();
            }

            center = new Point(roll_layer.Width / 2, roll_layer.Height / 2);
            offset = control_width - outer_ring_diameter;
            orr_offset = offset / 2;

            // draw the background of the gyro.
            // fill the ring with blue and yellow.
            point_c = new Point(orr_offset, orr_offset);
            size_c = new Size(outer_ring_diameter, outer_ring_diameter);
            clip_rectangle_2 = new Rectangle(point_c, size_c);
            clip_path_2 = new GraphicsPath();
            clip_path_2.AddEllipse(clip_rectangle_2);
            clip_region_2 = new Region(clip_path_2);
            point_c = new Point(orr_offset + radius, orr_offset + radius);
            size_c = new Size(inner_ring_diameter, inner_ring_diameter);
            clip_rectangle_1 = new Rectangle(point_c, size_c);
            clip_path_1 = new GraphicsPath();
            clip_path_1.AddEllipse(clip_rectangle_1);
            clip_region_1 = new Region(clip_path_1);
            // this exclude creates the ring.
            clip_region_2.Exclude(clip_region_1);
            color_blend.Colors = colors;
            color_blend.Positions = positions;
            // InterpolationColors replaces the two constructor colors, so only the brush's start
            // and end points matter.
            linear_gradient_brush = new LinearGradientBrush(new Point(orr_offset, orr_offset),
                                    new Point(orr_offset, orr_offset + outer_ring_diameter),
                                    UPPER_HEMISPHERE_TOP, UPPER_HEMISPHERE_BOTTOM);
            linear_gradient_brush.InterpolationColors = color_blend;
            roll_layer.Graphic.FillRegion(linear_gradient_brush, clip_region_2);
            linear_gradient_brush.Dispose();
            clip_region_2.Dispose();
            clip_path_2.Dispose();
            clip_region_1.Dispose();
            clip_path_1.Dispose();

            // draw the turn indicator
            brush = new SolidBrush(TICK_MARK_COLOR);
            gyro_points.Clear();
            // White roll pointer with its tip on the inner ring and a base of twice tick_mark_base
            // along the outer ring, 20 pixels wide at width 500.
            point_1 = new Point(center.X, center.Y - inner_ring_radius);
            point_2 = new Point(center.X - tick_mark_base, center.Y - outer_ring_radius);
            point_3 = new Point(center.X + tick_mark_base, center.Y - outer_ring_radius);
            gyro_points.Add(point_1);
            gyro_points.Add(point_2);
            gyro_points.Add(point_3);
            gyro_points.Add(point_1);
            roll_layer.Graphic.FillPolygon(brush, gyro_points.ToArray());
            gyro_points.Clear();
            brush.Dispose();

            // draw the tick_mark pointers
            brush = new SolidBrush(TICK_MARK_COLOR);
            Pen tick_mark_pen = new Pen(TICK_MARK_COLOR);
            // The LARGE_DIAMOND at 0 degrees is skipped because the pointer above marks that spot.
            // Ticks are drawn as straight segments from the inner ring to their end radius, 5
            // pixels wide for large ticks and 3 for small; the one pen keeps whichever width the
            // last tick set. Small diamonds at 45 and 315 are drawn as filled triangles instead.
            foreach (TickMark tickMark in tick_marks)
            {
                int degree = tickMark.Degrees + 90;
                Point from = tickMark.From;
                bool draw_diamond = false;
                int small_tick_height = 0;
                int small_tick_half_base = 0;
                int small_tick_base = 0;
                TickMark.Tick_Type tickType = tickMark.TickType;
                Point to = tickMark.To;

                switch (tickType)
                {
                    case TickMark.Tick_Type.LARGE_DIAMOND:
                        continue;
                    case TickMark.Tick_Type.LARGE_TICK:
                        tick_mark_pen.Width = 5.0f;
                        break;
                    case TickMark.Tick_Type.SMALL_DIAMOND:
                        small_tick_base = tick_mark_base;
                        small_tick_half_base = tick_mark_half_base;
                        small_tick_height = tick_mark_height;
                        draw_diamond = true;
                        break;
                    case TickMark.Tick_Type.SMALL_TICK:
                        tick_mark_pen.Width = 3.0f;
                        break;
                }

                if (draw_diamond)
                {
                    // The triangle is defined around the origin, with its base on the x axis and
                    // its tip tick_mark_height - 6 along y, then moved to the tick's end point and
                    // turned by the tick's Degrees value plus 90. ResetTransform keeps this
                    // transform from affecting the next tick. At width 500 the base is 10 pixels
                    // and the tip is 14 from it.
                    point_1 = new Point(-small_tick_half_base, 0);
                    point_2 = new Point(small_tick_half_base, 0);
                    point_3 = new Point(0, small_tick_height - 6);
                    gyro_points.Clear();
                    gyro_points.Add(point_1);
                    gyro_points.Add(point_2);
                    gyro_points.Add(point_3);
                    gyro_points.Add(point_1);

                    roll_layer.Graphic.TranslateTransform(to.X, to.Y);
                    roll_layer.Graphic.RotateTransform(degree);
                    roll_layer.Graphic.FillPolygon(brush, gyro_points.ToArray());
                    roll_layer.Graphic.ResetTransform();

                    gyro_points.Clear();                    
                }
                else
                {
                    roll_layer.Graphic.DrawLine(tick_mark_pen, from, to);
                }
            }
            gyro_points.Clear();
            brush.Dispose();
            tick_mark_pen.Dispose();

            // draw horizontal zero degree line.
            tick_mark_pen = new Pen(TICK_MARK_COLOR);
            // Thin horizontal line across the inner circle, which turns with the roll ring.
            point_1 = new Point(center.X - inner_ring_radius, center.Y);
            point_2 = new Point(center.X + inner_ring_radius, center.Y);
            roll_layer.Graphic.DrawLine(tick_mark_pen, point_1, point_2);
            tick_mark_pen.Dispose();
        }

        private void create_indicator_layer()
        {
            if (indicator_layer != null)
            {
                indicator_layer = indicator_layer.DeleteGraphicsBuffer();
            }
            indicator_layer = new GraphicsBuffer();
            indicator_layer.InitializeGraphicsBuffer("Indicator", ControlWidth, ControlWidth);
            indicator_layer.Graphic.SmoothingMode = SmoothingMode.HighQuality;
        }

        /// <summary>
        /// Returns a new bitmap of the same size holding the source turned about its center by
        /// angle degrees, clockwise on screen for positive values; corners that turn outside the
        /// frame are lost. The caller owns the result and must dispose it, as draw_indicator_layer
        /// does after each DrawImage.
        /// </summary>
        private Bitmap rotate_bitmap(Bitmap bitmap, float angle)
        {
            Bitmap rotate_bitmap = new Bitmap(bitmap.Width, bitmap.Height);
            using(Graphics g = Graphics.FromImage(rotate_bitmap))
            {
                // Translating to the center, rotating and translating back makes the center the
                // pivot instead of the top-left corner.
                g.TranslateTransform(bitmap.Width / 2.0f, bitmap.Height / 2.0f);
                g.RotateTransform(angle);
                g.TranslateTransform(-bitmap.Width / 2.0f, -bitmap.Height / 2.0f);
                g.DrawImage(bitmap, new Point(0, 0));
                g.ResetTransform();
            }

            return rotate_bitmap;
        }

        /// <summary>
        /// Composes the current attitude into the indicator buffer. Each cached layer is rotated by
        /// CurrentRoll and drawn in the order sky-ground, pitch, top-bottom, roll, so later layers
        /// cover earlier ones; only the pitch bitmap is also shifted. Any missing cached layer is
        /// built here first, so this method does not depend on OnPaint having built them.
        /// </summary>
        private void draw_indicator_layer()
        {
            if (indicator_layer == null)
            {
                create_indicator_layer();
            }
            if (pitch_layer == null)
            {
                create_pitch_layer();
                draw_pitch_layer();
            }
            if (roll_layer == null)
            {
                create_roll_layer();
                draw_roll_layer();
            }
            if (sky_ground_layer == null)
            {
                create_sky_ground_layer();
                draw_sky_ground_layer();
            }
            if (top_bottom_layer == null)
            {
                create_top_bottom_layer();
                draw_top_bottom_layer();
            }
            Bitmap bitmap = null;
            decimal cos;
            float yy, xx;
            int orr_offset = (control_width - outer_ring_diameter) / 2;
            decimal offset;
            int offset_pixel;
            double rad;
            decimal sin;

            // set draw area to within outer ring.
            set_clipping_region(indicator_layer.Graphic, new Point(orr_offset, orr_offset), new Size(outer_ring_diameter, outer_ring_diameter));

            // draw sky_ground_layer and roll rotated in combination.
            bitmap = rotate_bitmap(sky_ground_layer.Bitmap, (float)CurrentRoll); 
            indicator_layer.Graphic.DrawImage(bitmap, new Point(0, 0));
            bitmap.Dispose();
            
            // pitch is plane with a pitch
            offset = outer_ring_radius / 10.0m;
            offset_pixel = round((CurrentPitch / 40.0m) * (4.0m * offset));
            // pitch offset is rotated
            // rotation offset...
            rad = deg_2_rad((double)CurrentRoll);
            sin = (decimal)Math.Sin(rad);
            cos = (decimal)Math.Cos(rad);
            xx = (float)(offset_pixel * sin);
            yy = (float)(offset_pixel * cos);
            // Both values are zero while the pitch buffer matches the control, since both are
            // ControlWidth square.
            float x = control_center.X - pitch_layer.Width / 2.0f;
            float y = control_center.Y - pitch_layer.Height / 2.0f;
            bitmap = rotate_bitmap(pitch_layer.Bitmap, (float)CurrentRoll);
            indicator_layer.Graphic.TranslateTransform(round(x - xx), round(y + yy));
            indicator_layer.Graphic.DrawImage(bitmap, new Point(0, 0));
            indicator_layer.Graphic.ResetTransform();
            bitmap.Dispose();
            // draw top and bottom rotated to get the correct colors.
            bitmap = rotate_bitmap(top_bottom_layer.Bitmap, (float)CurrentRoll);
            indicator_layer.Graphic.DrawImage(bitmap, new Point(0, 0));
            bitmap.Dispose();
            // roll
            bitmap = rotate_bitmap(roll_layer.Bitmap, (float)CurrentRoll);
            indicator_layer.Graphic.DrawImage(bitmap, new Point(0, 0));
            bitmap.Dispose();
        }

        /// <summary>
        /// Gives the look of transparency by painting the parent's background and content into this
        /// control's Graphics. Translating by -Left, -Top and moving the clip rectangle by Left,
        /// Top puts the parent's drawing in parent coordinates, so the part behind the control
        /// lands under it. The container restores the Graphics state before the layers are
        /// rendered.
        /// </summary>
        private void make_control_backround_transparent(PaintEventArgs e)
        {
            GraphicsContainer container = e.Graphics.BeginContainer();

            e.Graphics.TranslateTransform(-Left, -Top);
            Rectangle rectangle = e.ClipRectangle;
            rectangle.Offset(Left, Top);
            PaintEventArgs paint_event_args = new PaintEventArgs(e.Graphics, rectangle);
            InvokePaintBackground(Parent, paint_event_args);
            InvokePaint(Parent, paint_event_args);
            e.Graphics.EndContainer(container);
        }

        /// <summary>
        /// Every resize snaps the control back to a square multiple of 50, marks all layers stale
        /// and repaints at once.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            adjust_control_dimensions(Height, Width);
            Refresh();
        }
    }
}
