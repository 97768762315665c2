// Stand-in for the Visual Basic Power Packs shapes (Microsoft.VisualBasic.PowerPacks.Vs):
// ShapeContainer, ShapeCollection, Shape, LineShape, RectangleShape, OvalShape and their enums.
// Written from the members the forms call; the shapes draw themselves on their container.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks
{
    /// <summary>Pattern used to fill a rectangle or oval (order of the VB6 FillStyle values).</summary>
    public enum FillStyle
    {
        Solid = 0,
        Transparent = 1,
        Horizontal = 2,
        Vertical = 3,
        ForwardDiagonal = 4,
        BackwardDiagonal = 5,
        Cross = 6,
        DiagonalCross = 7,
    }

    /// <summary>Whether the background of a rectangle or oval is painted with BackColor.</summary>
    public enum BackStyle
    {
        Transparent = 0,
        Opaque = 1,
    }

    /// <summary>A control that hosts shapes and paints them in the order they were added.</summary>
    public class ShapeContainer : Control
    {
        private readonly ShapeCollection shapes;

        public ShapeContainer()
        {
            shapes = new ShapeCollection(this);
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.UserPaint |
                     ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
            BackColor = Color.Transparent;
        }

        public ShapeCollection Shapes
        {
            get { return shapes; }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (Shape shape in shapes)
            {
                if (shape.Visible)
                {
                    GraphicsState state = e.Graphics.Save();
                    shape.PaintOn(e);
                    e.Graphics.Restore(state);
                }
            }
        }
    }

    /// <summary>The shapes of one ShapeContainer.</summary>
    public class ShapeCollection : IEnumerable, IDisposable
    {
        private readonly List<Shape> items = new List<Shape>();
        private readonly ShapeContainer owner;

        internal ShapeCollection(ShapeContainer owner)
        {
            this.owner = owner;
        }

        public int Count
        {
            get { return items.Count; }
        }

        public Shape this[int index]
        {
            get { return items[index]; }
        }

        /// <summary>
        /// In this stub Add is internal, so callers can only add shapes through AddRange; in the
        /// Visual Basic Power Packs, ShapeCollection.Add is public.
        /// </summary>
        internal void Add(Shape value)
        {
            if (value.Parent != null && value.Parent != owner)
                value.Parent.Shapes.Remove(value);
            if (!items.Contains(value))
                items.Add(value);
            value.Parent = owner;
            owner.Invalidate();
        }

        public void AddRange(Shape[] shapes)
        {
            foreach (Shape s in shapes)
                Add(s);
        }

        /// <summary>
        /// Remove is internal in this stub, whereas the Power Packs ShapeCollection.Remove is
        /// public. Here a shape leaves a collection only when it is added to another container or
        /// disposed.
        /// </summary>
        internal void Remove(Shape value)
        {
            if (items.Remove(value))
            {
                value.Parent = null;
                owner.Invalidate();
            }
        }

        public IEnumerator GetEnumerator()
        {
            return items.ToArray().GetEnumerator();
        }

        /// <summary>Disposes every shape still in the collection and empties it.</summary>
        public void Dispose()
        {
            foreach (Shape s in items.ToArray())
                s.Dispose();
            items.Clear();
        }
    }

    /// <summary>Base of all shapes: border settings, visibility and the link to the container.</summary>
    public abstract class Shape : Component
    {
        private Color borderColor = SystemColors.WindowText;
        private int borderWidth = 1;
        private DashStyle borderStyle = DashStyle.Solid;
        private bool visible = true;
        private bool enabled = true;

        public string Name { get; set; } = "";

        public ShapeContainer Parent { get; internal set; }

        public Color BorderColor
        {
            get { return borderColor; }
            set { borderColor = value; Invalidate(); }
        }

        public int BorderWidth
        {
            get { return borderWidth; }
            set { borderWidth = value; Invalidate(); }
        }

        public DashStyle BorderStyle
        {
            get { return borderStyle; }
            set { borderStyle = value; Invalidate(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Invalidate(); }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; Invalidate(); }
        }

        /// <summary>Asks the container to repaint.</summary>
        internal void Invalidate()
        {
            if (Parent != null && !Parent.IsDisposed)
                Parent.Invalidate();
        }

        internal void PaintOn(PaintEventArgs e)
        {
            OnPaint(e);
        }

        /// <summary>Draws the shape on its container's surface.</summary>
        protected virtual void OnPaint(PaintEventArgs e)
        {
        }

        protected Pen CreateBorderPen()
        {
            Pen pen = new Pen(borderColor, Math.Max(1, borderWidth));
            pen.DashStyle = borderStyle;
            return pen;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && Parent != null)
                Parent.Shapes.Remove(this);
            base.Dispose(disposing);
        }
    }

    /// <summary>A straight line between (X1, Y1) and (X2, Y2) in container coordinates.</summary>
    public class LineShape : Shape
    {
        private int x1, y1, x2, y2;

        public int X1 { get { return x1; } set { x1 = value; Invalidate(); } }
        public int Y1 { get { return y1; } set { y1 = value; Invalidate(); } }
        public int X2 { get { return x2; } set { x2 = value; Invalidate(); } }
        public int Y2 { get { return y2; } set { y2 = value; Invalidate(); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (Pen pen = CreateBorderPen())
                e.Graphics.DrawLine(pen, x1, y1, x2, y2);
        }
    }

    /// <summary>Rectangle or oval with a bounding box, background and fill pattern.</summary>
    public abstract class SimpleShape : Shape
    {
        private Rectangle bounds = new Rectangle(0, 0, 75, 23);
        private Color backColor = SystemColors.Control;
        private Color fillColor = Color.Black;
        private FillStyle fillStyle = FillStyle.Transparent;
        private BackStyle backStyle = BackStyle.Transparent;

        public Color BackColor { get { return backColor; } set { backColor = value; Invalidate(); } }
        public Color FillColor { get { return fillColor; } set { fillColor = value; Invalidate(); } }
        public FillStyle FillStyle { get { return fillStyle; } set { fillStyle = value; Invalidate(); } }
        public BackStyle BackStyle { get { return backStyle; } set { backStyle = value; Invalidate(); } }

        public Point Location
        {
            get { return bounds.Location; }
            set { bounds.Location = value; Invalidate(); }
        }

        public Size Size
        {
            get { return bounds.Size; }
            set { bounds.Size = value; Invalidate(); }
        }

        public int Left { get { return bounds.X; } set { bounds.X = value; Invalidate(); } }
        public int Top { get { return bounds.Y; } set { bounds.Y = value; Invalidate(); } }
        public int Width { get { return bounds.Width; } set { bounds.Width = value; Invalidate(); } }
        public int Height { get { return bounds.Height; } set { bounds.Height = value; Invalidate(); } }

        public void SetBounds(int x, int y, int width, int height)
        {
            bounds = new Rectangle(x, y, width, height);
            Invalidate();
        }

        /// <summary>Adds the outline of the shape inside rect to a path.</summary>
        protected abstract void AddOutline(GraphicsPath path, Rectangle rect);

        protected override void OnPaint(PaintEventArgs e)
        {
            Rectangle rect = new Rectangle(bounds.X, bounds.Y, Math.Max(0, bounds.Width - 1), Math.Max(0, bounds.Height - 1));
            using (GraphicsPath path = new GraphicsPath())
            {
                AddOutline(path, rect);
                if (backStyle == BackStyle.Opaque)
                    using (Brush b = new SolidBrush(backColor))
                        e.Graphics.FillPath(b, path);
                using (Brush fill = CreateFillBrush())
                    if (fill != null)
                        e.Graphics.FillPath(fill, path);
                using (Pen pen = CreateBorderPen())
                    e.Graphics.DrawPath(pen, path);
            }
        }

        // Values outside the enum (the designers write CType(-1, FillStyle) for filled markers)
        // are painted solid.
        private Brush CreateFillBrush()
        {
            switch (fillStyle)
            {
                case FillStyle.Transparent: return null;
                case FillStyle.Horizontal: return new HatchBrush(HatchStyle.Horizontal, fillColor, Color.Transparent);
                case FillStyle.Vertical: return new HatchBrush(HatchStyle.Vertical, fillColor, Color.Transparent);
                case FillStyle.ForwardDiagonal: return new HatchBrush(HatchStyle.ForwardDiagonal, fillColor, Color.Transparent);
                case FillStyle.BackwardDiagonal: return new HatchBrush(HatchStyle.BackwardDiagonal, fillColor, Color.Transparent);
                case FillStyle.Cross: return new HatchBrush(HatchStyle.Cross, fillColor, Color.Transparent);
                case FillStyle.DiagonalCross: return new HatchBrush(HatchStyle.DiagonalCross, fillColor, Color.Transparent);
                default: return new SolidBrush(fillColor);
            }
        }
    }

    public class RectangleShape : SimpleShape
    {
        protected override void AddOutline(GraphicsPath path, Rectangle rect)
        {
            path.AddRectangle(rect);
        }
    }

    public class OvalShape : SimpleShape
    {
        protected override void AddOutline(GraphicsPath path, Rectangle rect)
        {
            path.AddEllipse(rect);
        }
    }
}

namespace Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
{
    /// <summary>VB6-style printer object; the program only creates it.</summary>
    public class Printer
    {
    }
}
