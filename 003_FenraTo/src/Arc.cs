/*
 * Builds the arc's outline from the control's current size and stroke: the sweep comes from
 * EndAngle, start and end points from PointAt, and WPF redraws whenever EndAngle changes.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Shapes;

namespace FenraTo
{
    /// <summary>
    /// The circular arc Countdown draws and animates: it runs clockwise from the top (-90 degrees)
    /// to EndAngle, so -90 draws nothing and 270 the full circle.
    /// </summary>
    public class Arc : Shape
    {
        public static readonly DependencyProperty EndAngleProperty = DependencyProperty.Register("EndAngle", typeof(double), typeof(Arc),
            new FrameworkPropertyMetadata(-90.0, FrameworkPropertyMetadataOptions.AffectsRender));

        public double EndAngle { get { return (double)GetValue(EndAngleProperty); } set { SetValue(EndAngleProperty, value); } }

        protected override Geometry DefiningGeometry
        {
            get
            {
                // Clamps the sweep to 0 through 359.99, since an arc whose end point equals its
                // start draws nothing; EndAngle 0 gives a sweep of 90, a quarter circle.
                double sweep = Math.Min(Math.Max(EndAngle + 90, 0), 359.99);
                // Half the stroke is taken off so the stroke stays inside the bounds; zero is the
                // floor for tiny sizes.
                double radius = Math.Max(Math.Min(ActualWidth, ActualHeight) / 2 - StrokeThickness / 2, 0);
                Point center = new Point(ActualWidth / 2, ActualHeight / 2);
                Point start = PointAt(center, radius, -90);
                Point end = PointAt(center, radius, -90 + sweep);
                StreamGeometry geometry = new StreamGeometry();
                using (StreamGeometryContext context = geometry.Open())
                {
                    context.BeginFigure(start, false, false);
                    // The large-arc flag must be set past 180 degrees, or WPF takes the shorter
                    // arc.
                    context.ArcTo(end, new Size(radius, radius), 0, sweep > 180, SweepDirection.Clockwise, true, false);
                }
                geometry.Freeze();
                return geometry;
            }
        }

        private static Point PointAt(Point vCenter, double vRadius, double vAngle)
        {
            double radians = vAngle * Math.PI / 180;
            // Screen Y grows downward, so rising angles go clockwise and -90 is the top.
            return new Point(vCenter.X + vRadius * Math.Cos(radians), vCenter.Y + vRadius * Math.Sin(radians));
        }
    }
}
