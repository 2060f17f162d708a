// Stand-in for TD.SandDock (a commercial docking library no registry serves): plain docking on WinForms
// controls with the members MideRo calls. A DockContainer docks to a side of its manager's
// DockSystemContainer and stacks its open tool windows (DockableWindow) under a caption each; tabbed
// documents (TabbedDocument) sit as pages of one TabControl that fills the DockSystemContainer.
// GetLayout/SetLayout keep a simple string: per tool window its Guid, whether it is open, its side
// and whether it is collapsed. Renderers, borders and docking rules are held only.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace TD.SandDock.Rendering
{
    public enum BorderStyle { None, Flat, RaisedThin, RaisedThick, Flat3D }
    public class RendererBase { }
    public class Office2003Renderer : RendererBase { }
    public class Office2007Renderer : RendererBase { }
}

namespace TD.SandDock
{
    public enum ContainerDockLocation { Left, Right, Top, Bottom, Center }
    public enum DockSide { Top, Bottom, Left, Right }
    public enum WindowOpenMethod { OnScreen, OnScreenSelect, OnScreenActivate, OnScreenActivateFocus }

    public class DockingRules
    {
        public bool AllowDockBottom { get; set; } = true;
        public bool AllowDockLeft { get; set; } = true;
        public bool AllowDockRight { get; set; } = true;
        public bool AllowDockTop { get; set; } = true;
        public bool AllowFloat { get; set; } = true;
        public bool AllowTab { get; set; } = true;
    }

    public abstract class LayoutSystemBase { }
    public class SplitLayoutSystem : LayoutSystemBase
    {
        /// <summary>
        /// The arguments are dropped here, as in ControlLayoutSystem below; in SandDock these build
        /// a container's split and tab layout, so a designed arrangement has no effect and Arrange
        /// stacks the windows instead.
        /// </summary>
        public SplitLayoutSystem(SizeF workingSize, Orientation orientation, LayoutSystemBase[] children) { }
    }
    public class ControlLayoutSystem : LayoutSystemBase
    {
        public ControlLayoutSystem(SizeF workingSize, DockControl[] controls, DockControl selectedControl) { }
    }

    public class DockControlMetaData
    {
        public ContainerDockLocation LastFixedDockSide { get; set; } = ContainerDockLocation.Left;
    }

    public class DockControlClosingEventArgs : CancelEventArgs
    {
        public DockControlClosingEventArgs(DockControl dockControl) { DockControl = dockControl; }
        public DockControl DockControl { get; }
    }

    /// <summary>Docks to one side of its manager's DockSystemContainer and stacks its open windows.</summary>
    public class DockContainer : Panel
    {
        SandDockManager manager;
        public DockContainer() { Width = 250; }
        public int ContentSize { get => Dock == DockStyle.Top || Dock == DockStyle.Bottom ? Height : Width; set { if (Dock == DockStyle.Top || Dock == DockStyle.Bottom) Height = value; else Width = value; } }
        public LayoutSystemBase LayoutSystem { get; set; }
        public SandDockManager Manager
        {
            get => manager;
            set { manager = value; manager?.Register(this); }
        }
        internal ContainerDockLocation DockLocation => Dock == DockStyle.Right ? ContainerDockLocation.Right : Dock == DockStyle.Top ? ContainerDockLocation.Top : Dock == DockStyle.Bottom ? ContainerDockLocation.Bottom : ContainerDockLocation.Left;
        internal IEnumerable<DockControl> Windows => Controls.OfType<DockControl>();

        /// <summary>Shares the height among the open windows, in the order they were added.</summary>
        internal void Arrange()
        {
            // Open windows are stacked top to bottom in equal shares, at least 40 pixels each,
            // whatever side the container docks to, with none of the splitters, tab strips or
            // floating windows SandDock gives.
            var open = Windows.Where(w => w.IsOpen).OrderBy(w => Controls.GetChildIndex(w)).ToList();
            Visible = open.Count > 0;
            if (open.Count == 0) return;
            int height = Math.Max(ClientSize.Height / open.Count, 40), y = 0;
            foreach (var w in open) { w.Dock = DockStyle.None; w.SetBounds(0, y, ClientSize.Width, height); w.Anchor = AnchorStyles.Left | AnchorStyles.Right | AnchorStyles.Top; y += height; }
            open[open.Count - 1].Height = Math.Max(ClientSize.Height - open[open.Count - 1].Top, 40);
        }

        protected override void OnResize(EventArgs eventargs) { base.OnResize(eventargs); Arrange(); }
        protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); Arrange(); }
    }

    /// <summary>A window the manager shows: its own controls are its content, under a caption with its Text.</summary>
    public class DockControl : UserControl
    {
        const int CaptionHeight = 18;
        bool open = true;
        public DockControl() { Padding = new Padding(0, ShowsCaption ? CaptionHeight : 0, 0, 0); }

        protected virtual bool ShowsCaption => true;
        public Guid Guid { get; set; } = Guid.NewGuid();
        public string TabText { get => Text; set => Text = value; }
        /// <summary>
        /// TabImage, DockingRules, FloatingSize and PersistState are held only: no tab shows an
        /// image and no window can float.
        /// </summary>
        public Image TabImage { get; set; }
        public DockingRules DockingRules { get; set; } = new DockingRules();
        public Size FloatingSize { get; set; }
        public bool PersistState { get; set; }
        /// <summary>
        /// Collapsed is only stored and written to the layout; a collapsed window stays shown in
        /// full, where SandDock hides it to the container edge.
        /// </summary>
        public bool Collapsed { get; set; }
        public DockControlMetaData MetaData { get; } = new DockControlMetaData();
        public virtual SandDockManager Manager => (Parent as DockContainer)?.Manager;
        public bool IsOpen => open;

        public event EventHandler<DockControlClosingEventArgs> Closing;

        protected bool CloseAllowed()
        {
            var e = new DockControlClosingEventArgs(this);
            Closing?.Invoke(this, e);
            return !e.Cancel;
        }

        public virtual void Close()
        {
            if (!open || !CloseAllowed()) return;
            open = false;
            Visible = false;
            (Parent as DockContainer)?.Arrange();
        }

        internal void Show(bool value)
        {
            open = value;
            Visible = value;
            (Parent as DockContainer)?.Arrange();
        }

        /// <summary>Opens the window docked to the given side of its manager's container.</summary>
        public void OpenDocked(ContainerDockLocation location)
        {
            var manager = Manager;
            var container = manager?.ContainerAt(location, Parent as DockContainer);
            if (container != null && container != Parent) container.Controls.Add(this);
            MetaData.LastFixedDockSide = location;
            Show(true);
        }

        public void Open(ContainerDockLocation location) => OpenDocked(location);

        public void Open()
        {
            Show(true);
            Activate();
        }

        /// <summary>Opens the window in the same container as another one, before or after it.</summary>
        public void OpenBeside(DockControl other, DockSide side)
        {
            if (other.Parent is DockContainer container)
            {
                if (Parent != container) container.Controls.Add(this);
                int at = container.Controls.GetChildIndex(other);
                container.Controls.SetChildIndex(this, side == DockSide.Top || side == DockSide.Left ? at : at + 1);
                MetaData.LastFixedDockSide = container.DockLocation;
            }
            Show(true);
        }

        public virtual void Activate()
        {
            Manager?.Used(this);
            Focus();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!ShowsCaption) return;
            var caption = new Rectangle(0, 0, Width, CaptionHeight);
            using (var back = new SolidBrush(SystemColors.ActiveCaption)) e.Graphics.FillRectangle(back, caption);
            TextRenderer.DrawText(e.Graphics, Text, Font, caption, SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
        }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }
    }

    public class DockableWindow : DockControl { }

    /// <summary>A document shown as a tab page of its manager's tab control; a form given to it is shown inside it.</summary>
    public class TabbedDocument : DockControl
    {
        readonly SandDockManager manager;

        public TabbedDocument(SandDockManager manager, Control control, string text)
        {
            this.manager = manager;
            Text = text;
            if (control is Form form) { form.TopLevel = false; form.FormBorderStyle = FormBorderStyle.None; }
            control.Dock = DockStyle.Fill;
            Controls.Add(control);
            control.Visible = true;
        }

        protected override bool ShowsCaption => false;
        public override SandDockManager Manager => manager;
        internal TabPage Page { get; set; }

        /// <summary>
        /// Every method but OnScreen selects the tab, and none moves the keyboard focus, which
        /// OnScreenActivateFocus does in SandDock.
        /// </summary>
        public void OpenDocument(WindowOpenMethod method) => manager.OpenDocument(this, null, method != WindowOpenMethod.OnScreen);
        public void OpenWith(DockControl other) => manager.OpenDocument(this, other as TabbedDocument, true);

        /// <summary>Closing a document removes its tab and disposes it.</summary>
        public override void Close()
        {
            if (!CloseAllowed()) return;
            manager.RemoveDocument(this);
            Dispose();
        }

        public override void Activate()
        {
            manager.Select(this);
            base.Activate();
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (Page != null) Page.Text = Text;
        }
    }

    public class SandDockManager : Component
    {
        readonly List<DockContainer> containers = new List<DockContainer>();
        readonly List<TabbedDocument> documents = new List<TabbedDocument>();
        readonly List<DockControl> recentlyUsed = new List<DockControl>();
        TabControl tabs;

        public SandDockManager() { }
        public SandDockManager(IContainer container) { container?.Add(this); }

        public Control DockSystemContainer { get; set; }
        public Form OwnerForm { get; set; }
        /// <summary>
        /// Renderer, BorderStyle and IntegralClose change nothing here: windows get only the plain
        /// caption DockControl paints, with no close buttons.
        /// </summary>
        public Rendering.RendererBase Renderer { get; set; }
        public Rendering.BorderStyle BorderStyle { get; set; }
        public bool IntegralClose { get; set; }
        public bool SerializeTabbedDocuments { get; set; }

        public event EventHandler ActiveTabbedDocumentChanged;

        public TabbedDocument ActiveTabbedDocument => tabs?.SelectedTab?.Controls.OfType<TabbedDocument>().FirstOrDefault();

        /// <summary>Every window of this manager that is open: its tool windows and its documents.</summary>
        public DockControl[] GetDockControls() =>
            containers.SelectMany(c => c.Windows).Where(w => w.IsOpen).Concat(documents).ToArray();

        public DockControl FindMostRecentlyUsedWindow()
        {
            var open = GetDockControls();
            return recentlyUsed.LastOrDefault(w => open.Contains(w)) ?? open.FirstOrDefault();
        }

        internal void Register(DockContainer container) { if (!containers.Contains(container)) containers.Add(container); }
        internal void Used(DockControl control) { recentlyUsed.Remove(control); recentlyUsed.Add(control); }

        /// <summary>The container docked at a side, made when there is none yet.</summary>
        internal DockContainer ContainerAt(ContainerDockLocation location, DockContainer current)
        {
            var dock = location == ContainerDockLocation.Right ? DockStyle.Right : location == ContainerDockLocation.Top ? DockStyle.Top : location == ContainerDockLocation.Bottom ? DockStyle.Bottom : DockStyle.Left;
            var found = containers.FirstOrDefault(c => c.Dock == dock && !c.IsDisposed);
            if (found != null || DockSystemContainer == null) return found ?? current;
            var made = new DockContainer { Dock = dock, Width = current?.Width ?? 250, Height = current?.Height ?? 200 };
            DockSystemContainer.Controls.Add(made);
            made.SendToBack();
            made.Manager = this;
            return made;
        }

        internal void OpenDocument(TabbedDocument document, TabbedDocument beside, bool activate)
        {
            if (tabs == null)
            {
                tabs = new TabControl { Dock = DockStyle.Fill };
                tabs.SelectedIndexChanged += (s, e) => { var d = ActiveTabbedDocument; if (d != null) Used(d); ActiveTabbedDocumentChanged?.Invoke(this, EventArgs.Empty); };
                DockSystemContainer?.Controls.Add(tabs);
                tabs.BringToFront();
            }
            if (document.Page == null)
            {
                document.Page = new TabPage(document.Text);
                document.Dock = DockStyle.Fill;
                document.Page.Controls.Add(document);
                int at = beside?.Page != null ? tabs.TabPages.IndexOf(beside.Page) + 1 : tabs.TabPages.Count;
                tabs.TabPages.Insert(at, document.Page);
                documents.Add(document);
                if (tabs.TabPages.Count == 1) ActiveTabbedDocumentChanged?.Invoke(this, EventArgs.Empty);
            }
            if (activate) Select(document);
        }

        internal void Select(TabbedDocument document)
        {
            if (tabs != null && document.Page != null && tabs.SelectedTab != document.Page) tabs.SelectedTab = document.Page;
            Used(document);
        }

        internal void RemoveDocument(TabbedDocument document)
        {
            documents.Remove(document);
            recentlyUsed.Remove(document);
            if (document.Page == null) return;
            bool wasActive = tabs.SelectedTab == document.Page;
            tabs.TabPages.Remove(document.Page);
            document.Page.Dispose();
            document.Page = null;
            if (wasActive || tabs.TabPages.Count == 0) ActiveTabbedDocumentChanged?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>"guid,open,side,collapsed" per tool window, joined by ';'.</summary>
        public string GetLayout() =>
            string.Join(";", containers.SelectMany(c => c.Windows).Select(w =>
                w.Guid + "," + (w.IsOpen ? 1 : 0) + "," + ((DockContainer)w.Parent).DockLocation + "," + (w.Collapsed ? 1 : 0)));

        /// <summary>
        /// Reads only the stub's own string from GetLayout, not SandDock's XML layout; a part that
        /// is not four comma-separated fields with a known Guid and side is skipped, and documents
        /// are not restored whatever SerializeTabbedDocuments says.
        /// </summary>
        public void SetLayout(string layout)
        {
            var windows = containers.SelectMany(c => c.Windows).ToList();
            foreach (var part in (layout ?? "").Split(';'))
            {
                var f = part.Trim().Split(',');
                if (f.Length != 4 || !Guid.TryParse(f[0], out var guid)) continue;
                var window = windows.FirstOrDefault(w => w.Guid == guid);
                if (window == null || !Enum.TryParse(f[2], out ContainerDockLocation side)) continue;
                if (f[1] == "1") window.OpenDocked(side); else { window.MetaData.LastFixedDockSide = side; window.Show(false); }
                window.Collapsed = f[3] == "1";
            }
        }
    }
}
