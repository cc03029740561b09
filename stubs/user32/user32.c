/* Stand-in for Windows' user32.dll, not Windows' library: the calls Screen Shot makes, answered
 * from the X server through Xlib, so the program's own code runs under Mono on X11. Mono finds
 * libuser32.so for Lib "user32" through LD_LIBRARY_PATH.
 * Under Mono a form's Handle is its client window, inside a frame that is a child of the root:
 * that client window stands for the Windows top-level window. WindowFromPoint takes the POINT as
 * the two ints that the program declares. */
#include <X11/Xlib.h>
#include <pthread.h>
#include <stdint.h>

typedef struct { int left, top, right, bottom; } RECT;
typedef struct { int x, y; unsigned mouse_data, flags, time; uintptr_t extra_info; } MSLLHOOKSTRUCT;
typedef intptr_t (*HOOKPROC)(int code, uintptr_t wparam, intptr_t lparam);

static Display *dpy;
static XErrorHandler saved_handler;
static int depth;
static HOOKPROC hook_proc;
static pthread_t hook_thread;
static unsigned hook_buttons;

static int ignore_error(Display *d, XErrorEvent *e) { return 0; }

static unsigned pointer(int *x, int *y)
{
    Window root, child;
    int wx, wy;
    unsigned state = 0;
    XQueryPointer(dpy, DefaultRootWindow(dpy), &root, &child, x, y, &wx, &wy, &state);
    return state;
}

/* On the hooking thread, outside the hook: each change of the left and right buttons since the
 * last look becomes WM_LBUTTONDOWN/UP or WM_RBUTTONDOWN/UP. No caller reads the time. */
static void run_hook(void)
{
    static const struct { unsigned mask; uintptr_t down, up; } buttons[] = {
        { Button1Mask, 0x201, 0x202 }, { Button3Mask, 0x204, 0x205 } };
    MSLLHOOKSTRUCT info = { 0 };
    unsigned state;

    if (!hook_proc || depth > 1 || !pthread_equal(pthread_self(), hook_thread))
        return;
    state = pointer(&info.x, &info.y);
    for (int i = 0; i < 2 && hook_proc; i++)
        if ((state ^ hook_buttons) & buttons[i].mask) {
            hook_buttons ^= buttons[i].mask;
            hook_proc(0, state & buttons[i].mask ? buttons[i].down : buttons[i].up, (intptr_t)&info);
        }
}

/* Every call but the hook's own: X errors are ignored until the outermost leave(). */
static int enter(void)
{
    if (!dpy && !(dpy = XOpenDisplay(NULL)))
        return 0;
    if (depth++ == 0)
        saved_handler = XSetErrorHandler(ignore_error);
    run_hook();
    return 1;
}

static void leave(void)
{
    XSync(dpy, False);
    if (--depth == 0)
        XSetErrorHandler(saved_handler);
}

static Window parent_of(Window w, Window *root)
{
    Window parent = 0, *kids = 0;
    unsigned n;
    XQueryTree(dpy, w, root, &parent, &kids, &n);
    if (kids)
        XFree(kids);
    return parent;
}

/* A child of the root, or the window whose parent is one. */
static Window top_level_of(Window w)
{
    Window root, parent, grandparent;
    while (w && (parent = parent_of(w, &root)) && parent != root
           && (grandparent = parent_of(parent, &root)) && grandparent != root)
        w = parent;
    return w;
}

/* The child of the root that holds w, to raise. */
static Window frame_of(Window w)
{
    Window root, parent;
    while (w && (parent = parent_of(w, &root)) && parent != root)
        w = parent;
    return w;
}

static int rect_of(Window w, RECT *rect)
{
    XWindowAttributes a;
    Window child;
    int x, y;
    if (!w || !XGetWindowAttributes(dpy, w, &a) || !XTranslateCoordinates(dpy, w, a.root, 0, 0, &x, &y, &child))
        return 0;
    *rect = (RECT){ x - a.border_width, y - a.border_width, x + a.width + a.border_width, y + a.height + a.border_width };
    return 1;
}

/* The deepest viewable window at the point, top of the stacking order first. */
void *WindowFromPoint(int x, int y)
{
    Window root, parent, *kids = 0, found, w, child;
    unsigned n = 0;
    int cx, cy;
    XWindowAttributes a;
    RECT r;

    if (!enter())
        return 0;
    found = root = DefaultRootWindow(dpy);
    XQueryTree(dpy, root, &root, &parent, &kids, &n);
    while (n-- > 0) {
        if (!XGetWindowAttributes(dpy, kids[n], &a) || a.map_state != IsViewable || x < a.x || y < a.y
            || x >= a.x + a.width + 2 * a.border_width || y >= a.y + a.height + 2 * a.border_width)
            continue;
        for (w = kids[n]; XTranslateCoordinates(dpy, root, w, x, y, &cx, &cy, &child) && child; w = child)
            ;
        /* Windows lets the pointer through a layered window; Mono paints LayerForm opaque. */
        if (rect_of(top_level_of(w), &r) && r.left <= 0 && r.top <= 0
            && r.right >= DisplayWidth(dpy, 0) && r.bottom >= DisplayHeight(dpy, 0))
            continue;
        found = w;
        break;
    }
    if (kids)
        XFree(kids);
    leave();
    return (void *)found;
}

/* Only GA_ROOT is asked for. */
void *GetAncestor(void *hwnd, int flags)
{
    Window w = 0;
    if (enter()) {
        w = top_level_of((Window)hwnd);
        leave();
    }
    return (void *)w;
}

int GetWindowRect(void *hwnd, RECT *rect)
{
    int ok = 0;
    if (enter()) {
        ok = rect_of((Window)hwnd, rect);
        leave();
    }
    return ok;
}

void *GetForegroundWindow(void)
{
    Window focus = 0;
    int revert;
    if (enter()) {
        XGetInputFocus(dpy, &focus, &revert);
        focus = focus == None || focus == PointerRoot ? 0 : top_level_of(focus);
        leave();
    }
    return (void *)focus;
}

int BringWindowToTop(void *hwnd)
{
    if (!hwnd || !enter())
        return 0;
    XRaiseWindow(dpy, frame_of((Window)hwnd));
    leave();
    return 1;
}

int SetForegroundWindow(void *hwnd)
{
    if (!hwnd || !enter())
        return 0;
    XRaiseWindow(dpy, frame_of((Window)hwnd));
    XSetInputFocus(dpy, (Window)hwnd, RevertToParent, CurrentTime);
    leave();
    return 1;
}

/* One WH_MOUSE_LL hook (14) at a time, called on the hooking thread from its next user32 call. */
void *SetWindowsHookExA(int id, HOOKPROC proc, void *module, unsigned thread_id)
{
    int x, y;
    if (id != 14 || !proc || !enter())
        return 0;
    hook_buttons = pointer(&x, &y);
    hook_proc = proc;
    hook_thread = pthread_self();
    leave();
    return &hook_proc;
}

int UnhookWindowsHookEx(void *hook)
{
    if (hook != &hook_proc || !hook_proc)
        return 0;
    hook_proc = 0;
    return 1;
}

/* No other hooks are there to call. */
intptr_t CallNextHookEx(void *hook, int code, uintptr_t wparam, intptr_t lparam)
{
    return 0;
}
