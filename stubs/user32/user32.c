/* Stand-in for user32.dll (Windows), loaded by Mono as libuser32.so beside the exe.
 * Serves the user32 calls of 005_FindFiles (GetSystemMenu, InsertMenu) and 041_talroZa
 * (LockWindowUpdate, GetDesktopWindow).
 * X11 windows have no system menu: each window gets a plain menu kept here, and inserted
 * items are recorded in it, so the caller's calls run through; nothing is shown. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

#define MAX_MENUS 64
#define MAX_ITEMS 32

typedef struct {
    int id, flags;
    char text[128];
} MenuItem;

typedef struct {
    void *hwnd;
    int count;
    MenuItem items[MAX_ITEMS];
} Menu;

static Menu menus[MAX_MENUS];
static int menu_count;

/* The window's menu handle; bRevert set empties the menu again. */
void *GetSystemMenu(void *hwnd, int32_t bRevert)
{
    int i;
    for (i = 0; i < menu_count; i++)
        if (menus[i].hwnd == hwnd)
            break;
    if (i == menu_count) {
        if (menu_count == MAX_MENUS)
            return NULL;
        menus[menu_count].hwnd = hwnd;
        menus[menu_count++].count = 0;
    }
    if (bRevert) {
        menus[i].count = 0;
        return NULL;
    }
    return &menus[i];
}

#define MF_BYPOSITION 0x400

/* Inserts an item before position pos (MF_BYPOSITION) or before the item with id pos;
 * a position past the end appends. */
int32_t InsertMenu(void *hMenu, int32_t pos, int32_t flags, int32_t id, const char *text)
{
    Menu *m = hMenu;
    int at, i;
    if (m < menus || m >= menus + menu_count || m->count == MAX_ITEMS)
        return 0;
    at = m->count;
    if (flags & MF_BYPOSITION) {
        if (pos >= 0 && pos < m->count)
            at = pos;
    } else {
        for (i = 0; i < m->count; i++)
            if (m->items[i].id == pos) { at = i; break; }
    }
    memmove(&m->items[at + 1], &m->items[at], (m->count - at) * sizeof(MenuItem));
    m->items[at].id = id;
    m->items[at].flags = flags & ~MF_BYPOSITION;
    m->items[at].text[0] = 0;
    if (text)
        strncat(m->items[at].text, text, sizeof m->items[at].text - 1);
    m->count++;
    return 1;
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
