/* Stand-in for the four user32.dll keyboard functions that the notes editor calls through
 * DllImport, for Linux, where Mono loads libuser32.so in place of user32.dll. It translates keys
 * for a US keyboard layout and reads the real key state from the X server through libX11. */
#include <stdint.h>
#include <string.h>
#include <X11/Xlib.h>
#include <X11/XKBlib.h>
#include <X11/keysym.h>

enum { VK_BACK = 0x08, VK_TAB = 0x09, VK_RETURN = 0x0D, VK_SHIFT = 0x10, VK_CONTROL = 0x11,
       VK_MENU = 0x12, VK_CAPITAL = 0x14, VK_ESCAPE = 0x1B, VK_SPACE = 0x20,
       VK_LSHIFT = 0xA0, VK_RSHIFT = 0xA1, VK_LCONTROL = 0xA2, VK_RCONTROL = 0xA3,
       VK_LMENU = 0xA4, VK_RMENU = 0xA5 };
enum { MAPVK_VK_TO_VSC = 0, MAPVK_VK_TO_CHAR = 2 };

/* virtual key, scan code, character without and with Shift */
static const struct key { uint8_t vk, scan; char plain, shifted; } keys[] = {
    {VK_BACK, 0x0E, '\b', '\b'}, {VK_TAB, 0x0F, '\t', '\t'}, {VK_RETURN, 0x1C, '\r', '\r'},
    {VK_ESCAPE, 0x01, 0x1B, 0x1B}, {VK_SPACE, 0x39, ' ', ' '},
    {VK_SHIFT, 0x2A, 0, 0}, {VK_CONTROL, 0x1D, 0, 0}, {VK_MENU, 0x38, 0, 0}, {VK_CAPITAL, 0x3A, 0, 0},
    {'1', 0x02, '1', '!'}, {'2', 0x03, '2', '@'}, {'3', 0x04, '3', '#'}, {'4', 0x05, '4', '$'},
    {'5', 0x06, '5', '%'}, {'6', 0x07, '6', '^'}, {'7', 0x08, '7', '&'}, {'8', 0x09, '8', '*'},
    {'9', 0x0A, '9', '('}, {'0', 0x0B, '0', ')'},
    {'Q', 0x10, 'q', 'Q'}, {'W', 0x11, 'w', 'W'}, {'E', 0x12, 'e', 'E'}, {'R', 0x13, 'r', 'R'},
    {'T', 0x14, 't', 'T'}, {'Y', 0x15, 'y', 'Y'}, {'U', 0x16, 'u', 'U'}, {'I', 0x17, 'i', 'I'},
    {'O', 0x18, 'o', 'O'}, {'P', 0x19, 'p', 'P'}, {'A', 0x1E, 'a', 'A'}, {'S', 0x1F, 's', 'S'},
    {'D', 0x20, 'd', 'D'}, {'F', 0x21, 'f', 'F'}, {'G', 0x22, 'g', 'G'}, {'H', 0x23, 'h', 'H'},
    {'J', 0x24, 'j', 'J'}, {'K', 0x25, 'k', 'K'}, {'L', 0x26, 'l', 'L'}, {'Z', 0x2C, 'z', 'Z'},
    {'X', 0x2D, 'x', 'X'}, {'C', 0x2E, 'c', 'C'}, {'V', 0x2F, 'v', 'V'}, {'B', 0x30, 'b', 'B'},
    {'N', 0x31, 'n', 'N'}, {'M', 0x32, 'm', 'M'},
    {0xBA, 0x27, ';', ':'}, {0xBB, 0x0D, '=', '+'}, {0xBC, 0x33, ',', '<'}, {0xBD, 0x0C, '-', '_'},
    {0xBE, 0x34, '.', '>'}, {0xBF, 0x35, '/', '?'}, {0xC0, 0x29, '`', '~'}, {0xDB, 0x1A, '[', '{'},
    {0xDC, 0x2B, '\\', '|'}, {0xDD, 0x1B, ']', '}'}, {0xDE, 0x28, '\'', '"'},
    {0x60, 0x52, '0', '0'}, {0x61, 0x4F, '1', '1'}, {0x62, 0x50, '2', '2'}, {0x63, 0x51, '3', '3'},
    {0x64, 0x4B, '4', '4'}, {0x65, 0x4C, '5', '5'}, {0x66, 0x4D, '6', '6'}, {0x67, 0x47, '7', '7'},
    {0x68, 0x48, '8', '8'}, {0x69, 0x49, '9', '9'}, {0x6A, 0x37, '*', '*'}, {0x6B, 0x4E, '+', '+'},
    {0x6D, 0x4A, '-', '-'}, {0x6E, 0x53, '.', '.'},
};

static const struct key *find(uint32_t vk)
{
    for (size_t i = 0; i < sizeof keys / sizeof keys[0]; i++)
        if (keys[i].vk == vk) return &keys[i];
    return 0;
}

uint32_t MapVirtualKey(uint32_t code, uint32_t mapType)
{
    const struct key *k = find(code);
    if (!k) return 0;
    if (mapType == MAPVK_VK_TO_VSC) return k->scan;
    if (mapType == MAPVK_VK_TO_CHAR) return (code >= 'A' && code <= 'Z') ? code : (uint8_t)k->plain;
    return 0;
}

/* The virtual key of an X key symbol, for the keys this layout knows. */
static int vk_of(KeySym sym)
{
    switch (sym) {
    case XK_Shift_L: return VK_LSHIFT;
    case XK_Shift_R: return VK_RSHIFT;
    case XK_Control_L: return VK_LCONTROL;
    case XK_Control_R: return VK_RCONTROL;
    case XK_Alt_L: case XK_Meta_L: return VK_LMENU;
    case XK_Alt_R: case XK_Meta_R: case XK_ISO_Level3_Shift: return VK_RMENU;
    case XK_BackSpace: return VK_BACK;
    case XK_Tab: return VK_TAB;
    case XK_Return: return VK_RETURN;
    case XK_Escape: return VK_ESCAPE;
    case XK_Caps_Lock: return VK_CAPITAL;
    }
    for (size_t i = 0; i < sizeof keys / sizeof keys[0]; i++)
        if (keys[i].vk < 0x60 && keys[i].plain > ' ' && (KeySym)keys[i].plain == sym) return keys[i].vk;
    return 0;
}

int GetKeyboardState(uint8_t *state)
{
    static Display *display;
    char pressed[32];
    Window root, child;
    int rx, ry, x, y;
    unsigned int mask;

    if (!display) display = XOpenDisplay(0);
    if (!display) return 0;
    memset(state, 0, 256);
    XQueryKeymap(display, pressed);
    for (int code = 8; code < 256; code++) {
        if (!(pressed[code / 8] & (1 << (code % 8)))) continue;
        int vk = vk_of(XkbKeycodeToKeysym(display, code, 0, 0));
        if (vk) state[vk] |= 0x80;
    }
    state[VK_SHIFT] |= state[VK_LSHIFT] | state[VK_RSHIFT];
    state[VK_CONTROL] |= state[VK_LCONTROL] | state[VK_RCONTROL];
    state[VK_MENU] |= state[VK_LMENU] | state[VK_RMENU];
    if (XQueryPointer(display, DefaultRootWindow(display), &root, &child, &rx, &ry, &x, &y, &mask) && (mask & LockMask))
        state[VK_CAPITAL] |= 1;
    return 1;
}

/* The only layout here: US English. */
void *GetKeyboardLayout(uint32_t thread)
{
    (void)thread;
    return (void *)(intptr_t)0x04090409;
}

int ToUnicodeEx(uint32_t vk, uint32_t scan, const uint8_t *state, uint16_t *buffer, int size,
                uint32_t flags, void *layout)
{
    (void)scan; (void)flags; (void)layout;
    const struct key *k = find(vk);
    uint16_t c;
    if (!k || !k->plain || size < 1) return 0;
    int shift = (state[VK_SHIFT] & 0x80) != 0;
    /* Alt, alone or with Ctrl as AltGr, has no characters on a US layout. */
    if (state[VK_MENU] & 0x80) return 0;
    if (state[VK_CONTROL] & 0x80) {
        if (vk < 'A' || vk > 'Z') return 0;
        c = (uint16_t)(vk - 'A' + 1);
    } else if (vk >= 'A' && vk <= 'Z') {
        c = (uint16_t)((shift != ((state[VK_CAPITAL] & 1) != 0)) ? k->shifted : k->plain);
    } else {
        c = (uint16_t)(unsigned char)(shift ? k->shifted : k->plain);
    }
    buffer[0] = c;
    if (size > 1) buffer[1] = 0;
    return 1;
}
