// Stand-in for the Pocket PC soft keyboard (Microsoft.WindowsCE.Forms.InputPanel), a device that a
// desktop does not have. It holds the panel's state only: Enabled starts False, and while it is True
// Bounds is a keyboard-sized band at the bottom of a 240x320 screen and VisibleDesktop the area above.
using System;
using System.ComponentModel;
using System.Drawing;

namespace Microsoft.WindowsCE.Forms
{
    public class InputPanel : Component
    {
        const int ScreenWidth = 240, ScreenHeight = 320, KeyboardHeight = 80;
        bool enabled;

        public event EventHandler EnabledChanged;

        public bool Enabled
        {
            get { return enabled; }
            set
            {
                if (enabled == value) return;
                enabled = value;
                if (EnabledChanged != null) EnabledChanged(this, EventArgs.Empty);
            }
        }

        public Rectangle Bounds
        {
            get { return enabled ? new Rectangle(0, ScreenHeight - KeyboardHeight, ScreenWidth, KeyboardHeight) : Rectangle.Empty; }
        }

        public Rectangle VisibleDesktop
        {
            get { return new Rectangle(0, 0, ScreenWidth, ScreenHeight - Bounds.Height); }
        }
    }
}
