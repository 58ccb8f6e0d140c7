/*
 * Modifier keys as distinct bit values that combine by OR, e.g. Control|Shift is 6.
 */
using System.Windows.Forms;

namespace Notebook
{
    public enum KeyModifiers : int
    {
        None = 0,
        Alt = 1,
        Control = 2,
        Shift = 4
        , Windows = 8
    }
}
