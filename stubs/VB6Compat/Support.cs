// Stand-in for the Visual Basic 6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6):
// the Support module (unit conversions, Format, CopyArray), ScaleMode and FixedLengthString.
// Written from the members the VB parts call.
using System;
using System.Drawing;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>VB6 coordinate units.</summary>
    public enum ScaleMode
    {
        User = 0,
        Twips = 1,
        Points = 2,
        Pixels = 3,
        Characters = 4,
        Inches = 5,
        Millimeters = 6,
        Centimeters = 7,
        Himetric = 8,
    }

    /// <summary>
    /// VB6 helper functions. Marked as a standard module so VB callers can use the members through
    /// the namespace (VB6.ToPixelsX, VB6.CopyArray) as well as through Support.
    /// </summary>
    [StandardModule]
    public static class Support
    {
        private static float dpiX, dpiY;

        private static void ReadScreenDpi()
        {
            if (dpiX > 0) return;
            try
            {
                using (Graphics g = Graphics.FromHwnd(IntPtr.Zero))
                {
                    dpiX = g.DpiX;
                    dpiY = g.DpiY;
                }
            }
            catch (Exception)
            {
                dpiX = dpiY = 96f;
            }
            if (dpiX <= 0) dpiX = 96f;
            if (dpiY <= 0) dpiY = 96f;
        }

        private static double TwipsPerPixelX
        {
            get { ReadScreenDpi(); return 1440.0 / dpiX; }
        }

        private static double TwipsPerPixelY
        {
            get { ReadScreenDpi(); return 1440.0 / dpiY; }
        }

        /// <summary>Twips in one unit of the given scale along the X (horizontal) or Y axis.</summary>
        private static double TwipsPerUnit(ScaleMode mode, bool horizontal)
        {
            switch (mode)
            {
                case ScaleMode.Twips: return 1.0;
                case ScaleMode.Points: return 20.0;
                case ScaleMode.Pixels: return horizontal ? TwipsPerPixelX : TwipsPerPixelY;
                case ScaleMode.Characters: return horizontal ? 120.0 : 240.0;
                case ScaleMode.Inches: return 1440.0;
                case ScaleMode.Millimeters: return 1440.0 / 25.4;
                case ScaleMode.Centimeters: return 1440.0 / 2.54;
                case ScaleMode.Himetric: return 1440.0 / 2540.0;
                default: throw new ArgumentException("Unsupported ScaleMode: " + mode, "ScaleMode");
            }
        }

        public static double ToPixelsX(double x, ScaleMode fromScale)
        {
            return x * TwipsPerUnit(fromScale, true) / TwipsPerPixelX;
        }

        public static double ToPixelsY(double y, ScaleMode fromScale)
        {
            return y * TwipsPerUnit(fromScale, false) / TwipsPerPixelY;
        }

        public static double FromPixelsX(double x, ScaleMode toScale)
        {
            return x * TwipsPerPixelX / TwipsPerUnit(toScale, true);
        }

        public static double FromPixelsY(double y, ScaleMode toScale)
        {
            return y * TwipsPerPixelY / TwipsPerUnit(toScale, false);
        }

        public static double TwipsToPixelsX(double x)
        {
            return x / TwipsPerPixelX;
        }

        public static double TwipsToPixelsY(double y)
        {
            return y / TwipsPerPixelY;
        }

        /// <summary>VB6 Format: formats the value with the given style; a numeric string is formatted as its number.</summary>
        public static string Format(object expression, string style = "")
        {
            string text = expression as string;
            if (text != null && Information.IsNumeric(text))
                expression = Conversions.ToDouble(text);
            return Strings.Format(expression, style);
        }

        /// <summary>Returns a new array holding the same elements as the source.</summary>
        public static Array CopyArray(Array sourceArray)
        {
            if (sourceArray == null) return null;
            return (Array)sourceArray.Clone();
        }
    }

    /// <summary>A string that always holds exactly MaxChars characters (VB6 String * n).</summary>
    public class FixedLengthString
    {
        private readonly int maxChars;
        private string value;

        /// <summary>Creates the string filled with null characters, like an unassigned VB6 String * n.</summary>
        public FixedLengthString(int maxChars)
        {
            if (maxChars < 0) throw new ArgumentOutOfRangeException("maxChars");
            this.maxChars = maxChars;
            value = new string('\0', maxChars);
        }

        /// <summary>Assigned text is cut to MaxChars or padded with spaces up to it.</summary>
        public string Value
        {
            get { return value; }
            set
            {
                string s = value ?? "";
                this.value = s.Length >= maxChars ? s.Substring(0, maxChars) : s.PadRight(maxChars, ' ');
            }
        }

        public override string ToString()
        {
            return value;
        }
    }
}
