/* Stand-in for the two hotkey calls of Windows' user32.dll that cHotKey makes (Mono answers the
   rest of user32 itself). It keeps the registrations: RegisterHotKey records one and answers
   success, UnregisterHotKey drops it and answers whether it was held. Nothing on an X server
   delivers a global key press to it, so WM_HOTKEY never comes from here. */
#include <stdlib.h>

struct hotkey { void *hwnd; int id; unsigned mod; unsigned vk; struct hotkey *next; };
static struct hotkey *keys;

int RegisterHotKey(void *hwnd, int id, unsigned mod, unsigned vk)
{
    struct hotkey *k = malloc(sizeof *k);
    if (!k)
        return 0;
    k->hwnd = hwnd; k->id = id; k->mod = mod; k->vk = vk; k->next = keys;
    keys = k;
    return 1;
}

int UnregisterHotKey(void *hwnd, int id)
{
    struct hotkey **p, *k;
    for (p = &keys; (k = *p); p = &k->next)
        if (k->hwnd == hwnd && k->id == id) {
            *p = k->next;
            free(k);
            return 1;
        }
    return 0;
}
