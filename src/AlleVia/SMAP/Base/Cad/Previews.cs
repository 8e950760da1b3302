/*
 * Two preview controls share one interface, and setting Filepath loads the file and redraws.
 * ctrScrollPict shows a picture built from a copy of the file's bytes. wwDXF reads a DXF file's
 * alternating group-code and value lines into a list of lines, circles and arcs. It paints them
 * scaled to fit the control and flipped so y points up.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace AlleVia.SMAP.Base.Cad
{
    /// <summary>A control that shows a preview file.</summary>
    public interface I_DocPreview
    {
        string Filepath { get; set; }
    }

    /// <summary>Shows a picture file, fitted to the control or at full size with scroll bars.</summary>
    public class ctrScrollPict : Panel, I_DocPreview
    {
        readonly PictureBox pic = new PictureBox { SizeMode = PictureBoxSizeMode.AutoSize };
        string path;

        public ctrScrollPict()
        {
            AutoScroll = true;
            Controls.Add(pic);
        }

        public string Filepath
        {
            get => path;
            set
            {
                path = value;
                // The previous image is disposed before it is replaced. A null or nonexistent path
                // leaves the picture empty.
                pic.Image?.Dispose();
                // loaded from memory so the file stays free
                pic.Image = File.Exists(value) ? Image.FromStream(new MemoryStream(File.ReadAllBytes(value))) : null;
            }
        }

        /// <summary>
        /// True zooms the picture into the panel, keeping its aspect ratio. False shows it at full
        /// size, and the panel's AutoScroll supplies scroll bars.
        /// </summary>
        public void Fit(bool fit)
        {
            pic.SizeMode = fit ? PictureBoxSizeMode.Zoom : PictureBoxSizeMode.AutoSize;
            pic.Dock = fit ? DockStyle.Fill : DockStyle.None;
        }
    }

    /// <summary>Draws the LINE, CIRCLE and ARC entities of a DXF file, fitted to the control.</summary>
    public class wwDXF : Control, I_DocPreview
    {
        // each shape: kind (L, C, A) and its numbers (x1 y1 x2 y2 | cx cy r | cx cy r start end)
        readonly List<Tuple<string, double[]>> shapes = new List<Tuple<string, double[]>>();
        string path;

        public wwDXF()
        {
            DoubleBuffered = true;
            BackColor = Color.White;
            ResizeRedraw = true;
        }

        public string Filepath
        {
            get => path;
            set
            {
                path = value;
                shapes.Clear();
                if (File.Exists(value)) Load(File.ReadAllLines(value));
                Invalidate();
            }
        }

        /// <summary>
        /// A code 0 starts a new entity, so the values collected so far become a shape of the
        /// previous kind before the reset. Non-numeric values such as layer names are skipped. The
        /// last entity is added only if a later code 0 follows it, such as the usual end-of-file
        /// marker.
        /// </summary>
        void Load(string[] l)
        {
            string kind = null;
            var v = new Dictionary<int, double>();
            for (int i = 0; i + 1 < l.Length; i += 2)
            {
                int code = int.Parse(l[i].Trim());
                string val = l[i + 1].Trim();
                if (code == 0)
                {
                    Add(kind, v);
                    kind = val;
                    v.Clear();
                }
                else if (double.TryParse(val, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out double d))
                    v[code] = d;
            }
        }

        void Add(string kind, Dictionary<int, double> v)
        {
            // Missing codes read as 0. Codes 10/20 are the centre or start point, 11/21 the line
            // end, 40 the radius, and 50/51 the arc's start and end angles in degrees.
            double g(int c) => v.TryGetValue(c, out double d) ? d : 0;
            if (kind == "LINE") shapes.Add(Tuple.Create("L", new[] { g(10), g(20), g(11), g(21) }));
            else if (kind == "CIRCLE") shapes.Add(Tuple.Create("C", new[] { g(10), g(20), g(40) }));
            else if (kind == "ARC") shapes.Add(Tuple.Create("A", new[] { g(10), g(20), g(40), g(50), g(51) }));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (shapes.Count == 0) return;
            var xs = new List<double>(); var ys = new List<double>();
            foreach (var s in shapes)
            {
                var n = s.Item2;
                // Circles and arcs count with their whole bounding square, so an arc's extent can
                // exceed what is drawn.
                if (s.Item1 == "L") { xs.Add(n[0]); xs.Add(n[2]); ys.Add(n[1]); ys.Add(n[3]); }
                else { xs.Add(n[0] - n[2]); xs.Add(n[0] + n[2]); ys.Add(n[1] - n[2]); ys.Add(n[1] + n[2]); }
            }
            // The 1e-9 floor avoids dividing by zero when all shapes lie on one line or point. For
            // example, 200 by 100 units in a 410 by 210 control give k = min(400/200, 200/100) =
            // 2.
            double w = Math.Max(xs.Max() - xs.Min(), 1e-9), h = Math.Max(ys.Max() - ys.Min(), 1e-9);
            float k = (float)Math.Min((Width - 10) / w, (Height - 10) / h);
            // DXF y points up
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
            // Transforms apply in reverse order of these calls. Points are first shifted so the
            // minimum corner sits at the origin, then scaled with y negated, then placed 5 pixels
            // from the lower left.
            e.Graphics.TranslateTransform(5, Height - 5);
            e.Graphics.ScaleTransform(k, -k);
            e.Graphics.TranslateTransform((float)-xs.Min(), (float)-ys.Min());
            // A width of 1/k keeps strokes about one pixel wide after scaling.
            using (var pen = new Pen(ForeColor, 1f / k))
                foreach (var s in shapes)
                {
                    var n = s.Item2.Select(x => (float)x).ToArray();
                    // The arc sweep is the counterclockwise angle from start to end, kept in
                    // 0..360. For example, start 350 and end 10 give (-340 % 360 + 360) % 360 =
                    // 20.
                    if (s.Item1 == "L") e.Graphics.DrawLine(pen, n[0], n[1], n[2], n[3]);
                    else if (s.Item1 == "C") e.Graphics.DrawEllipse(pen, n[0] - n[2], n[1] - n[2], 2 * n[2], 2 * n[2]);
                    else e.Graphics.DrawArc(pen, n[0] - n[2], n[1] - n[2], 2 * n[2], 2 * n[2], n[3], ((n[4] - n[3]) % 360 + 360) % 360);
                }
        }
    }
}
