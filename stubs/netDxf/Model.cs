// Stand-in for the netDxf library: the document, table, block, entity, colour and vector types
// that 002_Project1's DXF reader (DXFBase.vb, NetDxfSection.vb) reads. Written from those callers;
// the values are filled from the file by DxfReader.cs.
using System;
using System.Collections.Generic;
using System.Text;

namespace netDxf
{
    public struct Vector2
    {
        public double X { get; set; }
        public double Y { get; set; }

        internal Vector2(double x, double y)
        {
            X = x;
            Y = y;
        }
    }

    public struct Vector3
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }

        internal Vector3(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }
    }

    /// <summary>
    /// AutoCAD Color Index colour. Index 0 is ByBlock, 256 ByLayer; 1-255 carry their palette RGB.
    /// A true colour (group 420) keeps its own RGB and the nearest palette index.
    /// </summary>
    public class AciColor
    {
        public short Index { get; private set; }
        public byte R { get; private set; }
        public byte G { get; private set; }
        public byte B { get; private set; }

        public bool IsByLayer { get { return Index == 256; } }
        public bool IsByBlock { get { return Index == 0; } }

        internal AciColor(short index)
        {
            Index = index;
            int rgb = Palette(index);
            R = (byte)(rgb >> 16);
            G = (byte)(rgb >> 8);
            B = (byte)rgb;
        }

        internal static AciColor FromTrueColor(int rgb, short? index)
        {
            AciColor c = new AciColor(index ?? Nearest(rgb));
            c.R = (byte)(rgb >> 16);
            c.G = (byte)(rgb >> 8);
            c.B = (byte)rgb;
            return c;
        }

        private static short Nearest(int rgb)
        {
            int r = (rgb >> 16) & 255, g = (rgb >> 8) & 255, b = rgb & 255;
            short best = 7;
            long bestDist = long.MaxValue;
            for (short i = 1; i <= 255; i++)
            {
                int p = Palette(i);
                long dr = ((p >> 16) & 255) - r, dg = ((p >> 8) & 255) - g, db = (p & 255) - b;
                long d = dr * dr + dg * dg + db * db;
                if (d < bestDist)
                {
                    bestDist = d;
                    best = i;
                }
            }
            return best;
        }

        /// <summary>RGB (0xRRGGBB) of a palette index.</summary>
        private static int Palette(int index)
        {
            switch (index)
            {
                case 1: return 0xFF0000;
                case 2: return 0xFFFF00;
                case 3: return 0x00FF00;
                case 4: return 0x00FFFF;
                case 5: return 0x0000FF;
                case 6: return 0xFF00FF;
                case 7: return 0xFFFFFF;
                case 8: return 0x808080;
                case 9: return 0xC0C0C0;
                case 250: return 0x333333;
                case 251: return 0x5B5B5B;
                case 252: return 0x848484;
                case 253: return 0xADADAD;
                case 254: return 0xD6D6D6;
                case 255: return 0xFFFFFF;
            }
            if (index < 10 || index > 249) return 0;
            // 10-249: 24 hues 15 degrees apart, ten shades each: value 255/165/127/76/38,
            // full saturation on even indexes and half on odd ones.
            double hue = (index / 10 - 1) * 15.0;
            double[] values = { 255, 165, 127, 76, 38 };
            double v = values[(index % 10) / 2];
            double s = index % 2 == 0 ? 1.0 : 0.5;
            int sector = (int)(hue / 60.0);
            double f = hue / 60.0 - sector;
            int p = (int)(v * (1 - s)), q = (int)(v * (1 - s * f)), t = (int)(v * (1 - s * (1 - f))), w = (int)v;
            int rr, gg, bb;
            switch (sector)
            {
                case 0: rr = w; gg = t; bb = p; break;
                case 1: rr = q; gg = w; bb = p; break;
                case 2: rr = p; gg = w; bb = t; break;
                case 3: rr = p; gg = q; bb = w; break;
                case 4: rr = t; gg = p; bb = w; break;
                default: rr = w; gg = p; bb = q; break;
            }
            return (rr << 16) | (gg << 8) | bb;
        }
    }

    /// <summary>A DXF file read into its layers and blocks (the model space is a block too).</summary>
    public class DxfDocument
    {
        public Collections.TableObjects<global::netDxf.Blocks.Block> Blocks { get; private set; }
        public Collections.TableObjects<global::netDxf.Tables.Layer> Layers { get; private set; }

        internal DxfDocument(List<global::netDxf.Blocks.Block> blocks, List<global::netDxf.Tables.Layer> layers)
        {
            Blocks = new Collections.TableObjects<global::netDxf.Blocks.Block>(blocks);
            Layers = new Collections.TableObjects<global::netDxf.Tables.Layer>(layers);
        }

        /// <summary>Reads an ASCII DXF file. A binary DXF file gives Nothing.</summary>
        public static DxfDocument Load(string file)
        {
            return DxfReader.Read(file);
        }

        /// <summary>The $ACADVER of the file (Unknown if absent); isBinary tells a binary DXF file.</summary>
        public static Header.DxfVersion CheckDxfFileVersion(string file, out bool isBinary)
        {
            return DxfReader.CheckVersion(file, out isBinary);
        }
    }
}

namespace netDxf.Header
{
    public enum DxfVersion
    {
        Unknown = 0,
        AutoCad12,
        AutoCad13,
        AutoCad14,
        AutoCad2000,
        AutoCad2004,
        AutoCad2007,
        AutoCad2010,
        AutoCad2013,
        AutoCad2018,
    }
}

namespace netDxf.Collections
{
    /// <summary>A table of named objects in file order.</summary>
    public class TableObjects<T>
    {
        private readonly List<T> items;

        internal TableObjects(List<T> items)
        {
            this.items = items;
        }

        public ICollection<T> Items
        {
            get { return items.AsReadOnly(); }
        }
    }
}

namespace netDxf.Tables
{
    public class Layer
    {
        public string Name { get; internal set; }
        public AciColor Color { get; internal set; } = new AciColor(7);

        /// <summary>False when the layer is switched off (negative colour number in the file).</summary>
        public bool IsVisible { get; internal set; } = true;

        internal Layer(string name)
        {
            Name = name;
        }
    }
}

namespace netDxf.Blocks
{
    public class Block
    {
        internal const string DefaultModelSpaceName = "*Model_Space";
        internal const string DefaultPaperSpaceName = "*Paper_Space";

        public string Name { get; internal set; }
        public List<global::netDxf.Entities.EntityObject> Entities { get; } = new List<global::netDxf.Entities.EntityObject>();

        internal Block(string name)
        {
            Name = name;
        }

        /// <summary>A block named like the model space; the document's own model space has this name.</summary>
        public static Block ModelSpace
        {
            get { return new Block(DefaultModelSpaceName); }
        }
    }
}

namespace netDxf.Entities
{
    public abstract class EntityObject
    {
        internal EntityObject(string codeName)
        {
            CodeName = codeName;
        }

        /// <summary>The DXF entity name, e.g. "LINE".</summary>
        public string CodeName { get; private set; }
        public AciColor Color { get; internal set; } = new AciColor(256);
        public global::netDxf.Tables.Layer Layer { get; internal set; }
    }

    /// <summary>An entity kind the reader keeps only by name.</summary>
    internal class OtherEntity : EntityObject
    {
        internal OtherEntity(string codeName) : base(codeName) { }
    }

    public class Line : EntityObject
    {
        internal Line() : base("LINE") { }

        public Vector3 StartPoint { get; internal set; }
        public Vector3 EndPoint { get; internal set; }
    }

    /// <summary>Arc; centre and angles (degrees) as stored, in the entity's own coordinate system.</summary>
    public class Arc : EntityObject
    {
        internal Arc() : base("ARC") { }

        public Vector3 Center { get; internal set; }
        public double Radius { get; internal set; }
        public double StartAngle { get; internal set; }
        public double EndAngle { get; internal set; }
        public Vector3 Normal { get; internal set; } = new Vector3(0, 0, 1);
    }

    public class Circle : EntityObject
    {
        internal Circle() : base("CIRCLE") { }

        public Vector3 Center { get; internal set; }
        public double Radius { get; internal set; }
        public Vector3 Normal { get; internal set; } = new Vector3(0, 0, 1);
    }

    /// <summary>
    /// Ellipse. MajorAxis and MinorAxis are full axis lengths, Rotation the major axis direction in
    /// degrees. StartAngle/EndAngle are polar angles in degrees measured from the major axis; both are
    /// 0 for a full ellipse.
    /// </summary>
    public class Ellipse : EntityObject
    {
        internal Ellipse() : base("ELLIPSE") { }

        public Vector3 Center { get; internal set; }
        public double MajorAxis { get; internal set; }
        public double MinorAxis { get; internal set; }
        public double Rotation { get; internal set; }
        public double StartAngle { get; internal set; }
        public double EndAngle { get; internal set; }
        public Vector3 Normal { get; internal set; } = new Vector3(0, 0, 1);
    }

    public class LwPolylineVertex
    {
        public Vector2 Position { get; internal set; }
        public double Bulge { get; internal set; }
    }

    /// <summary>Light-weight polyline; old-style 2D POLYLINE entities are read into this type as well.</summary>
    public class LwPolyline : EntityObject
    {
        internal LwPolyline() : base("LWPOLYLINE") { }

        public List<LwPolylineVertex> Vertexes { get; } = new List<LwPolylineVertex>();
        public bool IsClosed { get; internal set; }
    }

    public class PolylineVertex
    {
        public Vector3 Position { get; internal set; }
    }

    /// <summary>3D polyline (POLYLINE with the 3D flag).</summary>
    public class Polyline : EntityObject
    {
        internal Polyline() : base("POLYLINE") { }

        public List<PolylineVertex> Vertexes { get; } = new List<PolylineVertex>();
        public bool IsClosed { get; internal set; }
    }

    public class Solid : EntityObject
    {
        internal Solid() : base("SOLID") { }

        public Vector2 FirstVertex { get; internal set; }
        public Vector2 SecondVertex { get; internal set; }
        public Vector2 ThirdVertex { get; internal set; }
        public Vector2 FourthVertex { get; internal set; }
    }

    public class SplineVertex
    {
        public Vector3 Position { get; internal set; }

        /// <summary>Weight of the control point (1 unless the file gives one). The name is the library's.</summary>
        public double Weigth { get; internal set; } = 1.0;
    }

    public class Spline : EntityObject
    {
        internal Spline() : base("SPLINE") { }

        public List<SplineVertex> ControlPoints { get; } = new List<SplineVertex>();
        public double[] Knots { get; internal set; } = new double[0];
        public short Degree { get; internal set; } = 3;
        public List<Vector3> FitPoints { get; } = new List<Vector3>();
        public Vector3? StartTangent { get; internal set; }
        public Vector3? EndTangent { get; internal set; }
    }

    public class Text : EntityObject
    {
        internal Text() : base("TEXT") { }

        public string Value { get; internal set; } = "";
        public Vector3 Position { get; internal set; }
        public double Height { get; internal set; }
        public double Rotation { get; internal set; }
    }

    public enum MTextAttachmentPoint
    {
        TopLeft = 1,
        TopCenter = 2,
        TopRight = 3,
        MiddleLeft = 4,
        MiddleCenter = 5,
        MiddleRight = 6,
        BottomLeft = 7,
        BottomCenter = 8,
        BottomRight = 9,
    }

    /// <summary>Multi-line text. Value keeps the formatting codes; Rotation is in degrees.</summary>
    public class MText : EntityObject
    {
        internal MText() : base("MTEXT") { }

        public string Value { get; internal set; } = "";
        public Vector3 Position { get; internal set; }
        public double Height { get; internal set; }
        public double Rotation { get; internal set; }
        public MTextAttachmentPoint AttachmentPoint { get; internal set; } = MTextAttachmentPoint.TopLeft;

        /// <summary>The text without formatting codes; \P paragraph breaks become new lines.</summary>
        public string PlainText()
        {
            string s = Value ?? "";
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < s.Length; i++)
            {
                char c = s[i];
                if (c == '{' || c == '}') continue;
                if (c != '\\' || i + 1 >= s.Length)
                {
                    sb.Append(c);
                    continue;
                }
                char k = s[++i];
                switch (k)
                {
                    case 'P': sb.Append(Environment.NewLine); break;
                    case '~': sb.Append(' '); break;
                    case '\\': case '{': case '}': sb.Append(k); break;
                    case 'L': case 'l': case 'O': case 'o': case 'K': case 'k': break;
                    case 'S':
                        {
                            int end = s.IndexOf(';', i + 1);
                            if (end < 0) end = s.Length;
                            string stack = s.Substring(i + 1, end - i - 1);
                            sb.Append(stack.Replace('^', '/').Replace('#', '/'));
                            i = end;
                            break;
                        }
                    default:
                        {
                            // \f \F \H \W \Q \T \A \C \c \p ...: a parameter up to ';'
                            int end = s.IndexOf(';', i + 1);
                            i = end < 0 ? s.Length : end;
                            break;
                        }
                }
            }
            return sb.ToString();
        }
    }

    public class Insert : EntityObject
    {
        internal Insert() : base("INSERT") { }

        public global::netDxf.Blocks.Block Block { get; internal set; }
        public Vector3 Position { get; internal set; }
        public Vector3 Scale { get; internal set; } = new Vector3(1, 1, 1);
        public double Rotation { get; internal set; }
    }

    public class Dimension : EntityObject
    {
        internal Dimension() : base("DIMENSION") { }

        /// <summary>The block holding the dimension's drawn geometry.</summary>
        public global::netDxf.Blocks.Block Block { get; internal set; }
    }
}
