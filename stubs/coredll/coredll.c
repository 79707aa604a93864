/* Stand-in for Windows CE's Coredll: only the functions that the programs declare. The device
 * is not rebuilt: version and language come from the environment, what would restart, switch off
 * or start a program on the device is printed (and appended to $COREDLL_LOG), and keys go to the
 * X display through XTest. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <X11/extensions/XTest.h>

static void report(const char *line)
{
    const char *log = getenv("COREDLL_LOG");
    fprintf(stderr, "coredll: %s\n", line);
    if (log && *log) {
        FILE *f = fopen(log, "a");
        if (f) {
            fprintf(f, "%s\n", line);
            fclose(f);
        }
    }
}

int GetUserDefaultLangID(void)
{
    const char *locale = getenv("LC_ALL");
    if (!locale || !*locale)
        locale = getenv("LANG");
    return locale && strncmp(locale, "de", 2) == 0 ? 0x0407 : 0x0409;
}

/* OSVERSIONINFO: size, major, minor, build, platform (3 is Windows CE), CSD version. */
int GetVersionEx(uint32_t *info)
{
    const char *version = getenv("COREDLL_CE_VERSION");
    unsigned major = 4, minor = 21;
    if (version && *version)
        sscanf(version, "%u.%u", &major, &minor);
    info[1] = major;
    info[2] = minor;
    info[3] = 0;
    info[4] = 3;
    return 1;
}

int KernelIoControl(uint32_t code, void *in, uint32_t in_size, void *out, uint32_t out_size, uint32_t *returned)
{
    char line[128];
    snprintf(line, sizeof line, "KernelIoControl(0x%08X): the device would %s", code,
             code == 0x0101003C ? "restart (soft reset)" : "run this control code");
    report(line);
    return 1;
}

int SetSystemPowerState(const char *state, uint32_t flags, uint32_t options)
{
    char line[200];
    snprintf(line, sizeof line, "SetSystemPowerState(\"%.60s\", 0x%08X, 0x%08X): the device would %s", state ? state : "", flags,
             options, flags == 0x00020000 ? "switch off" : "change its power state");
    report(line);
    return 0;
}

int CreateProcess(const char *image, const char *cmdline, void *pa, void *ta, int inherit, int flags, void *env,
                  void *dir, void *si, void *pi)
{
    char line[1200];
    snprintf(line, sizeof line, "CreateProcess(\"%.250s\", \"%.800s\"): the device would start %s", image ? image : "",
             cmdline ? cmdline : "", image ? image : "");
    report(line);
    return 1;
}

/* Virtual keys that are not a letter, a digit or an F key, with the X key that types them. A German
 * device types 0xDE, 0xC0, 0xBA and 0xDB as the umlauts and sharp s; the display needs a keymap
 * that has them (setxkbmap de), since Mono reads its keymap once, at its start. */
static const struct { int vk; KeySym sym; } keys[] = {
    {0x08, XK_BackSpace}, {0x09, XK_Tab}, {0x0C, XK_Clear}, {0x0D, XK_Return}, {0x10, XK_Shift_L},
    {0x11, XK_Control_L}, {0x12, XK_Alt_L}, {0x13, XK_Pause}, {0x14, XK_Caps_Lock}, {0x1B, XK_Escape},
    {0x20, XK_space}, {0x21, XK_Prior}, {0x22, XK_Next}, {0x23, XK_End}, {0x24, XK_Home}, {0x25, XK_Left},
    {0x26, XK_Up}, {0x27, XK_Right}, {0x28, XK_Down}, {0x29, XK_Select}, {0x2C, XK_Print},
    {0x2D, XK_Insert}, {0x2E, XK_Delete}, {0x2F, XK_Help}, {0x5B, XK_Super_L}, {0x5D, XK_Menu},
    {0x90, XK_Num_Lock}, {0x91, XK_Scroll_Lock}, {0xDE, XK_adiaeresis}, {0xC0, XK_odiaeresis},
    {0xBA, XK_udiaeresis}, {0xDB, XK_ssharp}, {0xBC, XK_comma}, {0xBD, XK_minus}, {0xBE, XK_period},
};

static KeySym keysym(int vk)
{
    size_t i;
    if (vk >= 'A' && vk <= 'Z')
        return XK_a + (vk - 'A');
    if (vk >= '0' && vk <= '9')
        return XK_0 + (vk - '0');
    if (vk >= 0x70 && vk <= 0x7F)
        return XK_F1 + (vk - 0x70);
    for (i = 0; i < sizeof keys / sizeof keys[0]; i++)
        if (keys[i].vk == vk)
            return keys[i].sym;
    return NoSymbol;
}

void keybd_event(uint8_t vk, uint8_t scan, uint32_t flags, uint32_t extra)
{
    static Display *display;
    KeySym sym = keysym(vk);
    KeyCode code;
    if (!display)
        display = XOpenDisplay(NULL);
    if (!display || sym == NoSymbol || !(code = XKeysymToKeycode(display, sym)))
        return;
    XTestFakeKeyEvent(display, code, !(flags & 2), CurrentTime);
    XSync(display, False);
}

/* Low byte the virtual key, high byte the Shift state (1), -1 for a character no key types. */
int VkKeyScanA(uint8_t c)
{
    if (c >= 'a' && c <= 'z')
        return c - 'a' + 'A';
    if (c >= 'A' && c <= 'Z')
        return 0x100 | c;
    if ((c >= '0' && c <= '9') || c == ' ')
        return c;
    switch (c) {
    case ',': return 0xBC;
    case '-': return 0xBD;
    case '.': return 0xBE;
    case 0xE4: return 0xDE;
    case 0xF6: return 0xC0;
    case 0xFC: return 0xBA;
    case 0xDF: return 0xDB;
    case 0xC4: return 0x1DE;
    case 0xD6: return 0x1C0;
    case 0xDC: return 0x1BA;
    }
    return -1;
}
