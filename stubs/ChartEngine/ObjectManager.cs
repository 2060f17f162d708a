// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the drawings of a
// chart. ObjectManager keeps the drawings (Objects) and the selected one, gives each drawing its manager and
// area when it is added, paints them over the chart, selects the drawing clicked on (AfterSelect) and makes a
// new drawing of ObjectType by mouse: pressing places its first point (AfterCreateStart), each release or
// click somewhere else the next, until its InitNum points stand (AfterCreateFinished). Drawings are written
// to and read from XML by their public properties (pens, brushes and fonts nested); Copy and Paste go through
// the same XML. ObjectInit names a drawing type and the init method that sets it up; of the engine's own
// drawings only the vertical and horizontal line have theirs, the others are made plain.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml;
using RalreVel.TickerForm;

namespace RalreVel.TickerDrawing
{
    public partial class ObjectInit
    {
        public ObjectInit(string name, Type baseType, string initMethod)
        {
            Name = name;
            BaseType = baseType;
            InitMethod = initMethod;
        }

        public ObjectInit(Type baseType, string initMethod)
            : this(baseType.Name, baseType, initMethod) { }

        public ObjectInit(string name, Type baseType, string initMethod, string group, string icon)
            : this(name, baseType, initMethod) { }

        public ObjectInit(string name, Type baseType, string initMethod, string group, string icon, int order)
            : this(name, baseType, initMethod) { }

        public string Name { get; private set; }
        public Type BaseType { get; private set; }
        /// <summary>Name of the public method without parameters that sets a new drawing up; may be empty.</summary>
        public string InitMethod { get; private set; }
    }

    /// <summary>The drawings of a manager; a drawing added or inserted gets the manager and an area.</summary>
    public class ObjectCollection : Collection<BaseObject>
    {
        readonly ObjectManager manager;

        internal ObjectCollection(ObjectManager manager)
        {
            this.manager = manager;
        }

        protected override void InsertItem(int index, BaseObject item)
        {
            manager.Adopt(item);
            base.InsertItem(index, item);
        }

        protected override void SetItem(int index, BaseObject item)
        {
            manager.Adopt(item);
            base.SetItem(index, item);
        }
    }

    public partial class ObjectManager
    {
        public delegate void AfterCreateStartEventHandler(object sender, BaseObject obj);
        public delegate void AfterCreateFinishedEventHandler(object sender, BaseObject obj);
        public delegate void AfterSelectEventHandler(object sender, BaseObject obj);

        public event AfterCreateStartEventHandler AfterCreateStart;
        public event AfterCreateFinishedEventHandler AfterCreateFinished;
        public event AfterSelectEventHandler AfterSelect;

        /// <summary>What Copy took, as XML.</summary>
        static string copied;
        readonly ChartWinControl control;
        ObjectInit objectType;
        BaseObject creating;
        int placed;
        /// <summary>Where the last point was placed, in pixels.</summary>
        Point placedAt;

        /// <summary>The first manager made for a control paints its drawings and takes the mouse; others only hold theirs.</summary>
        public ObjectManager(ChartWinControl chart)
        {
            control = chart;
            Canvas = chart.Chart.Canvas;
            Objects = new ObjectCollection(this);
            if (chart.ObjectManager != null)
                return;
            chart.ObjectManager = this;
            chart.MouseDown += OnMouseDown;
            chart.MouseMove += OnMouseMove;
            chart.MouseUp += OnMouseUp;
        }

        public ChartCanvas Canvas { get; private set; }
        public ObjectCollection Objects { get; private set; }
        public BaseObject SelectedObject { get; set; }
        /// <summary>Held: whether drawings are locked, the snap radius in pixels.</summary>
        public bool LockDraw { get; set; }
        public int SnapRadius { get; set; }
        /// <summary>The cursor shown while a drawing is being made.</summary>
        public Cursor onDrawingCursor { get; set; }

        /// <summary>The kind of drawing the next press on the chart makes; null when none is pending.</summary>
        public ObjectInit ObjectType
        {
            get { return objectType; }
            set
            {
                objectType = value;
                if (value != null && onDrawingCursor != null)
                    control.Cursor = onDrawingCursor;
            }
        }

        /// <summary>The topmost drawing at that pixel, or null.</summary>
        public BaseObject GetObjectAt(int x, int y)
        {
            return Objects.Reverse().FirstOrDefault(o => o.InObject(x, y));
        }

        public void AddObject(BaseObject o)
        {
            Objects.Add(o);
        }

        public void Clear()
        {
            Objects.Clear();
            SelectedObject = null;
        }

        /// <summary>The drawing goes on the area named by its AreaName, else on the main area.</summary>
        internal void Adopt(BaseObject o)
        {
            o.Manager = this;
            if (o.Area == null)
                o.Area = Canvas.Chart.Areas.FirstOrDefault(a => a.Name == o.AreaName) ?? Canvas.Chart.MainArea;
            if (o.Area != null)
                o.AreaName = o.Area.Name;
        }

        /// <summary>Paints a copy of the list, as drawings replace or remove themselves while they draw.</summary>
        internal void Paint(Graphics g)
        {
            foreach (BaseObject o in Objects.ToArray())
            {
                if (o.Area == null)
                    Adopt(o);
                if (o.Area == null)
                    continue;
                var state = g.Save();
                g.SetClip(o.Area.Rect);
                o.Draw(g);
                if (o == SelectedObject)
                    o.DrawHandles(g);
                g.Restore(state);
            }
        }

        /// <summary>The chart point under the pointer: the bar's date and the area's value at that height.</summary>
        ObjectPoint PointAt(FormulaArea area, Point p)
        {
            double[] dates = Canvas.Chart.DataProvider["DATE"];
            int bar = Canvas.Chart.GetHitInfo(p.X, p.Y).CursorPos;
            return new ObjectPoint(dates.Length == 0 ? 0 : dates[bar], area.AxisY.GetValueFromY(p.Y));
        }

        void OnMouseDown(object sender, MouseEventArgs e)
        {
            if (creating != null)
                return;
            if (ObjectType != null && e.Button == MouseButtons.Left && Canvas.Chart.DataProvider != null)
            {
                StartCreating(e.Location);
                return;
            }
            SelectedObject = GetObjectAt(e.X, e.Y);
            if (SelectedObject != null && AfterSelect != null)
                AfterSelect(this, SelectedObject);
            control.Invalidate();
        }

        void StartCreating(Point p)
        {
            FormulaArea area = Canvas.Chart.GetHitInfo(p.X, p.Y).Area ?? Canvas.Chart.MainArea;
            var o = (BaseObject)Activator.CreateInstance(ObjectType.BaseType);
            MethodInfo init = string.IsNullOrEmpty(ObjectType.InitMethod) ? null : ObjectType.BaseType.GetMethod(ObjectType.InitMethod, Type.EmptyTypes);
            if (init != null)
                init.Invoke(o, null);
            o.ObjectType = ObjectType;
            o.Area = area;
            o.ControlPoints = Enumerable.Repeat(PointAt(area, p), o.ControlPointNum).ToArray();
            Objects.Add(o);
            creating = o;
            placed = 1;
            placedAt = p;
            if (AfterCreateStart != null)
                AfterCreateStart(this, o);
            if (o.InitNum <= 1)
                FinishCreating();
        }

        void OnMouseMove(object sender, MouseEventArgs e)
        {
            if (creating == null)
                return;
            for (int i = placed; i < creating.ControlPoints.Length; i++)
                creating.ControlPoints[i] = PointAt(creating.Area, e.Location);
            control.Invalidate();
        }

        /// <summary>A release away from the last point placed places the next one.</summary>
        void OnMouseUp(object sender, MouseEventArgs e)
        {
            if (creating == null)
                return;
            OnMouseMove(sender, e);
            if (Math.Abs(placedAt.X - e.X) + Math.Abs(placedAt.Y - e.Y) > 3)
            {
                placed++;
                placedAt = e.Location;
            }
            if (placed >= Math.Min(creating.InitNum, creating.ControlPoints.Length))
                FinishCreating();
        }

        void FinishCreating()
        {
            BaseObject o = creating;
            creating = null;
            ObjectType = null;
            control.Designing = false;
            SelectedObject = o;
            control.Invalidate();
            if (AfterCreateFinished != null)
                AfterCreateFinished(this, o);
        }

        /// <summary>Takes the selected drawing for Paste.</summary>
        public void Copy()
        {
            if (SelectedObject == null)
                return;
            var text = new StringWriter();
            using (XmlWriter w = XmlWriter.Create(text))
                DrawingXml.Write(w, new[] { SelectedObject });
            copied = text.ToString();
        }

        /// <summary>Adds a copy of what Copy took at the end of Objects.</summary>
        public void Paste()
        {
            if (copied != null)
                ReadXml(new StringReader(copied), true);
        }

        public void WriteXml(TextWriter writer)
        {
            using (XmlWriter w = XmlWriter.Create(writer))
                DrawingXml.Write(w, Objects);
        }

        /// <summary>Adds the drawings written by WriteXml; without append the present ones go first.</summary>
        public void ReadXml(TextReader reader, bool append)
        {
            if (!append)
                Clear();
            var doc = new XmlDocument();
            doc.Load(reader);
            foreach (XmlElement e in doc.DocumentElement.ChildNodes.OfType<XmlElement>())
            {
                var o = DrawingXml.Read(e, null) as BaseObject;
                if (o != null)
                    Objects.Add(o);
            }
        }
    }

    /// <summary>Drawings as XML: one element a drawing, its simple public properties as attributes, its pens,
    /// brushes and fonts (the Mapper types) as child elements.</summary>
    static class DrawingXml
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        static readonly string[] Skipped = { "Manager", "Area", "InMove" };

        internal static void Write(XmlWriter w, IEnumerable<BaseObject> objects)
        {
            w.WriteStartElement("Drawings");
            foreach (BaseObject o in objects)
                WriteObject(w, "Object", o);
            w.WriteEndElement();
        }

        static IEnumerable<PropertyInfo> Properties(Type type)
        {
            return type.GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Where(p => p.CanRead && p.GetSetMethod() != null && p.GetIndexParameters().Length == 0 && !Skipped.Contains(p.Name))
                .GroupBy(p => p.Name).Select(g => g.First());
        }

        static bool Nested(Type type)
        {
            return type.Name.EndsWith("Mapper");
        }

        static void WriteObject(XmlWriter w, string element, object o)
        {
            w.WriteStartElement(element);
            w.WriteAttributeString("Type", o.GetType().FullName);
            var children = new List<KeyValuePair<string, object>>();
            foreach (PropertyInfo p in Properties(o.GetType()))
            {
                object value;
                try { value = p.GetValue(o, null); }
                catch (Exception) { continue; }
                string text = value == null ? null : ToText(value);
                if (text != null)
                    w.WriteAttributeString(p.Name, text);
                else if (value != null && (Nested(p.PropertyType) || (p.PropertyType.IsArray && Nested(p.PropertyType.GetElementType()))))
                    children.Add(new KeyValuePair<string, object>(p.Name, value));
            }
            foreach (var child in children)
            {
                var items = child.Value as Array;
                if (items == null)
                {
                    WriteObject(w, child.Key, child.Value);
                    continue;
                }
                w.WriteStartElement(child.Key);
                foreach (object item in items)
                    WriteObject(w, "Item", item);
                w.WriteEndElement();
            }
            w.WriteEndElement();
        }

        static string Join<T>(IEnumerable<T> items, Func<T, string> text)
        {
            return string.Join(";", items.Select(text));
        }

        static string ToText(object v)
        {
            if (v is string) return (string)v;
            if (v is Color) return ((Color)v).ToArgb().ToString(Inv);
            if (v is Enum) return v.ToString();
            if (v is IConvertible) return Convert.ToString(v, Inv);
            if (v is ObjectPoint[]) return Join((ObjectPoint[])v, p => p.X.ToString("R", Inv) + " " + p.Y.ToString("R", Inv));
            if (v is float[]) return Join((float[])v, f => f.ToString("R", Inv));
            if (v is double[]) return Join((double[])v, f => f.ToString("R", Inv));
            if (v is Font) return new FontConverter().ConvertToInvariantString(v);
            var init = v as ObjectInit;
            if (init != null) return init.Name + "|" + init.BaseType.FullName + "|" + init.InitMethod;
            return null;
        }

        static object FromText(Type type, string s)
        {
            if (type == typeof(string)) return s;
            if (type == typeof(Color)) return Color.FromArgb(int.Parse(s, Inv));
            if (type.IsEnum) return Enum.Parse(type, s);
            if (typeof(IConvertible).IsAssignableFrom(type)) return Convert.ChangeType(s, type, Inv);
            string[] parts = s.Length == 0 ? new string[0] : s.Split(';');
            if (type == typeof(ObjectPoint[]))
                return parts.Select(p => p.Split(' ')).Select(p => new ObjectPoint(double.Parse(p[0], Inv), double.Parse(p[1], Inv))).ToArray();
            if (type == typeof(float[])) return parts.Select(p => float.Parse(p, Inv)).ToArray();
            if (type == typeof(double[])) return parts.Select(p => double.Parse(p, Inv)).ToArray();
            if (type == typeof(Font)) return new FontConverter().ConvertFromInvariantString(s);
            if (type == typeof(ObjectInit))
            {
                string[] init = s.Split('|');
                return new ObjectInit(init[0], FindType(init[1]), init[2]);
            }
            throw new NotSupportedException(type.Name);
        }

        static Type FindType(string name)
        {
            return AppDomain.CurrentDomain.GetAssemblies().Select(a => a.GetType(name)).FirstOrDefault(t => t != null);
        }

        /// <summary>The object an element holds, read into target when given; null for an unknown type.</summary>
        internal static object Read(XmlElement e, object target)
        {
            Type type = FindType(e.GetAttribute("Type"));
            if (type == null)
                return null;
            object o = target != null && target.GetType() == type ? target : Activator.CreateInstance(type);
            foreach (XmlAttribute a in e.Attributes)
            {
                PropertyInfo p = Properties(type).FirstOrDefault(q => q.Name == a.Name);
                if (p != null)
                    try { p.SetValue(o, FromText(p.PropertyType, a.Value), null); }
                    catch (Exception) { }
            }
            foreach (XmlElement child in e.ChildNodes.OfType<XmlElement>())
            {
                PropertyInfo p = Properties(type).FirstOrDefault(q => q.Name == child.Name);
                if (p == null)
                    continue;
                object value;
                if (p.PropertyType.IsArray)
                {
                    object[] items = child.ChildNodes.OfType<XmlElement>().Select(i => Read(i, null)).ToArray();
                    var array = Array.CreateInstance(p.PropertyType.GetElementType(), items.Length);
                    Array.Copy(items, array, items.Length);
                    value = array;
                }
                else
                    value = Read(child, p.GetValue(o, null));
                p.SetValue(o, value, null);
            }
            return o;
        }
    }
}
