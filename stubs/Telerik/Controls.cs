// Stand-in for Telerik UI for WinForms: forms, buttons, labels, text and masked boxes and the
// waiting bar, each a real WinForms control with the members this program calls.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
    public enum MaskType { None, Standard, Regex, Numeric }

    public class RadForm : Form, ISupportInitialize
    {
        /// <summary>
        /// ThemeName here, and in the other controls of this file, is only stored and changes
        /// nothing on screen. In Telerik it selects the theme the control is drawn with.
        /// </summary>
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RadRibbonForm : RadForm { }

    public class RadButton : Button, ISupportInitialize
    {
        public RadButton() { TextImageRelation = TextImageRelation.ImageBeforeText; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RadLabel : Label, ISupportInitialize
    {
        public RadLabel() { AutoSize = true; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RadTextBox : TextBox, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A masked box: Standard masks as MaskedTextBox does; Regex, Numeric and None take free text.</summary>
    public class RadMaskedEditBox : MaskedTextBox, ISupportInitialize
    {
        public RadMaskedEditBox() { MaskedEditBoxElement = new RadMaskedEditBoxElement(this); }
        public RadMaskedEditBoxElement MaskedEditBoxElement { get; }
        public new string Mask { get => MaskedEditBoxElement.Mask; set => MaskedEditBoxElement.Mask = value; }
        public MaskType MaskType { get => MaskedEditBoxElement.MaskType; set => MaskedEditBoxElement.MaskType = value; }
        public string NullText { get; set; }
        public object Value { get => MaskedEditBoxElement.Value; set => MaskedEditBoxElement.Value = value?.ToString(); }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>The masked box's element (standing alone in a ribbon, or inside a RadMaskedEditBox).</summary>
    public class RadMaskedEditBoxElement : RadItem
    {
        internal readonly MaskedTextBox Box;
        string mask = "";
        MaskType maskType;

        public RadMaskedEditBoxElement() : this(new MaskedTextBox()) { }

        internal RadMaskedEditBoxElement(MaskedTextBox box)
        {
            Box = box;
            Host = box;
            box.Leave += (s, e) => Leave?.Invoke(this, e);
            box.KeyPress += (s, e) =>
            {
                // A Numeric mask here only filters keystrokes to digits, control keys, dot, comma
                // and minus. The mask string is not used as a number format as Telerik does, and
                // Regex masks do not restrict typing at all.
                if (maskType == MaskType.Numeric && !char.IsDigit(e.KeyChar) && !char.IsControl(e.KeyChar) && ".,-".IndexOf(e.KeyChar) < 0) e.Handled = true;
            };
        }

        public event EventHandler Leave;
        public string Mask { get => mask; set { mask = value ?? ""; Apply(); } }
        public MaskType MaskType { get => maskType; set { maskType = value; Apply(); } }
        public override string Text { get => Box.Text; set => Box.Text = value; }

        /// <summary>The text; for a Standard mask without the prompt characters.</summary>
        public string Value
        {
            get => maskType == MaskType.Standard && mask != "" ? Box.MaskedTextProvider.ToString(false, true) : Box.Text;
            set => Box.Text = value;
        }

        public IMaskProvider Provider => maskType == MaskType.Regex ? new RegexMaskTextBoxProvider(this) : (IMaskProvider)new StandardMaskTextBoxProvider(this);

        // Only a Standard mask goes to the MaskedTextBox; the others leave it taking free text.
        void Apply() => Box.Mask = maskType == MaskType.Standard ? mask : "";
    }

    public interface IMaskProvider
    {
        string Mask { get; }
        bool IsValid { get; }
    }

    public class StandardMaskTextBoxProvider : IMaskProvider
    {
        readonly RadMaskedEditBoxElement owner;
        internal StandardMaskTextBoxProvider(RadMaskedEditBoxElement owner) { this.owner = owner; }
        public string Mask => owner.Mask;
        /// <summary>True when every required position of the mask is filled.</summary>
        public bool IsValid => owner.Box.MaskCompleted;
    }

    public class RegexMaskTextBoxProvider : IMaskProvider
    {
        readonly RadMaskedEditBoxElement owner;
        internal RegexMaskTextBoxProvider(RadMaskedEditBoxElement owner) { this.owner = owner; }
        public string Mask => owner.Mask;
        /// <summary>True when the current text matches the mask's regular expression.</summary>
        public bool IsValid => Regex.IsMatch(owner.Text ?? "", owner.Mask);
    }

    /// <summary>A bar with a block moving along it while waiting.</summary>
    public class RadWaitingBar : Control, ISupportInitialize
    {
        readonly Timer timer = new Timer { Interval = 40 };
        int offset;

        public RadWaitingBar()
        {
            DoubleBuffered = true;
            timer.Tick += (s, e) => { offset = (offset + 6) % (Width + Width / 4 + 1); Invalidate(); };
        }

        public bool IsWaiting { get; private set; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();

        public void StartWaiting()
        {
            IsWaiting = true;
            if (InvokeRequired && IsHandleCreated) BeginInvoke((Action)timer.Start); else timer.Start();
        }

        public void StopWaiting()
        {
            IsWaiting = false;
            Action stop = () => { timer.Stop(); offset = 0; Invalidate(); };
            if (InvokeRequired && IsHandleCreated) BeginInvoke(stop); else stop();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            int w = Math.Max(Width / 4, 10);
            if (IsWaiting) e.Graphics.FillRectangle(SystemBrushes.Highlight, offset - w, 2, w, Height - 4);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timer.Dispose();
            base.Dispose(disposing);
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
