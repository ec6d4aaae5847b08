/* Stand-in for the user32/gdi32 text measuring that 017's ToolTipListBox calls (GetDC,
   GetTextExtentPoint32, ReleaseDC). As a Windows DC from GetDC carries the system font, a DC here
   is a connection to the X display with its "fixed" font, and text is measured in that font. */
#include <X11/Xlib.h>
#include <stdlib.h>
#include <string.h>

typedef struct { Display *display; XFontStruct *font; } DC;
typedef struct { int cx, cy; } SIZE;

void *GetDC(void *hWnd)
{
	DC *dc = calloc(1, sizeof *dc);
	dc->display = XOpenDisplay(NULL);
	if (dc->display) dc->font = XLoadQueryFont(dc->display, "fixed");
	return dc;
}

int ReleaseDC(void *hWnd, void *hdc)
{
	DC *dc = hdc;
	if (!dc) return 0;
	if (dc->font) XFreeFont(dc->display, dc->font);
	if (dc->display) XCloseDisplay(dc->display);
	free(dc);
	return 1;
}

/* The string comes as UTF-8; at most len of its bytes are measured. */
int GetTextExtentPoint32(void *hdc, const char *str, int len, SIZE *size)
{
	DC *dc = hdc;
	int n = strlen(str);
	if (!dc || !dc->font) return 0;
	if (len < n) n = len;
	size->cx = XTextWidth(dc->font, str, n);
	size->cy = dc->font->ascent + dc->font->descent;
	return 1;
}
