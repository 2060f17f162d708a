// Plain stand-in for the maker's chart engine (not in the project; no registry serves it): the drawings of a
// chart. ObjectManager keeps the drawings (Objects) and the selected one, gives each drawing its manager and
// area when it is added, paints them over the chart and selects the drawing clicked on. ObjectInit names a
// drawing type and the init method that sets it up.
using System;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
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
        public ObjectManager(ChartWinControl chart)
        {
            Canvas = chart.Chart.Canvas;
            Objects = new ObjectCollection(this);
            chart.ObjectManager = this;
            chart.MouseDown += OnMouseDown;
        }

        public ChartCanvas Canvas { get; private set; }
        public ObjectCollection Objects { get; private set; }
        public BaseObject SelectedObject { get; set; }

        /// <summary>The topmost drawing at that pixel, or null.</summary>
        public BaseObject GetObjectAt(int x, int y)
        {
            return Objects.Reverse().FirstOrDefault(o => o.InObject(x, y));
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
                var state = g.Save();
                g.SetClip(o.Area.Rect);
                o.Draw(g);
                if (o == SelectedObject)
                    o.DrawHandles(g);
                g.Restore(state);
            }
        }

        void OnMouseDown(object sender, MouseEventArgs e)
        {
            SelectedObject = GetObjectAt(e.X, e.Y);
            Canvas.DesignerControl.Invalidate();
        }
    }
}
