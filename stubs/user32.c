/* user32.c - libuser32.so: a stand-in for three functions of the Windows user32.dll, as called
 * by CtrlLib/src/frmInputText2.vb and KeyState.vb.
 * SendInput injects keys with the X test extension, GetKeyState reads XQueryKeymap,
 * MapVirtualKeyA returns 0. libX11.so.6 and libXtst.so.6 are opened at run time, so the library
 * loads (and returns 0) where there is no display or no X library. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <pthread.h>
#include <stdint.h>
#include <string.h>

#define EXPORT __attribute__((visibility("default")))

typedef unsigned long KeySym;
typedef unsigned char KeyCode;
static struct {
    void *(*OpenDisplay)(const char *);
    int (*Flush)(void *);
    KeyCode (*KeysymToKeycode)(void *, KeySym);
    KeySym *(*GetKeyboardMapping)(void *, KeyCode, int, int *);
    int (*Free)(void *);
    int (*QueryKeymap)(void *, char *);
    int (*FakeKeyEvent)(void *, unsigned, int, unsigned long);
} X;
static void *dpy;
static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;

/* opens the display once; 0 if unavailable (retried on the next call) */
static int x_ready(void)
{
    if (dpy) return 1;
    if (!X.OpenDisplay) {
        void *x11 = dlopen("libX11.so.6", RTLD_NOW | RTLD_LOCAL), *xt = dlopen("libXtst.so.6", RTLD_NOW | RTLD_LOCAL);
        if (!x11) return 0;
        *(void **)&X.Flush = dlsym(x11, "XFlush");
        *(void **)&X.KeysymToKeycode = dlsym(x11, "XKeysymToKeycode");
        *(void **)&X.GetKeyboardMapping = dlsym(x11, "XGetKeyboardMapping");
        *(void **)&X.Free = dlsym(x11, "XFree");
        *(void **)&X.QueryKeymap = dlsym(x11, "XQueryKeymap");
        if (xt) *(void **)&X.FakeKeyEvent = dlsym(xt, "XTestFakeKeyEvent");
        if (!X.Flush || !X.KeysymToKeycode || !X.GetKeyboardMapping || !X.Free || !X.QueryKeymap) return 0;
        *(void **)&X.OpenDisplay = dlsym(x11, "XOpenDisplay");
        if (!X.OpenDisplay) return 0;
    }
    dpy = X.OpenDisplay(NULL);
    return dpy != NULL;
}

/* Digit and OEM keys by the character on the JIS key label: unshifted, shifted. */
static const struct { uint8_t vk; char lo, hi; } jis[] = {
    {'1','1','!'},{'2','2','"'},{'3','3','#'},{'4','4','$'},{'5','5','%'},{'6','6','&'},{'7','7','\''},
    {'8','8','('},{'9','9',')'},{'0','0','0'},{189,'-','='},{222,'^','~'},{220,'\\','|'},{192,'@','`'},
    {219,'[','{'},{187,';','+'},{186,':','*'},{221,']','}'},{188,',','<'},{190,'.','>'},{191,'/','?'},
    {226,'\\','_'}};

/* VK -> keysym (letters as lower case; digits/OEM as the unshifted JIS character) */
static KeySym vk_sym(int vk)
{
    if (vk >= 'A' && vk <= 'Z') return (KeySym)(vk + 32);
    for (unsigned i = 0; i < sizeof jis / sizeof jis[0]; i++) if (jis[i].vk == vk) return (unsigned char)jis[i].lo;
    switch (vk) {
    case 8: return 0xff08;  case 9: return 0xff09;  case 13: return 0xff0d; case 27: return 0xff1b;
    case 32: return 0x20;   case 33: return 0xff55; case 34: return 0xff56; case 35: return 0xff57;
    case 36: return 0xff50; case 37: return 0xff51; case 38: return 0xff52; case 39: return 0xff53;
    case 40: return 0xff54; case 45: return 0xff63; case 46: return 0xffff; case 19: return 0xff13;
    case 16: case 0xA0: return 0xffe1; case 0xA1: return 0xffe2;       /* Shift_L / Shift_R */
    case 17: case 0xA2: return 0xffe3; case 0xA3: return 0xffe4;       /* Control_L / _R */
    case 18: case 0xA4: return 0xffe9; case 0xA5: return 0xffea;       /* Alt_L / _R */
    case 20: return 0xffe5;                                            /* Caps_Lock */
    case 25: return 0xff2a; case 28: return 0xff23; case 29: return 0xff22; case 21: return 0xff27;
    }
    return 0;
}

static int shift_down;                     /* Shift state produced by our own events */
static struct { KeyCode kc; int8_t adj; } held[256];

static void fake(KeyCode kc, int down) { if (kc) X.FakeKeyEvent(dpy, kc, down, 0); }

/* Keys typed by character: pick the keycode and Shift level that give the JIS character
 * in the current X keymap. */
static void char_key(int vk, int down, KeySym sym)
{
    KeyCode shiftkc = X.KeysymToKeycode(dpy, 0xffe1);
    if (!down) {
        fake(held[vk].kc, 0);
        if (held[vk].adj) fake(shiftkc, shift_down);     /* restore Shift */
        held[vk].kc = 0; held[vk].adj = 0;
        return;
    }
    KeyCode kc = X.KeysymToKeycode(dpy, sym);
    int need = shift_down, per = 0;
    KeySym *m = kc ? X.GetKeyboardMapping(dpy, kc, 1, &per) : NULL;
    if (m) {
        if (per > 0 && m[0] == sym) need = 0;
        else if (per > 1 && m[1] == sym) need = 1;
        X.Free(m);
    }
    held[vk].adj = need != shift_down;
    if (held[vk].adj) fake(shiftkc, need);
    held[vk].kc = kc;
    fake(kc, 1);
}

EXPORT int32_t SendInput(int32_t n, const void *inputs, int32_t cbSize)
{
    int done = 0;
    const size_t kioff = sizeof(void *) == 8 ? 8 : 4;   /* INPUT.ki after the aligned type field */
    if (n < 1 || !inputs || cbSize < (int32_t)(kioff + 8)) return 0;
    pthread_mutex_lock(&mu);
    if (!x_ready() || !X.FakeKeyEvent) goto out;
    for (int i = 0; i < n; i++) {
        const unsigned char *e = (const unsigned char *)inputs + (size_t)i * cbSize;
        int32_t type; uint16_t vk; uint32_t flags;
        memcpy(&type, e, 4); memcpy(&vk, e + kioff, 2); memcpy(&flags, e + kioff + 4, 4);
        if (type != 1 || vk > 255) continue;
        int down = !(flags & 2);                       /* KEYEVENTF_KEYUP; EXTENDEDKEY ignored */
        KeySym sym = vk_sym(vk);
        if (!sym) continue;
        int bychar = (vk >= '0' && vk <= '9') || vk >= 186;
        if (bychar) {
            KeySym s = sym;
            for (unsigned j = 0; j < sizeof jis / sizeof jis[0]; j++)
                if (jis[j].vk == vk) s = (unsigned char)(shift_down ? jis[j].hi : jis[j].lo);
            char_key(vk, down, s);
        } else {
            fake(X.KeysymToKeycode(dpy, sym), down);
            if (vk == 16 || vk == 0xA0 || vk == 0xA1) shift_down = down;
        }
        done++;
    }
    X.Flush(dpy);
out:
    pthread_mutex_unlock(&mu);
    return done;
}

EXPORT int16_t GetKeyState(int32_t vk)
{
    KeySym a = vk_sym(vk), b = 0;
    if (vk == 16) b = 0xffe2; else if (vk == 17) b = 0xffe4; else if (vk == 18) b = 0xffea;
    int16_t r = 0;
    char keys[32];
    pthread_mutex_lock(&mu);
    if (a && x_ready() && X.QueryKeymap(dpy, keys)) {
        KeyCode ka = X.KeysymToKeycode(dpy, a), kb = b ? X.KeysymToKeycode(dpy, b) : 0;
        if ((ka && (keys[ka >> 3] >> (ka & 7) & 1)) || (kb && (keys[kb >> 3] >> (kb & 7) & 1))) r = (int16_t)0x8000;
    }
    pthread_mutex_unlock(&mu);
    return r;
}

EXPORT int32_t MapVirtualKeyA(int32_t code, int32_t type) { (void)code; (void)type; return 0; }
