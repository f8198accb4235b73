// Stand-in for Telerik UI for WinForms: the core elements, the theme component and the message
// box, as plain WinForms code holding only the members this program calls.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Telerik.WinControls.Enumerations
{
    public enum ToggleState { Off, On, Indeterminate }
}

namespace Telerik.WinControls.Themes
{
    /// <summary>Theme component; the stand-in draws with the plain WinForms look.</summary>
    public class TelerikMetroTheme : Component { }
}

namespace Telerik.WinControls
{
    public enum ElementVisibility { Visible, Hidden, Collapsed }
    public enum GradientStyles { Solid, Linear, Radial, Glass, OfficeGlass, OfficeGlassRect, Vista, Gel }
    public enum RadMessageIcon { None, Info, Question, Exclamation, Error }

    public class RadElement
    {
        ElementVisibility visibility;
        public string Name { get; set; }
        public bool StretchHorizontally { get; set; }
        public bool StretchVertically { get; set; }
        public Padding Padding { get; set; }
        public ElementVisibility Visibility { get => visibility; set { visibility = value; OnVisibilityChanged(); } }
        protected virtual void OnVisibilityChanged() { }
    }

    public class RootRadElement : RadElement
    {
        public bool ApplyShapeToControl { get; set; }
    }

    public class VisualElement : RadElement
    {
        public Color BackColor { get; set; }
        public Color ForeColor { get; set; }
        public Font Font { get; set; }
    }

    /// <summary>
    /// An item. Items of the ribbon show in a WinForms control (Host): their properties are kept
    /// here and pushed to that control, so they can be set before or after it is shown.
    /// </summary>
    public class RadItem : VisualElement
    {
        internal string text = "";
        Image image;
        bool enabled = true;
        internal Control Host;
        internal UI.RadRibbonBarGroup Group;

        public virtual string Text { get => text; set { text = value ?? ""; Push(c => c.Text = text); } }
        public string ToolTipText { get; set; }
        public Image Image { get => image; set { image = value; Push(c => { if (c is ButtonBase b) b.Image = value; }); } }
        public bool Enabled { get => enabled; set { enabled = value; Push(c => c.Enabled = value); } }

        protected override void OnVisibilityChanged() => Push(c => c.Visible = Visibility == ElementVisibility.Visible);

        // Applies a change to the host (on its thread) and lays the item's ribbon group out again.
        internal void Push(Action<Control> apply)
        {
            var c = Host;
            if (c == null) return;
            Action a = () => { apply(c); Group?.Arrange(); };
            if (c.InvokeRequired && c.IsHandleCreated) c.BeginInvoke(a); else a();
        }
    }

    public static class RadMessageBox
    {
        /// <summary>Shows a modal RadMessageBoxForm on the calling thread; it has an OK button only, so the answer is OK.</summary>
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, RadMessageIcon icon)
        {
            using (var form = new RadMessageBoxForm(text, caption, icon)) form.ShowDialog();
            return DialogResult.OK;
        }
    }

    /// <summary>The message box's window: the text without markup, the caption as Text, an OK button.</summary>
    public class RadMessageBoxForm : Form
    {
        static readonly Regex Markup = new Regex(@"</?(html|span|size|b|i|u|font|color)\b[^>]*>", RegexOptions.IgnoreCase);

        public RadMessageBoxForm(string text, string caption, RadMessageIcon icon)
        {
            MessageText = Strip(text);
            Text = Strip(caption);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            var sign = icon == RadMessageIcon.Info ? SystemIcons.Information : icon == RadMessageIcon.Question ? SystemIcons.Question
                : icon == RadMessageIcon.Exclamation ? SystemIcons.Exclamation : icon == RadMessageIcon.Error ? SystemIcons.Error : null;
            int left = 12;
            if (sign != null)
            {
                Controls.Add(new PictureBox { Image = sign.ToBitmap(), Location = new Point(12, 12), Size = new Size(32, 32) });
                left = 56;
            }
            var label = new Label { Text = MessageText, AutoSize = true, MaximumSize = new Size(480, 0), Location = new Point(left, 14) };
            Controls.Add(label);
            var size = label.GetPreferredSize(new Size(480, 0));
            int width = Math.Max(left + size.Width + 16, 220), top = Math.Max(14 + size.Height, 44) + 14;
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Size = new Size(80, 26) };
            ok.Location = new Point((width - ok.Width) / 2, top);
            Controls.Add(ok);
            AcceptButton = CancelButton = ok;
            ClientSize = new Size(width, top + ok.Height + 12);
        }

        /// <summary>The message as shown, without markup.</summary>
        public string MessageText { get; }

        static string Strip(string s) => Markup.Replace(s ?? "", "").Trim();
    }
}
