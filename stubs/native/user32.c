/* Stands in for Windows' user32.dll as 002_Project1 calls it (Lib "user32"):
 * FindWindowA looks through the top-level windows of the X display (DISPLAY) for one whose title
 * (_NET_WM_NAME or WM_NAME) is the one asked for, and returns its X window id, else 0 (also when
 * there is no display). libX11 is loaded at run time, so no X headers are needed to build.
 * SendMessageA keeps the WM_SETFONT / WM_GETFONT font of each window; other messages return 0.
 * SetFocus raises the given X window and gives it the input focus (bringing another program's
 * window forward); it returns the window, or 0 without a display. */
#include <dlfcn.h>
#include <stdint.h>
#include <string.h>
#include <strings.h>

typedef unsigned long XID;
typedef struct { char *res_name, *res_class; } XClassHint;
static struct {
    void *(*OpenDisplay)(const char *);
    int (*CloseDisplay)(void *);
    XID (*DefaultRootWindow)(void *);
    int (*QueryTree)(void *, XID, XID *, XID *, XID **, unsigned *);
    int (*FetchName)(void *, XID, char **);
    int (*Free)(void *);
    XID (*InternAtom)(void *, const char *, int);
    int (*GetWindowProperty)(void *, XID, XID, long, long, int, XID, XID *, int *, unsigned long *, unsigned long *, unsigned char **);
    int (*GetClassHint)(void *, XID, XClassHint *);
    int (*RaiseWindow)(void *, XID);
    int (*SetInputFocus)(void *, XID, int, unsigned long);
} X;

static int x_load(void)
{
    static void *lib;
    if (!lib && !(lib = dlopen("libX11.so.6", RTLD_NOW))) return 0;
#define L(f) if (!(*(void **)&X.f = dlsym(lib, "X" #f))) return 0
    L(OpenDisplay); L(CloseDisplay); L(DefaultRootWindow); L(QueryTree); L(FetchName); L(Free);
    L(InternAtom); L(GetWindowProperty); L(GetClassHint); L(RaiseWindow); L(SetInputFocus);
#undef L
    return 1;
}

static int title_is(void *d, XID w, const char *title)
{
    int hit = 0;
    if (title) {
        XID type; int fmt; unsigned long n, after; unsigned char *v = NULL;
        if (X.GetWindowProperty(d, w, X.InternAtom(d, "_NET_WM_NAME", 0), 0, 1024, 0,
                                X.InternAtom(d, "UTF8_STRING", 0), &type, &fmt, &n, &after, &v) == 0 && v) {
            hit = n == strlen(title) && memcmp(v, title, n) == 0;
            X.Free(v);
        }
        char *name = NULL;
        if (!hit && X.FetchName(d, w, &name) && name) { hit = strcmp(name, title) == 0; X.Free(name); }
        if (!hit) return 0;
    }
    return 1;
}

static int class_is(void *d, XID w, const char *cls)
{
    XClassHint h = { 0, 0 };
    int hit;
    if (!cls) return 1;
    if (!X.GetClassHint(d, w, &h)) return 0;
    hit = (h.res_class && !strcasecmp(h.res_class, cls)) || (h.res_name && !strcasecmp(h.res_name, cls));
    if (h.res_name) X.Free(h.res_name);
    if (h.res_class) X.Free(h.res_class);
    return hit;
}

/* top-level windows: children of the root and, under a reparenting window manager, their children */
static XID search(void *d, XID parent, const char *cls, const char *title, int depth)
{
    XID root, par, *kids = NULL, found = 0;
    unsigned n = 0;
    if (!X.QueryTree(d, parent, &root, &par, &kids, &n)) return 0;
    for (unsigned i = 0; i < n && !found; i++)
        if (title_is(d, kids[i], title) && class_is(d, kids[i], cls) && (title || cls)) found = kids[i];
    for (unsigned i = 0; i < n && !found && depth < 2; i++) found = search(d, kids[i], cls, title, depth + 1);
    if (kids) X.Free(kids);
    return found;
}

intptr_t FindWindowA(const char *cls, const char *title)
{
    void *d;
    XID w;
    if (!x_load() || !(d = X.OpenDisplay(NULL))) return 0;
    w = search(d, X.DefaultRootWindow(d), cls, title, 0);
    X.CloseDisplay(d);
    return (intptr_t)w;
}

intptr_t SetFocus(intptr_t hwnd)
{
    void *d;
    if (!hwnd || !x_load() || !(d = X.OpenDisplay(NULL))) return 0;
    X.RaiseWindow(d, (XID)hwnd);
    X.SetInputFocus(d, (XID)hwnd, 1 /* RevertToPointerRoot */, 0 /* CurrentTime */);
    X.CloseDisplay(d);
    return hwnd;
}

#define WM_SETFONT 0x30
#define WM_GETFONT 0x31
static struct { intptr_t hwnd; intptr_t font; } fonts[256];

intptr_t SendMessageA(intptr_t hwnd, uint32_t msg, intptr_t wParam, intptr_t lParam)
{
    (void)lParam;
    int i, free_slot = -1;
    for (i = 0; i < 256; i++) {
        if (fonts[i].hwnd == hwnd && hwnd) break;
        if (!fonts[i].hwnd && free_slot < 0) free_slot = i;
    }
    if (msg == WM_GETFONT) return i < 256 ? fonts[i].font : 0; /* 0: the window uses the system font */
    if (msg == WM_SETFONT) {
        if (i == 256) i = free_slot;
        if (i >= 0) { fonts[i].hwnd = hwnd; fonts[i].font = (int32_t)wParam; }
    }
    return 0;
}
