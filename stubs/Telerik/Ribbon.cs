// Stand-in for Telerik UI for WinForms' ribbon: a tab control with one page per RibbonTab, a
// group box per RadRibbonBarGroup, and a real WinForms control for each element.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;

namespace Telerik.WinControls.UI
{
    public delegate void StateChangedEventHandler(object sender, StateChangedEventArgs args);

    public class StateChangedEventArgs : EventArgs
    {
        public StateChangedEventArgs(ToggleState toggleState) { ToggleState = toggleState; }
        public ToggleState ToggleState { get; }
    }

    public class RadItemCollection : IEnumerable<RadItem>
    {
        readonly List<RadItem> items = new List<RadItem>();
        readonly Action<RadItem> added;
        internal RadItemCollection(Action<RadItem> added) { this.added = added; }
        public RadItem this[int index] => items[index];
        public int Count => items.Count;
        public void Add(RadItem item) { items.Add(item); added(item); }
        public void AddRange(params RadItem[] range) { foreach (var item in range) Add(item); }
        public IEnumerator<RadItem> GetEnumerator() => items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => items.GetEnumerator();
    }

    public class RadRibbonBar : Control, ISupportInitialize
    {
        readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };

        public RadRibbonBar()
        {
            Dock = DockStyle.Top;
            Height = 150;
            Controls.Add(tabs);
            CommandTabs = new RadItemCollection(tab => tabs.TabPages.Add((TabPage)tab.Host));
        }

        public RadItemCollection CommandTabs { get; }
        /// <summary>
        /// Setting ThemeName in this stub only stores the string and changes nothing on screen,
        /// unlike Telerik, where it applies the named theme to the ribbon.
        /// </summary>
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        /// <summary>
        /// BeginInit and EndInit are empty in this stub, whereas Telerik's RadRibbonBar uses them
        /// to defer its initialization and layout while the designer-generated setup runs.
        /// </summary>
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RibbonTab : RadItem
    {
        public RibbonTab()
        {
            var groups = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false, AutoScroll = true };
            var page = new TabPage();
            page.Controls.Add(groups);
            Host = page;
            Items = new RadItemCollection(group => groups.Controls.Add(group.Host));
        }

        public RadItemCollection Items { get; }
    }

    /// <summary>A group box laying its elements out in columns; radio elements in it exclude each other.</summary>
    public class RadRibbonBarGroup : RadItem
    {
        readonly GroupBox box = new GroupBox();

        public RadRibbonBarGroup()
        {
            Host = box;
            Group = this;
            Items = new RadItemCollection(item => { item.Group = this; box.Controls.Add(item.Host); Arrange(); });
            Arrange();
        }

        public RadItemCollection Items { get; }

        internal void Arrange()
        {
            const int top = 18, height = 84;
            int x = 6, y = top, width = 0;
            foreach (var item in Items.Where(i => i.Visibility == ElementVisibility.Visible))
            {
                var c = item.Host;
                var size = c is TextBoxBase ? new Size(130, c.PreferredSize.Height) : c.PreferredSize;
                if (c is ButtonBase b && b.Image != null)
                    size = new Size(Math.Max(size.Width, TextRenderer.MeasureText(b.Text, b.Font).Width + b.Image.Width + 20), Math.Max(size.Height, b.Image.Height + 8));
                if (y > top && y + size.Height > top + height) { x += width + 6; y = top; width = 0; }
                c.SetBounds(x, y, size.Width, size.Height);
                y += size.Height + 2;
                width = Math.Max(width, size.Width);
            }
            box.Size = new Size(Math.Max(x + width + 6, TextRenderer.MeasureText(Text, box.Font).Width + 16), top + height + 6);
        }
    }

    public class RadButtonElement : RadItem
    {
        public RadButtonElement()
        {
            var button = new Button { TextImageRelation = TextImageRelation.ImageBeforeText };
            button.Click += (s, e) => OnClick(e);
            Host = button;
        }

        public event EventHandler Click;
        public void PerformClick() => OnClick(EventArgs.Empty);
        protected virtual void OnClick(EventArgs e) => Click?.Invoke(this, e);
    }

    public class RadTextBoxElement : RadItem
    {
        public RadTextBoxElement()
        {
            var box = new TextBox();
            box.TextChanged += (s, e) => text = box.Text;
            Host = box;
        }
    }

    public class RadCheckBoxElement : RadItem
    {
        ToggleState state;

        public RadCheckBoxElement()
        {
            var box = new CheckBox();
            box.CheckStateChanged += (s, e) => ToggleState = (ToggleState)box.CheckState;
            Host = box;
        }

        public event StateChangedEventHandler ToggleStateChanged;
        public event EventHandler CheckStateChanged;
        public bool Checked { get => state == ToggleState.On; set => ToggleState = value ? ToggleState.On : ToggleState.Off; }

        public ToggleState ToggleState
        {
            get => state;
            set
            {
                if (state == value) return;
                state = value;
                Push(c => ((CheckBox)c).CheckState = (CheckState)value);
                ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(value));
                CheckStateChanged?.Invoke(this, EventArgs.Empty);
            }
        }
    }

    public class RadRadioButtonElement : RadItem
    {
        ToggleState state;

        public RadRadioButtonElement()
        {
            var radio = new RadioButton { AutoCheck = false };
            radio.Click += (s, e) => ToggleState = ToggleState.On;
            Host = radio;
        }

        public event StateChangedEventHandler ToggleStateChanged;

        public ToggleState ToggleState
        {
            get => state;
            set
            {
                if (state == value) return;
                state = value;
                Push(c => ((RadioButton)c).Checked = value == ToggleState.On);
                if (value == ToggleState.On && Group != null)
                    foreach (var other in Group.Items.OfType<RadRadioButtonElement>().Where(o => o != this)) other.ToggleState = ToggleState.Off;
                ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(value));
            }
        }
    }
}
