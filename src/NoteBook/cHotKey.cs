/*
 * Registers system-wide hot keys through user32 and routes them to event handlers. Each
 * registration gets an id from 100 upward and is kept in a list. The instance adds itself as an
 * application message filter when it is constructed, matches each WM_HOTKEY message against that
 * list by key code and modifiers, and calls the first handler that matches. Registrations use a
 * zero window handle, so the messages go to the thread's message queue, where the filter sees
 * them. UnBindAll and BindAll suspend and restore registrations while keeping the list;
 * UnregisterHotKeyAll also empties the list.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace Notebook
{
    internal class cHotKey : IMessageFilter
    {
        private const int WM_HOTKEY = 0x0312;
        private const int ID_ADD = 100;

        private List<RegistredKeys> aRegistredKeys = new List<RegistredKeys>();

        public cHotKey()
        {
            Application.AddMessageFilter(this);
        }

        /// <summary>
        /// Returns one more than the largest id in use, or 100 if no id reaches that; for example,
        /// ids 100 and 103 give 104. Gaps left by removed entries are not reused.
        /// </summary>
        private int NewKeyId
        {
            get
            {
                int NewID = ID_ADD;
                foreach (RegistredKeys rk in aRegistredKeys)
                {
                    if (rk.Id >= NewID)
                        NewID = rk.Id + 1;
                }
                return NewID;
            }
        }

        ~cHotKey()
        {
            UnregisterHotKeyAll();
            Application.RemoveMessageFilter(this);
        }

        public void UnregisterHotKeyAll()
        {
            foreach (RegistredKeys rk in aRegistredKeys)
            {
                rk.Unregister();
            }
            aRegistredKeys.Clear();
        }

        /// <summary>
        /// Unlike UnregisterHotKeyAll, this keeps the list, so BindAll can register the same ids
        /// and handlers again.
        /// </summary>
        public void UnBindAll()
        {
            foreach (RegistredKeys rk in aRegistredKeys)
            {
                rk.Unregister();
            }
        }

        /// <summary>
        /// Registers each kept entry again with its current key. The first combination the system
        /// refuses throws ApplicationException, and the entries after it stay unregistered.
        /// </summary>
        public void BindAll()
        {
            foreach (RegistredKeys rk in aRegistredKeys)
            {
                rk.Register();
            }
        }


        /// <summary>
        /// Removes only the first entry that matches both key and modifiers. The break leaves the
        /// foreach right after Remove has changed the list.
        /// </summary>
        public void UnregisterHotKey(Keys key, KeyModifiers modifier)
        {
            foreach (RegistredKeys rk in aRegistredKeys)
            {
                if (rk.Key == key && rk.Modifiers == modifier)
                {
                    rk.Unregister();
                    aRegistredKeys.Remove(rk);
                    break;
                }
            }
        }

        /// <summary>
        /// Keeps the entry's id and handler and swaps its key combination. A zero new key leaves
        /// the old binding in place, and if no entry matches, nothing happens. If the system
        /// refuses the new combination, Register throws and the entry stays unregistered while
        /// holding the new key.
        /// </summary>
        public void ReRegister(Keys OldKey, KeyModifiers OldModifier, Keys NewKey, KeyModifiers NewModifier)
        {
            if (NewKey == 0)
                return;
            foreach (RegistredKeys rk in aRegistredKeys)
            {
                if (rk.Key == OldKey && rk.Modifiers == OldModifier)
                {
                    rk.Unregister();
                    rk.Key = NewKey;
                    rk.Modifiers = NewModifier;
                    rk.Register();
                    break;
                }
            }
        }

        /// <summary>
        /// A zero key is ignored. The entry's constructor registers with the system before the
        /// entry is added, so a refused combination throws and nothing is added.
        /// </summary>
        public void RegisterHotKey(Keys key, KeyModifiers modifier,
                    System.EventHandler hotKeyPressed)
        {
            if (key == 0)
                return;
            RegistredKeys rk = new RegistredKeys(key, modifier, hotKeyPressed, NewKeyId);
            aRegistredKeys.Add(rk);
        }

        /// <summary>
        /// WM_HOTKEY carries the modifiers in the low word of lParam and the virtual-key code in
        /// the high word. For example, 0x00740006 splits by / and % 65536 into key code 0x74 and
        /// modifier bits 6. Every WM_HOTKEY is reported as handled, even when no entry matches; all
        /// other messages pass on.
        /// </summary>
        public bool PreFilterMessage(ref Message m)
        {
            switch (m.Msg)
            {
                case WM_HOTKEY:
                    foreach (RegistredKeys rk in aRegistredKeys)
                    {
                        // KeyCode strips any modifier flags folded into the stored Keys value, so
                        // only the bare key code is compared.
                        KeyEventArgs kea = new KeyEventArgs(rk.Key);
                        if ((int)((uint)m.LParam) / 65536 == (int)kea.KeyCode && ((uint)m.LParam) % 65536 == (uint)rk.Modifiers)
                        {
                            rk.Handler(this, new System.EventArgs());
                            break;
                        }
                    }
                    return true;
                default:
                    return false;
            }
        }

        [DllImport("user32.dll", SetLastError = true)]
        private static extern bool RegisterHotKey(IntPtr hWnd, int id, KeyModifiers fsModifiers, Keys vk);
        [DllImport("user32.dll", SetLastError = true)]
        private static extern bool UnregisterHotKey(IntPtr hWnd, int id);

        /// <summary>
        /// Holds one system registration: its id, key combination and handler, plus the window
        /// handle passed to every Register and Unregister call.
        /// </summary>
        private class RegistredKeys
        {
            public int Id;
            public Keys Key;
            public KeyModifiers Modifiers;
            public EventHandler Handler;
            public IntPtr handle;

            public RegistredKeys(Keys Key, KeyModifiers Modifiers, EventHandler Handler, int Id)
            {
                // new IntPtr() is zero, so the registration belongs to the thread rather than to a
                // window.
                handle = new IntPtr();
                this.Key = Key;
                this.Modifiers = Modifiers;
                this.Handler = Handler;
                this.Id = Id;
                if (!RegisterHotKey(handle, Id, Modifiers, Key))
                    throw new ApplicationException("Hotkey allready in use");
            }

            public void Register()
            {
                if (!RegisterHotKey(handle, Id, Modifiers, Key))
                    throw new ApplicationException("Hotkey allready in use");
            }

            public void Unregister()
            {
                UnregisterHotKey(handle, Id);
            }
        }
    }
}
