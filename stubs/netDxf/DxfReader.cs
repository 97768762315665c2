// Stand-in for the netDxf library: the ASCII DXF reader behind DxfDocument.Load and
// DxfDocument.CheckDxfFileVersion. It parses the group codes of the HEADER ($ACADVER,
// $DWGCODEPAGE), TABLES (LAYER), BLOCKS and ENTITIES sections.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using netDxf.Blocks;
using netDxf.Entities;
using netDxf.Header;
using netDxf.Tables;

namespace netDxf
{
    internal class DxfReader
    {
        private struct Pair
        {
            public int Code;
            public string Value;
        }

        private static readonly Encoding Latin1 = Encoding.GetEncoding(28591);

        private readonly List<Pair> pairs = new List<Pair>();
        private readonly Dictionary<string, Layer> layers = new Dictionary<string, Layer>(StringComparer.OrdinalIgnoreCase);
        private readonly List<Layer> layerList = new List<Layer>();
        private readonly Dictionary<string, Block> blocks = new Dictionary<string, Block>(StringComparer.OrdinalIgnoreCase);
        private readonly List<Block> blockList = new List<Block>();

        // ---- version check -------------------------------------------------------------------

        private static bool IsBinary(string file)
        {
            byte[] sentinel = Encoding.ASCII.GetBytes("AutoCAD Binary DXF");
            byte[] head = new byte[sentinel.Length];
            using (FileStream fs = File.OpenRead(file))
            {
                int n = fs.Read(head, 0, head.Length);
                if (n < head.Length) return false;
            }
            for (int i = 0; i < head.Length; i++)
                if (head[i] != sentinel[i]) return false;
            return true;
        }

        /// <summary>Yields the (code, value) pairs of a text DXF stream.</summary>
        private static IEnumerable<Pair> ReadPairs(TextReader reader)
        {
            while (true)
            {
                string codeLine = reader.ReadLine();
                if (codeLine == null) yield break;
                string value = reader.ReadLine();
                if (value == null) yield break;
                int code;
                if (!int.TryParse(codeLine.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out code))
                    throw new InvalidDataException("Not a group code: " + codeLine);
                yield return new Pair { Code = code, Value = value };
            }
        }

        /// <summary>Reads $ACADVER and $DWGCODEPAGE from the HEADER section.</summary>
        private static void ReadHeaderVariables(string file, out string acadVer, out string codePage)
        {
            acadVer = null;
            codePage = null;
            using (StreamReader reader = new StreamReader(file, Latin1, true))
            {
                bool inHeader = false;
                string variable = null;
                foreach (Pair p in ReadPairs(reader))
                {
                    if (p.Code == 0)
                    {
                        if (p.Value.Trim() == "ENDSEC" && inHeader) return;
                        if (p.Value.Trim() != "SECTION" && !inHeader) return;
                        continue;
                    }
                    if (p.Code == 2 && !inHeader)
                    {
                        if (p.Value.Trim() != "HEADER") return;
                        inHeader = true;
                        continue;
                    }
                    if (p.Code == 9)
                    {
                        variable = p.Value.Trim();
                        continue;
                    }
                    if (variable == "$ACADVER" && p.Code == 1) acadVer = p.Value.Trim();
                    if (variable == "$DWGCODEPAGE" && p.Code == 3) codePage = p.Value.Trim();
                }
            }
        }

        private static DxfVersion ToVersion(string acadVer)
        {
            switch ((acadVer ?? "").ToUpperInvariant())
            {
                case "AC1009": return DxfVersion.AutoCad12;
                case "AC1012": return DxfVersion.AutoCad13;
                case "AC1014": return DxfVersion.AutoCad14;
                case "AC1015": return DxfVersion.AutoCad2000;
                case "AC1018": return DxfVersion.AutoCad2004;
                case "AC1021": return DxfVersion.AutoCad2007;
                case "AC1024": return DxfVersion.AutoCad2010;
                case "AC1027": return DxfVersion.AutoCad2013;
                case "AC1032": return DxfVersion.AutoCad2018;
                default: return DxfVersion.Unknown;
            }
        }

        public static DxfVersion CheckVersion(string file, out bool isBinary)
        {
            isBinary = IsBinary(file);
            // A binary file gives Unknown here, whereas netDxf also reads $ACADVER from binary DXF
            // files.
            if (isBinary) return DxfVersion.Unknown;
            string acadVer, codePage;
            ReadHeaderVariables(file, out acadVer, out codePage);
            return ToVersion(acadVer);
        }

        /// <summary>Text encoding: UTF-8 from AutoCAD 2007 on, before that the drawing's code page.</summary>
        private static Encoding TextEncoding(DxfVersion version, string codePage)
        {
            if (version >= DxfVersion.AutoCad2007) return new UTF8Encoding(false);
            if (!string.IsNullOrEmpty(codePage))
            {
                Match m = Regex.Match(codePage, @"(\d+)$");
                int cp;
                if (m.Success && int.TryParse(m.Groups[1].Value, out cp))
                {
                    try
                    {
                        return Encoding.GetEncoding(cp);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            return Encoding.Default;
        }

        // ---- document ------------------------------------------------------------------------

        public static DxfDocument Read(string file)
        {
            // A binary DXF gives null here, whereas netDxf loads binary files as well as text
            // ones.
            if (IsBinary(file)) return null;
            string acadVer, codePage;
            ReadHeaderVariables(file, out acadVer, out codePage);
            // No version is refused here: drawings older than AutoCAD 2000, which netDxf will not
            // load, are read like any other.
            Encoding enc = TextEncoding(ToVersion(acadVer), codePage);
            DxfReader r = new DxfReader();
            using (StreamReader reader = new StreamReader(file, enc, true))
                r.pairs.AddRange(ReadPairs(reader));
            return r.Parse();
        }

        private DxfDocument Parse()
        {
            GetLayer("0");
            DefineBlock(Block.DefaultModelSpaceName);
            int i = 0;
            while (i < pairs.Count)
            {
                if (IsZero(i, "SECTION"))
                {
                    string name = i + 1 < pairs.Count && pairs[i + 1].Code == 2 ? pairs[i + 1].Value.Trim() : "";
                    i += 2;
                    switch (name)
                    {
                        case "TABLES": i = ReadTables(i); break;
                        case "BLOCKS": i = ReadBlocks(i); break;
                        case "ENTITIES": i = ReadEntities(i); break;
                        // The HEADER, CLASSES and OBJECTS sections are skipped whole here. netDxf
                        // reads the header variables and objects such as groups and layouts.
                        default: i = SkipTo(i, "ENDSEC"); break;
                    }
                }
                else if (IsZero(i, "EOF"))
                {
                    break;
                }
                else
                {
                    i++;
                }
            }
            return new DxfDocument(blockList, layerList);
        }

        private bool IsZero(int i, string name)
        {
            return i < pairs.Count && pairs[i].Code == 0 && pairs[i].Value.Trim() == name;
        }

        private int SkipTo(int i, string name)
        {
            while (i < pairs.Count && !IsZero(i, name)) i++;
            return i + 1;
        }

        /// <summary>Index of the next group code 0 after i.</summary>
        private int NextZero(int i)
        {
            i++;
            while (i < pairs.Count && pairs[i].Code != 0) i++;
            return i;
        }

        private Layer GetLayer(string name)
        {
            Layer layer;
            if (!layers.TryGetValue(name, out layer))
            {
                layer = new Layer(name);
                layers.Add(name, layer);
                layerList.Add(layer);
            }
            return layer;
        }

        private Block GetBlock(string name)
        {
            Block block;
            if (!blocks.TryGetValue(name, out block))
            {
                block = new Block(name);
                blocks.Add(name, block);
            }
            return block;
        }

        private Block DefineBlock(string name)
        {
            Block block = GetBlock(name);
            if (!blockList.Contains(block)) blockList.Add(block);
            return block;
        }

        private int ReadTables(int i)
        {
            while (i < pairs.Count && !IsZero(i, "ENDSEC"))
            {
                // Only LAYER records are read here, and of those only the name, color and
                // visibility. netDxf also reads line types, text styles and dimension styles, as
                // well as each layer's line type and lineweight.
                if (IsZero(i, "LAYER"))
                {
                    int end = NextZero(i);
                    string name = null;
                    int color = 7;
                    int? trueColor = null;
                    for (int k = i + 1; k < end; k++)
                    {
                        switch (pairs[k].Code)
                        {
                            case 2: name = Str(k); break;
                            case 62: color = Int(k); break;
                            case 420: trueColor = Int(k); break;
                        }
                    }
                    if (name != null)
                    {
                        Layer layer = GetLayer(name);
                        layer.IsVisible = color >= 0;
                        short index = (short)Math.Abs(color);
                        layer.Color = trueColor.HasValue ? AciColor.FromTrueColor(trueColor.Value, index) : new AciColor(index);
                    }
                    i = end;
                }
                else
                {
                    i++;
                }
            }
            return i + 1;
        }

        private int ReadBlocks(int i)
        {
            while (i < pairs.Count && !IsZero(i, "ENDSEC"))
            {
                if (!IsZero(i, "BLOCK"))
                {
                    i++;
                    continue;
                }
                int end = NextZero(i);
                string name = null;
                for (int k = i + 1; k < end; k++)
                    if (pairs[k].Code == 2 || (pairs[k].Code == 3 && name == null)) name = Str(k);
                Block block = DefineBlock(name ?? "");
                i = end;
                while (i < pairs.Count && !IsZero(i, "ENDBLK") && !IsZero(i, "ENDSEC"))
                {
                    EntityObject e;
                    i = ReadEntity(i, out e);
                    if (e != null) block.Entities.Add(e);
                }
                if (IsZero(i, "ENDBLK")) i = NextZero(i);
            }
            return i + 1;
        }

        private int ReadEntities(int i)
        {
            while (i < pairs.Count && !IsZero(i, "ENDSEC"))
            {
                if (pairs[i].Code != 0)
                {
                    i++;
                    continue;
                }
                EntityObject e;
                bool paperSpace;
                i = ReadEntity(i, out e, out paperSpace);
                if (e != null)
                    DefineBlock(paperSpace ? Block.DefaultPaperSpaceName : Block.DefaultModelSpaceName).Entities.Add(e);
            }
            return i + 1;
        }

        private int ReadEntity(int i, out EntityObject entity)
        {
            bool paperSpace;
            return ReadEntity(i, out entity, out paperSpace);
        }

        /// <summary>
        /// Reads the entity whose code 0 is at i, with its VERTEX/ATTRIB followers and SEQEND, and
        /// returns the index of the next entity.
        /// </summary>
        private int ReadEntity(int i, out EntityObject entity, out bool paperSpace)
        {
            string type = pairs[i].Value.Trim();
            int start = i + 1;
            int end = NextZero(i);
            paperSpace = false;
            int next = end;

            switch (type)
            {
                case "LINE": entity = ReadLine(start, end); break;
                case "ARC": entity = ReadArc(start, end); break;
                case "CIRCLE": entity = ReadCircle(start, end); break;
                case "ELLIPSE": entity = ReadEllipse(start, end); break;
                case "LWPOLYLINE": entity = ReadLwPolyline(start, end); break;
                case "POLYLINE": entity = ReadPolyline(start, end, out next); break;
                case "SOLID": entity = ReadSolid(start, end); break;
                case "SPLINE": entity = ReadSpline(start, end); break;
                case "TEXT": entity = ReadText(start, end); break;
                case "MTEXT": entity = ReadMText(start, end); break;
                case "INSERT": entity = ReadInsert(start, end, out next); break;
                case "DIMENSION": entity = ReadDimension(start, end); break;
                // Any other entity type, such as POINT or HATCH, is kept here only by its type
                // name. netDxf reads those into their own entity classes.
                default: entity = new OtherEntity(type); break;
            }

            string layerName = "0";
            short? color = null;
            int? trueColor = null;
            // Only the layer, color and paper-space flag are read here. netDxf also reads each
            // entity's line type, lineweight and transparency.
            for (int k = start; k < end; k++)
            {
                switch (pairs[k].Code)
                {
                    case 8: layerName = Str(k); break;
                    case 62: color = (short)Int(k); break;
                    case 420: trueColor = Int(k); break;
                    case 67: paperSpace = Int(k) == 1; break;
                }
            }
            entity.Layer = GetLayer(layerName);
            if (trueColor.HasValue)
                entity.Color = AciColor.FromTrueColor(trueColor.Value, color);
            else if (color.HasValue)
                entity.Color = new AciColor(color.Value);
            return next;
        }

        // ---- entity kinds --------------------------------------------------------------------

        private Line ReadLine(int start, int end)
        {
            return new Line { StartPoint = Point3(start, end, 10), EndPoint = Point3(start, end, 11) };
        }

        private Arc ReadArc(int start, int end)
        {
            return new Arc
            {
                Center = Point3(start, end, 10),
                Radius = Num(start, end, 40, 0),
                StartAngle = Num(start, end, 50, 0),
                EndAngle = Num(start, end, 51, 0),
                Normal = Normal(start, end),
            };
        }

        private Circle ReadCircle(int start, int end)
        {
            return new Circle { Center = Point3(start, end, 10), Radius = Num(start, end, 40, 0), Normal = Normal(start, end) };
        }

        private Ellipse ReadEllipse(int start, int end)
        {
            Vector3 axis = Point3(start, end, 11);
            double major = 2 * Math.Sqrt(axis.X * axis.X + axis.Y * axis.Y + axis.Z * axis.Z);
            double minor = major * Num(start, end, 40, 1);
            double p0 = Num(start, end, 41, 0);
            double p1 = Num(start, end, 42, 2 * Math.PI);
            Ellipse e = new Ellipse
            {
                Center = Point3(start, end, 10),
                MajorAxis = major,
                MinorAxis = minor,
                Rotation = Degrees(Math.Atan2(axis.Y, axis.X)),
                Normal = Normal(start, end),
            };
            double sweep = p1 - p0;
            bool full = Math.Abs(Math.Abs(sweep) - 2 * Math.PI) < 1e-10 || Math.Abs(sweep) < 1e-10;
            if (!full)
            {
                // Parameters become polar angles measured from the major axis.
                e.StartAngle = Degrees(Math.Atan2(minor * Math.Sin(p0), major * Math.Cos(p0)));
                e.EndAngle = Degrees(Math.Atan2(minor * Math.Sin(p1), major * Math.Cos(p1)));
            }
            return e;
        }

        private LwPolyline ReadLwPolyline(int start, int end)
        {
            LwPolyline pl = new LwPolyline { IsClosed = ((int)Num(start, end, 70, 0) & 1) == 1 };
            LwPolylineVertex v = null;
            for (int k = start; k < end; k++)
            {
                switch (pairs[k].Code)
                {
                    case 10:
                        v = new LwPolylineVertex { Position = new Vector2(Dbl(k), 0) };
                        pl.Vertexes.Add(v);
                        break;
                    case 20:
                        if (v != null) v.Position = new Vector2(v.Position.X, Dbl(k));
                        break;
                    case 42:
                        if (v != null) v.Bulge = Dbl(k);
                        break;
                }
            }
            return pl;
        }

        /// <summary>
        /// POLYLINE with its VERTEX entities up to SEQEND. A 3D polyline (flag 8) becomes a Polyline,
        /// a 2D one a LwPolyline (with bulges); meshes are kept by name only.
        /// </summary>
        private EntityObject ReadPolyline(int start, int end, out int next)
        {
            int flags = (int)Num(start, end, 70, 0);
            bool closed = (flags & 1) == 1;
            var positions = new List<Vector3>();
            var bulges = new List<double>();
            int i = end;
            while (IsZero(i, "VERTEX"))
            {
                int vEnd = NextZero(i);
                positions.Add(Point3(i + 1, vEnd, 10));
                bulges.Add(Num(i + 1, vEnd, 42, 0));
                i = vEnd;
            }
            if (IsZero(i, "SEQEND")) i = NextZero(i);
            next = i;

            // Polyface and polygon meshes are kept only by name here, whereas netDxf reads a
            // polyface mesh into a PolyfaceMesh.
            if ((flags & (16 | 64)) != 0) return new OtherEntity("POLYLINE");
            if ((flags & 8) != 0)
            {
                Polyline pl = new Polyline { IsClosed = closed };
                foreach (Vector3 p in positions) pl.Vertexes.Add(new PolylineVertex { Position = p });
                return pl;
            }
            LwPolyline lw = new LwPolyline { IsClosed = closed };
            for (int k = 0; k < positions.Count; k++)
                lw.Vertexes.Add(new LwPolylineVertex { Position = new Vector2(positions[k].X, positions[k].Y), Bulge = bulges[k] });
            return lw;
        }

        private Solid ReadSolid(int start, int end)
        {
            Vector3 a = Point3(start, end, 10), b = Point3(start, end, 11), c = Point3(start, end, 12);
            Vector3 d = Has(start, end, 13) ? Point3(start, end, 13) : c;
            return new Solid
            {
                FirstVertex = new Vector2(a.X, a.Y),
                SecondVertex = new Vector2(b.X, b.Y),
                ThirdVertex = new Vector2(c.X, c.Y),
                FourthVertex = new Vector2(d.X, d.Y),
            };
        }

        private Spline ReadSpline(int start, int end)
        {
            Spline s = new Spline { Degree = (short)Num(start, end, 71, 3) };
            var knots = new List<double>();
            var weights = new List<double>();
            SplineVertex cp = null;
            for (int k = start; k < end; k++)
            {
                switch (pairs[k].Code)
                {
                    case 40: knots.Add(Dbl(k)); break;
                    case 41: weights.Add(Dbl(k)); break;
                    case 10:
                        cp = new SplineVertex { Position = new Vector3(Dbl(k), 0, 0) };
                        s.ControlPoints.Add(cp);
                        break;
                    case 20: if (cp != null) cp.Position = new Vector3(cp.Position.X, Dbl(k), cp.Position.Z); break;
                    case 30: if (cp != null) cp.Position = new Vector3(cp.Position.X, cp.Position.Y, Dbl(k)); break;
                    case 11: s.FitPoints.Add(new Vector3(Dbl(k), 0, 0)); break;
                    case 21: SetLast(s.FitPoints, v => new Vector3(v.X, Dbl(k), v.Z)); break;
                    case 31: SetLast(s.FitPoints, v => new Vector3(v.X, v.Y, Dbl(k))); break;
                }
            }
            for (int k = 0; k < weights.Count && k < s.ControlPoints.Count; k++)
                s.ControlPoints[k].Weigth = weights[k];
            s.Knots = knots.ToArray();
            if (Has(start, end, 12)) s.StartTangent = Point3(start, end, 12);
            if (Has(start, end, 13)) s.EndTangent = Point3(start, end, 13);
            return s;
        }

        private static void SetLast(List<Vector3> list, Func<Vector3, Vector3> change)
        {
            if (list.Count > 0) list[list.Count - 1] = change(list[list.Count - 1]);
        }

        private Text ReadText(int start, int end)
        {
            return new Text
            {
                Value = StrOf(start, end, 1, ""),
                Position = Point3(start, end, 10),
                Height = Num(start, end, 40, 0),
                Rotation = Num(start, end, 50, 0),
            };
        }

        private MText ReadMText(int start, int end)
        {
            StringBuilder value = new StringBuilder();
            for (int k = start; k < end; k++)
                if (pairs[k].Code == 3) value.Append(Str(k));
            value.Append(StrOf(start, end, 1, ""));
            // The direction vector (11/21/31) wins over the rotation angle (50, degrees).
            double rotation;
            if (Has(start, end, 11))
            {
                Vector3 dir = Point3(start, end, 11);
                rotation = Degrees(Math.Atan2(dir.Y, dir.X));
            }
            else
            {
                rotation = Num(start, end, 50, 0);
            }
            int attach = (int)Num(start, end, 71, 1);
            return new MText
            {
                Value = value.ToString(),
                Position = Point3(start, end, 10),
                Height = Num(start, end, 40, 0),
                Rotation = rotation,
                AttachmentPoint = attach >= 1 && attach <= 9 ? (MTextAttachmentPoint)attach : MTextAttachmentPoint.TopLeft,
            };
        }

        private Insert ReadInsert(int start, int end, out int next)
        {
            Insert ins = new Insert
            {
                Block = GetBlock(StrOf(start, end, 2, "")),
                Position = Point3(start, end, 10),
                Scale = new Vector3(Num(start, end, 41, 1), Num(start, end, 42, 1), Num(start, end, 43, 1)),
                Rotation = Num(start, end, 50, 0),
            };
            int i = end;
            if ((int)Num(start, end, 66, 0) == 1)
            {
                while (IsZero(i, "ATTRIB")) i = NextZero(i);
                if (IsZero(i, "SEQEND")) i = NextZero(i);
            }
            next = i;
            return ins;
        }

        private Dimension ReadDimension(int start, int end)
        {
            // Only the block name is kept here. netDxf also reads the dimension's type, definition
            // points and style.
            return new Dimension { Block = GetBlock(StrOf(start, end, 2, "")) };
        }

        // ---- values --------------------------------------------------------------------------

        private static double Degrees(double radians)
        {
            double d = radians * 180.0 / Math.PI;
            if (d < 0) d += 360.0;
            return d;
        }

        private double Dbl(int k)
        {
            return double.Parse(pairs[k].Value.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture);
        }

        private int Int(int k)
        {
            return (int)Math.Round(Dbl(k));
        }

        /// <summary>A string value, with \U+XXXX escapes turned into their characters.</summary>
        private string Str(int k)
        {
            string s = pairs[k].Value;
            if (s.IndexOf("\\U+", StringComparison.OrdinalIgnoreCase) < 0) return s;
            return Regex.Replace(s, @"\\[Uu]\+([0-9A-Fa-f]{4})", m => ((char)Convert.ToInt32(m.Groups[1].Value, 16)).ToString());
        }

        private int Find(int start, int end, int code)
        {
            for (int k = start; k < end; k++)
                if (pairs[k].Code == code) return k;
            return -1;
        }

        private bool Has(int start, int end, int code)
        {
            return Find(start, end, code) >= 0;
        }

        private double Num(int start, int end, int code, double missing)
        {
            int k = Find(start, end, code);
            return k < 0 ? missing : Dbl(k);
        }

        private string StrOf(int start, int end, int code, string missing)
        {
            int k = Find(start, end, code);
            return k < 0 ? missing : Str(k);
        }

        /// <summary>The point given by codes c, c+10, c+20 (X, Y, Z).</summary>
        private Vector3 Point3(int start, int end, int code)
        {
            return new Vector3(Num(start, end, code, 0), Num(start, end, code + 10, 0), Num(start, end, code + 20, 0));
        }

        private Vector3 Normal(int start, int end)
        {
            return new Vector3(Num(start, end, 210, 0), Num(start, end, 220, 0), Num(start, end, 230, 1));
        }
    }
}
