// Stand-in for the DevExpress WinForms suite: DevExpress.XtraBars.Navigation (the accordion control). Only the
// members the project's files call. The accordion is a WinForms TreeView: groups are expandable nodes, items are
// leaves, and selecting an item (when AllowItemSelection is on) raises SelectedElementChanged.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Navigation
{
    /// <summary>
    /// Mirrors accordion elements into a TreeView and rebuilds the whole tree whenever a collection
    /// changes. Adding to the control's own Elements, or to a shown element's Elements, raises
    /// Changed. That rebuilds every node and leaves each element holding its new node, which Text
    /// and Enabled then update in place. A user click or key press first raises ElementClick, which
    /// can cancel the selection. After that, selecting a leaf or an empty group sets
    /// SelectedElement, but only when AllowItemSelection is true.
    /// </summary>
    public enum ElementStyle { Group = 0, Item }

    public class AccordionControlElementCollection : IEnumerable<AccordionControlElement>, IEnumerable
    {
        readonly List<AccordionControlElement> list = new List<AccordionControlElement>();
        internal event EventHandler Changed;
        public int Count => list.Count;
        public AccordionControlElement this[int index] => list[index];
        public void Add(AccordionControlElement element) { list.Add(element); element.Owner = this; Changed?.Invoke(this, EventArgs.Empty); }
        public void AddRange(AccordionControlElement[] elements) { foreach (var e in elements) { list.Add(e); e.Owner = this; } Changed?.Invoke(this, EventArgs.Empty); }
        public void Remove(AccordionControlElement element) { if (list.Remove(element)) Changed?.Invoke(this, EventArgs.Empty); }
        public IEnumerator<AccordionControlElement> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>A group (with child elements) or an item of an accordion.</summary>
    public class AccordionControlElement : Component
    {
        string text = "";
        internal AccordionControlElementCollection Owner;
        internal TreeNode Node;
        public AccordionControlElement() { Elements.Changed += (s, e) => { foreach (var c in Elements) c.OwnerElement = this; Changed(); }; }
        public AccordionControlElement(ElementStyle style) : this() { Style = style; }
        public string Name { get; set; } = "";
        public string Text { get => text; set { text = value ?? ""; if (Node != null) Node.Text = text; } }
        public ElementStyle Style { get; set; }
        public object Tag { get; set; }
        public bool Expanded { get; set; }
        public bool Visible { get; set; } = true;
        bool enabled = true;
        /// <summary>A disabled element is greyed and cannot be selected.</summary>
        public bool Enabled { get => enabled; set { enabled = value; if (Node != null) Node.ForeColor = value ? System.Drawing.Color.Empty : System.Drawing.SystemColors.GrayText; } }
        /// <summary>The group element that holds this one (null for a top-level element).</summary>
        public AccordionControlElement OwnerElement { get; internal set; }
        public AccordionControlElementCollection Elements { get; } = new AccordionControlElementCollection();
        internal event EventHandler ElementsChanged;
        void Changed() => ElementsChanged?.Invoke(this, EventArgs.Empty);
    }

    public class SelectedElementChangedEventArgs : EventArgs
    {
        public SelectedElementChangedEventArgs(AccordionControlElement element) { Element = element; }
        public AccordionControlElement Element { get; }
    }
    public delegate void SelectedElementChangedEventHandler(object sender, SelectedElementChangedEventArgs e);

    /// <summary>Raised when an element is clicked, before it is selected; Handled keeps the selection as it is.</summary>
    public class ElementClickEventArgs : EventArgs
    {
        public ElementClickEventArgs(AccordionControlElement element, MouseButtons button) { Element = element; MouseButton = button; }
        public AccordionControlElement Element { get; }
        public MouseButtons MouseButton { get; }
        public bool Handled { get; set; }
    }
    public delegate void ElementClickEventHandler(object sender, ElementClickEventArgs e);

    public class AccordionControl : Control, ISupportInitialize
    {
        readonly TreeView tree = new TreeView { Dock = DockStyle.Fill, HideSelection = false, FullRowSelect = true, ShowLines = false };
        AccordionControlElement selected;
        int initCount;
        public AccordionControl()
        {
            Controls.Add(tree);
            Elements.Changed += (s, e) => Rebuild();
            tree.BeforeSelect += (s, e) =>
            {
                if (e.Action != TreeViewAction.ByMouse && e.Action != TreeViewAction.ByKeyboard) return;
                var el = e.Node?.Tag as AccordionControlElement;
                if (el == null) return;
                if (!el.Enabled) { e.Cancel = true; return; }
                var a = new ElementClickEventArgs(el, e.Action == TreeViewAction.ByMouse ? MouseButtons.Left : MouseButtons.None);
                ElementClick?.Invoke(this, a);
                if (a.Handled) e.Cancel = true;
            };
            tree.AfterSelect += (s, e) =>
            {
                var el = e.Node?.Tag as AccordionControlElement;
                if (el == null || (el.Style == ElementStyle.Group && el.Elements.Count > 0)) return;
                if (AllowItemSelection) SelectedElement = el;
            };
        }
        void ISupportInitialize.BeginInit() => initCount++;
        void ISupportInitialize.EndInit() { if (initCount > 0) initCount--; Rebuild(); }
        public AccordionControlElementCollection Elements { get; } = new AccordionControlElementCollection();
        public bool AllowItemSelection { get; set; }
        public XtraEditors.IStyleController StyleController { get; set; }
        public event SelectedElementChangedEventHandler SelectedElementChanged;
        public event ElementClickEventHandler ElementClick;
        public AccordionControlElement SelectedElement
        {
            get => selected;
            set
            {
                if (selected == value) return;
                selected = value;
                if (value?.Node != null && tree.SelectedNode != value.Node) tree.SelectedNode = value.Node;
                SelectedElementChanged?.Invoke(this, new SelectedElementChangedEventArgs(value));
            }
        }
        /// <summary>Shows every element as a node: groups hold their elements' nodes.</summary>
        void Rebuild()
        {
            if (initCount > 0) return;
            tree.BeginUpdate();
            tree.Nodes.Clear();
            foreach (var el in Elements) Add(tree.Nodes, el);
            tree.EndUpdate();
        }
        void Add(TreeNodeCollection nodes, AccordionControlElement el)
        {
            if (!el.Visible) return;
            el.Node = new TreeNode(el.Text) { Tag = el, ForeColor = el.Enabled ? System.Drawing.Color.Empty : System.Drawing.SystemColors.GrayText };
            el.ElementsChanged -= OnElementsChanged;
            el.ElementsChanged += OnElementsChanged;
            nodes.Add(el.Node);
            foreach (var child in el.Elements) Add(el.Node.Nodes, child);
            // Every group node is expanded here whatever its Expanded value says, unlike
            // DevExpress, where a group stays collapsed unless Expanded is true.
            if (el.Expanded || el.Style == ElementStyle.Group) el.Node.Expand();
        }
        void OnElementsChanged(object sender, EventArgs e) => Rebuild();
    }
}
