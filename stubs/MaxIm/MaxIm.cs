// Stand-in written for this project (not the camera program makers' code) for the automation objects of
// the camera program MaxIm DL, with the members the driver calls (MiveViaMain.FtpHtmlTemplate.vb, MiveViaMain.BackgroundWorkers.vb):
//   CreateObject("MaxIm.Application")  -> MaxIm.Application  (Documents, CurrentDocument)
//   CreateObject("MaxIm.CCDCamera")    -> MaxIm.CCDCamera, a SharedResources.CameraHelper
//                                         (LinkEnabled, Filter, FilterNames, Temperature, CameraStatus)
//   document (late-bound)              -> MaxIm.Document (GetFITSKey, SaveFile)
// The program is simulated in memory and shared per process: one camera, and one "last photo" taken when
// the stand-in is first asked for it, a small generated gray star field with FITS keys such as DATE-OBS.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;

namespace SharedResources
{
    /// <summary>The camera control object of MaxIm DL (the type the driver declares its camera field as).</summary>
    public class CameraHelper
    {
        /// <summary>Link to the camera; the other members need it on, except <see cref="FilterNames"/> and <see cref="CameraStatus"/>.</summary>
        public bool LinkEnabled
        {
            get { return MaxIm.SimulatedMaxIm.CameraLinked; }
            set { MaxIm.SimulatedMaxIm.CameraLinked = value; }
        }

        /// <summary>Index (0-based) of the current filter in <see cref="FilterNames"/>.</summary>
        public short Filter
        {
            get { MaxIm.SimulatedMaxIm.RequireLink(); return 0; }
        }

        /// <summary>The filter wheel's filter names (a string array).</summary>
        public object FilterNames
        {
            get { return new[] { "Luminance", "Red", "Green", "Blue", "H-alpha" }; }
        }

        /// <summary>Sensor temperature in degrees Celsius.</summary>
        public double Temperature
        {
            get { MaxIm.SimulatedMaxIm.RequireLink(); return -10.0; }
        }

        /// <summary>0 = not connected, 2 = connected and idle (the only states the stand-in has).</summary>
        public int CameraStatus
        {
            get { return MaxIm.SimulatedMaxIm.CameraLinked ? 2 : 0; }
        }
    }
}

namespace MaxIm
{
    /// <summary>CreateObject("MaxIm.CCDCamera").</summary>
    [ComVisible(true)]
    [ProgId("MaxIm.CCDCamera")]
    public class CCDCamera : SharedResources.CameraHelper
    {
    }

    /// <summary>CreateObject("MaxIm.Application"): the program, with its open image documents.</summary>
    [ComVisible(true)]
    [ProgId("MaxIm.Application")]
    public class Application
    {
        /// <summary>The open documents (just the last photo).</summary>
        public DocumentCollection Documents
        {
            get { return new DocumentCollection(); }
        }

        /// <summary>The active document: the camera's last photo.</summary>
        public Document CurrentDocument
        {
            get { return SimulatedMaxIm.LastPhoto; }
        }
    }

    /// <summary>The collection of open documents; the driver only reads it.</summary>
    public class DocumentCollection
    {
    }

    /// <summary>An image document: pixel data plus FITS header keys.</summary>
    public class Document
    {
        private readonly ushort[] pixels;
        private readonly int width, height;
        private readonly Dictionary<string, object> fitsKeys = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        internal Document(int width, int height, ushort[] pixels, DateTime dateObsUtc, double exposure)
        {
            this.width = width;
            this.height = height;
            this.pixels = pixels;
            fitsKeys["DATE-OBS"] = dateObsUtc.ToString("yyyy-MM-dd'T'HH:mm:ss.fff", CultureInfo.InvariantCulture);
            fitsKeys["EXPTIME"] = exposure;
            fitsKeys["NAXIS1"] = width;
            fitsKeys["NAXIS2"] = height;
            fitsKeys["IMAGETYP"] = "Light Frame";
            fitsKeys["INSTRUME"] = "MaxIm DL stand-in camera";
        }

        /// <summary>Value of a FITS header key (DATE-OBS is "yyyy-MM-ddTHH:mm:ss.fff" UTC); throws if absent.</summary>
        public object GetFITSKey(string key)
        {
            object value;
            if (key != null && fitsKeys.TryGetValue(key.Trim(), out value)) return value;
            throw new ArgumentException("FITS key not found: " + key, "key");
        }

        /// <summary>
        /// Saves the image. The driver calls SaveFile(name, 6, True, 50) for its JPEG: type 6 = JPEG, the
        /// only type the stand-in writes; autoStretch maps the darkest..brightest pixel to black..white
        /// (else the top 8 of 16 bits are used); the fourth argument is taken as JPEG quality 1..100.
        /// </summary>
        public void SaveFile(string fileName, int type, bool autoStretch = false, int quality = 75)
        {
            if (type != 6) throw new NotSupportedException("The MaxIm DL stand-in saves only type 6 (JPEG).");
            if (string.IsNullOrEmpty(fileName)) throw new ArgumentException("File name is empty.", "fileName");
            int lo = 0, hi = 65535;
            if (autoStretch)
            {
                lo = int.MaxValue; hi = int.MinValue;
                foreach (ushort p in pixels) { if (p < lo) lo = p; if (p > hi) hi = p; }
                if (hi <= lo) hi = lo + 1;
            }
            using (var bitmap = new Bitmap(width, height, PixelFormat.Format24bppRgb))
            {
                BitmapData data = bitmap.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb);
                var row = new byte[data.Stride];
                for (int y = 0; y < height; y++)
                {
                    for (int x = 0; x < width; x++)
                    {
                        int v = (pixels[y * width + x] - lo) * 255 / (hi - lo);
                        byte g = (byte)Math.Max(0, Math.Min(255, v));
                        row[3 * x] = row[3 * x + 1] = row[3 * x + 2] = g;
                    }
                    Marshal.Copy(row, 0, data.Scan0 + y * data.Stride, data.Stride);
                }
                bitmap.UnlockBits(data);

                ImageCodecInfo jpeg = Array.Find(ImageCodecInfo.GetImageEncoders(), c => c.FormatID == ImageFormat.Jpeg.Guid);
                using (var parameters = new EncoderParameters(1))
                {
                    parameters.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, (long)Math.Max(1, Math.Min(100, quality)));
                    string full = Path.GetFullPath(fileName);
                    if (File.Exists(full)) File.Delete(full);
                    bitmap.Save(full, jpeg, parameters);
                }
            }
        }
    }

    /// <summary>The simulated program state shared by all stand-in objects of the process.</summary>
    internal static class SimulatedMaxIm
    {
        private static readonly object Gate = new object();
        private static bool cameraLinked;
        private static Document lastPhoto;

        internal static bool CameraLinked
        {
            get { lock (Gate) return cameraLinked; }
            set { lock (Gate) cameraLinked = value; }
        }

        internal static void RequireLink()
        {
            if (!CameraLinked) throw new InvalidOperationException("The camera is not linked (set LinkEnabled = True).");
        }

        /// <summary>The camera's last photo: a 320 x 240 16-bit gray star field, made once per process.</summary>
        internal static Document LastPhoto
        {
            get
            {
                lock (Gate)
                {
                    if (lastPhoto == null) lastPhoto = MakeStarField(320, 240, DateTime.UtcNow.AddSeconds(-30), 30.0);
                    return lastPhoto;
                }
            }
        }

        private static Document MakeStarField(int width, int height, DateTime dateObs, double exposure)
        {
            var random = new Random(20240601);
            var pixels = new ushort[width * height];
            for (int i = 0; i < pixels.Length; i++)
                pixels[i] = (ushort)(1000 + 60 * (i / width) / height + random.Next(0, 40));   // sky background with a gradient and noise
            for (int s = 0; s < 40; s++)
            {
                int cx = random.Next(4, width - 4), cy = random.Next(4, height - 4);
                double peak = 2000 + random.NextDouble() * 50000, sigma = 0.8 + random.NextDouble();
                for (int y = cy - 4; y <= cy + 4; y++)
                    for (int x = cx - 4; x <= cx + 4; x++)
                    {
                        double r2 = (x - cx) * (x - cx) + (y - cy) * (y - cy);
                        int v = pixels[y * width + x] + (int)(peak * Math.Exp(-r2 / (2 * sigma * sigma)));
                        pixels[y * width + x] = (ushort)Math.Min(65535, v);
                    }
            }
            return new Document(width, height, pixels, dateObs, exposure);
        }
    }
}
