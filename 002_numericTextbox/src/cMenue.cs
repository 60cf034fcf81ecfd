/*
 * A context menu that offers Cut, Copy, Paste and Del items, with a separator before Del, and
 * reports a click on any of them through the single MenueItemClicked event. The clicked item is
 * passed as the sender, so a subscriber tells the actions apart by which item it receives. The
 * item properties move the internal Click handler from the old item to the new one, so assigning
 * the items in InitializeComponent is what wires them to the event.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace numericTextbox
{

    /// <summary>
    /// This is a custom menu that allows copy, paste, cut and delete 
    /// </summary>
    public class cMenue : ContextMenuStrip
    {

        /// <summary>
        /// Carries only the clicked item, with no EventArgs.
        /// </summary>
        public delegate void MenueItemClickedEventHandler(object sender);

        public cMenue()
		{
			// Until this runs, every item property is null and no click can reach
			// MenueItemClicked.
			InitializeComponent();
        }

        internal virtual ToolStripMenuItem mnCut
        {
            get
            {
                return _mnCut;
            }

            // The handler is detached from the old item before the new one is stored, so a
            // replaced item stops raising the event. Assigning the same item twice still leaves
            // exactly one subscription.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_mnCut != null)
                    _mnCut.Click -= mnCut_Click;

                _mnCut = value;

                if (_mnCut != null)
                    _mnCut.Click += mnCut_Click;

            }
        }
        private ToolStripMenuItem _mnCut;

        internal virtual ToolStripMenuItem mnCopy
        {
            get
            {
                return _mnCopy;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_mnCopy != null)
                    _mnCopy.Click -= mnCopy_Click;

                _mnCopy = value;

                if (_mnCopy != null)
                    _mnCopy.Click += mnCopy_Click;

            }
        }
        private ToolStripMenuItem _mnCopy;
        internal virtual ToolStripMenuItem mnPaste
        {
            get
            {
                return _mnPaste;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_mnPaste != null)
                    _mnPaste.Click -= mnPaste_Click;

                _mnPaste = value;

                if (_mnPaste != null)
                    _mnPaste.Click += mnPaste_Click;

            }
        }
        private ToolStripMenuItem _mnPaste;
        internal virtual ToolStripSeparator ToolStripSeparator1
        {
            get
            {
                return _ToolStripSeparator1;
            }

            // A separator cannot be clicked, so this setter only stores the value.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ToolStripSeparator1 = value;
            }
        }
        private ToolStripSeparator _ToolStripSeparator1;
        internal virtual ToolStripMenuItem mnDel
        {
            get
            {
                return _mnDel;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_mnDel != null)
                    _mnDel.Click -= mnDel_Click;

                _mnDel = value;

                if (_mnDel != null)
                    _mnDel.Click += mnDel_Click;

            }
        }
        private ToolStripMenuItem _mnDel;

        /// <summary>
        /// Each item is assigned through its property, and that assignment attaches its Click
        /// handler.
        /// </summary>
        private void InitializeComponent()
        {
            mnCut = new ToolStripMenuItem();
            mnCopy = new ToolStripMenuItem();
            mnPaste = new ToolStripMenuItem();
            ToolStripSeparator1 = new ToolStripSeparator();
            mnDel = new ToolStripMenuItem();
            this.SuspendLayout();
            // 
            // ContextMenuStrip1
            // 
            this.Name = "ContextMenuStrip1";
            this.Size = new Size(168, 128);
            // 
            // mnCut
            // 
            this.mnCut.Name = "mnCut";
            this.mnCut.ShortcutKeys = Keys.X | Keys.Control;
            this.mnCut.Size = new Size(167, 24);
            this.mnCut.Text = "Cut";
            // 
            // mnCopy
            // 
            this.mnCopy.Name = "mnCopy";
            this.mnCopy.ShortcutKeys = Keys.C | Keys.Control;
            this.mnCopy.Size = new Size(167, 24);
            this.mnCopy.Text = "Copy";
            // 
            // mnPaste
            // 
            this.mnPaste.Name = "mnPaste";
            this.mnPaste.ShortcutKeys = Keys.V | Keys.Control;
            this.mnPaste.Size = new Size(167, 24);
            this.mnPaste.Text = "Paste";
            // 
            // ToolStripSeparator1
            // 
            this.ToolStripSeparator1.Name = "ToolStripSeparator1";
            this.ToolStripSeparator1.Size = new Size(164, 6);
            // 
            // mnDel
            // 
            this.mnDel.Name = "mnDel";
            this.mnDel.ShortcutKeys = Keys.Delete;
            this.mnDel.Size = new Size(167, 24);
            this.mnDel.Text = "Del";
            // Added after their ShortcutKeys are set: Mono registers the shortcuts of an item only then
            this.Items.AddRange(new ToolStripItem[] { this.mnCut, this.mnCopy, this.mnPaste, this.ToolStripSeparator1, this.mnDel });
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        private void mnCopy_Click(object sender, EventArgs e)
        {
            // With no subscriber, the click is ignored.
            MenueItemClickedEvent?.Invoke(sender);
        }
        private void mnCut_Click(object sender, EventArgs e)
        {
            MenueItemClickedEvent?.Invoke(sender);
        }
        private void mnDel_Click(object sender, EventArgs e)
        {
            MenueItemClickedEvent?.Invoke(sender);
        }
        private void mnPaste_Click(object sender, EventArgs e)
        {
            MenueItemClickedEvent?.Invoke(sender);
        }

        public event MenueItemClickedEventHandler MenueItemClicked
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Combining with a null list yields just the new handler. Removing a handler that
                // was never added leaves the list unchanged.
                MenueItemClickedEvent = (MenueItemClickedEventHandler)Delegate.Combine(MenueItemClickedEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                MenueItemClickedEvent = (MenueItemClickedEventHandler)Delegate.Remove(MenueItemClickedEvent, value);
            }
        }

        /// <summary>
        /// All four item click handlers invoke this shared list.
        /// </summary>
        private MenueItemClickedEventHandler MenueItemClickedEvent;
    }


}
