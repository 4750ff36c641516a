/*
 * Stand-in for user32.dll's RegisterHotKey and UnregisterHotKey, for Mono on Linux, where Windows
 * DLLs do not exist. A registration grabs its key on the X root window from a thread and Display
 * of its own, and posts WM_HOTKEY (wParam = the id) to the registering window, in the caller's
 * application domain, on each press.
 */
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <poll.h>
#include <pthread.h>
#include <stdint.h>
#include <stdlib.h>

void *mono_domain_get(void);
void *mono_thread_attach(void *domain);
void *mono_image_loaded(const char *name);
void *mono_class_from_name(void *image, const char *name_space, const char *name);
void *mono_class_get_method_from_name(void *klass, const char *name, int param_count);
void *mono_runtime_invoke(void *method, void *obj, void **params, void **exc);

#define WM_HOTKEY 0x312

struct hotkey {
    void *domain;
    void *hwnd;
    intptr_t id;
    Display *display;
    KeyCode code;
    unsigned int modifiers;
    volatile int stop;
    pthread_t thread;
    struct hotkey *next;
};

static struct hotkey *hotkeys;
static pthread_mutex_t hotkeys_lock = PTHREAD_MUTEX_INITIALIZER;

static KeySym keysym_of(unsigned int vk)
{
    if (vk == 0x20 || (vk >= 0x30 && vk <= 0x39) || (vk >= 0x41 && vk <= 0x5A))
        return vk;
    if (vk >= 0x70 && vk <= 0x87)
        return XK_F1 + (vk - 0x70);
    return NoSymbol;
}

/* Runs on a short thread of its own, with a copy of the registration, so that the runtime never
 * waits for the grabbing thread. */
static void *post_hotkey(void *arg)
{
    struct hotkey *h = arg;
    void *klass, *method, *params[4];
    int msg = WM_HOTKEY;
    intptr_t lparam = 0;

    mono_thread_attach(h->domain);
    klass = mono_class_from_name(mono_image_loaded("System.Windows.Forms"), "System.Windows.Forms", "XplatUI");
    method = mono_class_get_method_from_name(klass, "PostMessage", 4);
    params[0] = &h->hwnd;
    params[1] = &msg;
    params[2] = &h->id;
    params[3] = &lparam;
    mono_runtime_invoke(method, NULL, params, NULL);
    free(h);
    return NULL;
}

static void *grab_loop(void *arg)
{
    struct hotkey *h = arg;
    Window root = DefaultRootWindow(h->display);
    struct pollfd connection = { ConnectionNumber(h->display), POLLIN, 0 };
    XEvent event;
    pthread_t poster;
    struct hotkey *copy;

    while (!h->stop) {
        while (XPending(h->display)) {
            XNextEvent(h->display, &event);
            if (event.type != KeyPress)
                continue;
            copy = malloc(sizeof *copy);
            *copy = *h;
            if (pthread_create(&poster, NULL, post_hotkey, copy) == 0)
                pthread_detach(poster);
        }
        poll(&connection, 1, 100);
    }
    XUngrabKey(h->display, h->code, h->modifiers, root);
    XCloseDisplay(h->display);
    return NULL;
}

int RegisterHotKey(void *hWnd, int id, unsigned int fsModifiers, unsigned int vk)
{
    struct hotkey *h;
    KeySym keysym = keysym_of(vk);
    Display *display;
    KeyCode code;

    if (keysym == NoSymbol || (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    code = XKeysymToKeycode(display, keysym);
    if (code == 0) {
        XCloseDisplay(display);
        return 0;
    }
    h = calloc(1, sizeof *h);
    h->domain = mono_domain_get();
    h->hwnd = hWnd;
    h->id = id;
    h->display = display;
    h->code = code;
    h->modifiers = ((fsModifiers & 1) ? Mod1Mask : 0) | ((fsModifiers & 2) ? ControlMask : 0) |
                   ((fsModifiers & 4) ? ShiftMask : 0) | ((fsModifiers & 8) ? Mod4Mask : 0);
    XGrabKey(display, code, h->modifiers, DefaultRootWindow(display), True, GrabModeAsync, GrabModeAsync);
    XSync(display, False);
    pthread_mutex_lock(&hotkeys_lock);
    h->next = hotkeys;
    hotkeys = h;
    pthread_mutex_unlock(&hotkeys_lock);
    pthread_create(&h->thread, NULL, grab_loop, h);
    return 1;
}

int UnregisterHotKey(void *hWnd, int id)
{
    struct hotkey **link, *h = NULL;

    pthread_mutex_lock(&hotkeys_lock);
    for (link = &hotkeys; *link; link = &(*link)->next) {
        if ((*link)->hwnd == hWnd && (*link)->id == id) {
            h = *link;
            *link = h->next;
            break;
        }
    }
    pthread_mutex_unlock(&hotkeys_lock);
    if (!h)
        return 0;
    h->stop = 1;
    pthread_join(h->thread, NULL);
    free(h);
    return 1;
}
