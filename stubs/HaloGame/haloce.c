/* Stand-in for the game (Halo PC/CE) whose memory the tools 010 and 011 patch; the game itself
   cannot be had here. A Linux program named haloce that maps the pages those tools touch at
   their fixed addresses, holds the bytes they check (the version 1.0.9.620 at 0x81D5A0, the
   original code at 0x4486CF), shows a window of class and title "Halo" when there is a display,
   and answers on its standard input, one request a line (addresses in hex):
     ADDR [LEN]          prints the LEN bytes (decimal, default 4) at ADDR
     ADDR = XX XX ...    writes those bytes at ADDR (the game's own doing), then prints them */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <sys/mman.h>
#include <sys/prctl.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/Xatom.h>

static const unsigned long pages[] = { 0x400000, 0x448000, 0x637000, 0x651000, 0x6BD000, 0x81D000, 0x40000000 };
static const unsigned char version[] = { 0x00, 0x00, 0x01, 0x00, 0x6C, 0x02, 0x09, 0x00 };
static const unsigned char code[] = { 0xB9, 0x1A, 0x00, 0x00, 0x00, 0xF3, 0xA5 };

static void show_window(void)
{
    Display *display = XOpenDisplay(NULL);
    XClassHint hint = { "haloce", "Halo" };
    long pid = getpid();
    Window window;

    if (!display)
        return;
    window = XCreateSimpleWindow(display, DefaultRootWindow(display), 0, 0, 640, 480, 0, 0, 0);
    XStoreName(display, window, "Halo");
    XSetClassHint(display, window, &hint);
    XChangeProperty(display, window, XInternAtom(display, "_NET_WM_PID", False), XA_CARDINAL, 32,
                    PropModeReplace, (unsigned char *)&pid, 1);
    XMapWindow(display, window);
    XSync(display, False);
}

int main(void)
{
    char line[512], *rest, *end;
    unsigned char *at;
    unsigned long i, length, value;

    setvbuf(stdout, NULL, _IOLBF, 0);
    prctl(PR_SET_PTRACER, PR_SET_PTRACER_ANY);   /* lets the tools' processes reach this memory */
    for (i = 0; i < sizeof pages / sizeof *pages; i++)
        if (mmap((void *)pages[i], 0x1000, PROT_READ | PROT_WRITE, MAP_PRIVATE | MAP_ANONYMOUS | MAP_FIXED_NOREPLACE,
                 -1, 0) != (void *)pages[i]) {
            fprintf(stderr, "haloce: cannot map 0x%lX\n", pages[i]);
            return 1;
        }
    memcpy((void *)0x81D5A0, version, sizeof version);
    memcpy((void *)0x4486CF, code, sizeof code);
    show_window();
    printf("haloce %d running\n", getpid());

    while (fgets(line, sizeof line, stdin)) {
        at = (unsigned char *)strtoul(line, &rest, 16);
        length = strtoul(rest, &end, 10);
        if (*(rest + strspn(rest, " \t")) == '=')
            for (length = 0, rest = strchr(rest, '=') + 1;; length++, rest = end) {
                value = strtoul(rest, &end, 16);
                if (end == rest)
                    break;
                at[length] = value;
            }
        printf("0x%08lX:", (unsigned long)at);
        for (i = 0; i < (length ? length : 4); i++)
            printf(" %02X", at[i]);
        printf("\n");
    }
    for (;;)
        pause();
}
