/* Stand-in for user32.dll (Windows), loaded by Mono as libuser32.so beside the exe.
 * Serves the user32 calls of 005_FindFiles (GetSystemMenu, InsertMenu) and 041_talroZa
 * (LockWindowUpdate, GetDesktopWindow).
 * X11 windows have no system menu: each window gets a plain menu handle kept here, and an insert
 * into it succeeds, so the caller's calls run through; nothing is shown. */
#include <stddef.h>
#include <stdint.h>

#define MAX_MENUS 64

typedef struct {
    void *hwnd;
} Menu;

static Menu menus[MAX_MENUS];
static int menu_count;

/* The window's menu handle. */
void *GetSystemMenu(void *hwnd, int32_t bRevert)
{
    int i;
    for (i = 0; i < menu_count; i++)
        if (menus[i].hwnd == hwnd)
            return &menus[i];
    if (menu_count == MAX_MENUS)
        return NULL;
    menus[menu_count].hwnd = hwnd;
    return &menus[menu_count++];
}

/* Succeeds for a menu handle that GetSystemMenu gave. */
int32_t InsertMenu(void *hMenu, int32_t pos, int32_t flags, int32_t id, const char *text)
{
    Menu *m = hMenu;
    return m >= menus && m < menus + menu_count;
}

/* 041_talroZa: LockWindowUpdate and GetDesktopWindow, which lock and unlock redraw around each
 * recolouring. X11 has no such lock: the locked window is only kept here (one at a time, as
 * Windows allows), and drawing goes on. */
#include <dlfcn.h>

static int32_t locked_window;

int32_t LockWindowUpdate(int32_t hwnd)
{
    if (hwnd && locked_window && locked_window != hwnd)
        return 0;
    locked_window = hwnd;
    return 1;
}

/* The desktop is the root window of the X display the program runs on (0 without one). */
int32_t GetDesktopWindow(void)
{
    static int32_t root;
    void *x11, *display;
    if (!root && (x11 = dlopen("libX11.so.6", RTLD_LAZY))) {
        void *(*open_display)(const char *) = (void *(*)(const char *))dlsym(x11, "XOpenDisplay");
        unsigned long (*root_of)(void *) = (unsigned long (*)(void *))dlsym(x11, "XDefaultRootWindow");
        if (open_display && root_of && (display = open_display(NULL)))
            root = (int32_t)root_of(display);
    }
    return root;
}
