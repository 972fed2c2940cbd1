using System;
using System.Globalization;
using System.Windows.Forms;

namespace AttitudeIndicatorExample
{
    // Hosts the control in a form: usage: AttitudeIndicatorExample [PITCH [ROLL [WIDTH]]]
    public static class Program
    {
        [STAThread]
        public static void Main(string[] args)
        {
            decimal pitch = args.Length > 0 ? decimal.Parse(args[0], CultureInfo.InvariantCulture) : 0m;
            decimal roll = args.Length > 1 ? decimal.Parse(args[1], CultureInfo.InvariantCulture) : 0m;
            int width = args.Length > 2 ? int.Parse(args[2], CultureInfo.InvariantCulture) : 300;
            Form form = new Form();
            AttitudeIndicator.AttitudeIndicator indicator = new AttitudeIndicator.AttitudeIndicator();

            form.Text = "Attitude indicator";
            form.ClientSize = new System.Drawing.Size(520, 520);
            form.Controls.Add(indicator);
            // The control puts pitch and roll back to 0 when it is created, so they are set once the form is shown.
            form.Shown += (sender, e) =>
            {
                indicator.ControlWidth = width;
                indicator.CurrentPitch = pitch;
                indicator.CurrentRoll = roll;
            };
            Application.Run(form);
        }
    }
}
