/* Stand-in for the kernel32/user32 calls of the memory tools (010, 011), on Linux. A process
   handle is the process id, memory goes through process_vm_readv/process_vm_writev, a window is
   the X window whose WM_CLASS class and WM_NAME title are the ones asked for (its process is its
   _NET_WM_PID), and key state comes from the X server's keymap. Addresses are the game's 32-bit
   ones; counts are written back as 32 bits, which fits both the tools' Int32 and IntPtr. */
#define _GNU_SOURCE
#include <pthread.h>
#include <stdint.h>
#include <string.h>
#include <sys/uio.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/Xatom.h>
#include <X11/keysym.h>

static Display *display;
static pthread_mutex_t display_lock = PTHREAD_MUTEX_INITIALIZER;

static Display *lock_display(void)
{
    pthread_mutex_lock(&display_lock);
    if (!display)
        display = XOpenDisplay(NULL);
    return display;
}

int OpenProcess(unsigned int access, int inherit, unsigned int process_id)
{
    return process_id;
}

int CloseHandle(int handle)
{
    return 1;
}

int VirtualProtectEx(int process, unsigned int address, unsigned int size, unsigned int protect, unsigned int *old_protect)
{
    *old_protect = 0x04;   /* PAGE_READWRITE, as the stand-in game maps its pages */
    return 1;
}

static int move_memory(int process, unsigned int address, void *buffer, unsigned int size, unsigned int *moved, int write)
{
    struct iovec local = { buffer, size }, remote = { (void *)(uintptr_t)address, size };
    ssize_t count = write ? process_vm_writev(process, &local, 1, &remote, 1, 0)
                          : process_vm_readv(process, &local, 1, &remote, 1, 0);

    if (moved)
        *moved = count < 0 ? 0 : count;
    return count == size;
}

int ReadProcessMemory(int process, unsigned int address, void *buffer, unsigned int size, unsigned int *read)
{
    return move_memory(process, address, buffer, size, read, 0);
}

int WriteProcessMemory(int process, unsigned int address, void *buffer, unsigned int size, unsigned int *written)
{
    return move_memory(process, address, buffer, size, written, 1);
}

static Window find_window(Display *d, Window parent, const char *class_name, const char *title)
{
    Window root, up, *children, found = 0;
    unsigned int count, i;
    XClassHint hint;
    char *name;
    int matches;

    if (!XQueryTree(d, parent, &root, &up, &children, &count))
        return 0;
    for (i = 0; i < count && !found; i++) {
        matches = 1;
        if (class_name) {
            hint.res_name = hint.res_class = NULL;
            matches = XGetClassHint(d, children[i], &hint) && !strcmp(hint.res_class, class_name);
            XFree(hint.res_name);
            XFree(hint.res_class);
        }
        if (matches && title) {
            name = NULL;
            matches = XFetchName(d, children[i], &name) && !strcmp(name, title);
            XFree(name);
        }
        found = matches ? children[i] : find_window(d, children[i], class_name, title);
    }
    if (children)
        XFree(children);
    return found;
}

unsigned long FindWindowA(const char *class_name, const char *title)
{
    Display *d = lock_display();
    Window found = d ? find_window(d, DefaultRootWindow(d), class_name, title) : 0;

    pthread_mutex_unlock(&display_lock);
    return found;
}

unsigned long FindWindow(const char *class_name, const char *title)
{
    return FindWindowA(class_name, title);
}

unsigned int GetWindowThreadProcessId(unsigned int window, unsigned int *process_id)
{
    Display *d = lock_display();
    unsigned long pid = 0, count, after;
    unsigned char *value = NULL;
    Atom type;
    int format;

    if (d && XGetWindowProperty(d, window, XInternAtom(d, "_NET_WM_PID", False), 0, 1, False, XA_CARDINAL,
                                &type, &format, &count, &after, &value) == Success && value) {
        if (count)
            pid = *(unsigned long *)value;
        XFree(value);
    }
    pthread_mutex_unlock(&display_lock);
    if (process_id)
        *process_id = pid;
    return pid;
}

/* Virtual-key codes of letters, digits and F1-F24 (the keys the tools ask about). */
static KeySym key_symbol(unsigned short key)
{
    if (key >= 'A' && key <= 'Z')
        return XK_a + key - 'A';
    if (key >= '0' && key <= '9')
        return XK_0 + key - '0';
    if (key >= 0x70 && key <= 0x87)
        return XK_F1 + key - 0x70;
    return NoSymbol;
}

/* The high bit (the returned short is negative) while the key is held. */
static int key_state(int key)
{
    Display *d = lock_display();
    KeySym symbol = key_symbol((unsigned short)key);
    KeyCode code = d && symbol != NoSymbol ? XKeysymToKeycode(d, symbol) : 0;
    char keys[32];
    int held = code && XQueryKeymap(d, keys) && (keys[code / 8] >> (code % 8) & 1);

    pthread_mutex_unlock(&display_lock);
    return held ? (short)0x8000 : 0;
}

int GetKeyState(int key)
{
    return key_state(key);
}

int GetAsyncKeyState(int key)
{
    return key_state(key);
}
