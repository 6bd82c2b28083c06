/*
 * Stand-in for Windows' user32.dll, for running FlatAide under Mono on Linux.
 * Mono loads it in place of "user32"/"user32.dll" through the <dllmap> lines in src/App.config.
 * Build: cc -shared -fPIC -o libuser32.so stubs/user32.c  (src/FlatAide.vbproj runs this on build)
 *
 * It models one other program: the focuser program "アクティブ・フォーカス" (driven by cFocusInfinity.vb),
 * a top-level window holding a position label (#.###), a step edit (0.0##) and the ▼/△ buttons.
 * A click (BM_CLICK) on ▼ or △ moves the position down or up by the step. No camera-control
 * window (MaxIm DL, cMaximDL.vb) exists here, so FindWindow finds none.
 * Only the functions that cFocusInfinity.vb, cMaximDL.vb and cWindowInfo.vb call are here.
 * Strings are UTF-8: Mono marshals CharSet.Auto as ANSI (UTF-8) on Linux and looks up the "A" names.
 */
#include <stdio.h>
#include <string.h>
#include <stdint.h>

typedef int (*ENUMPROC)(intptr_t hwnd, int lparam);
typedef struct { int left, top, right, bottom; } RECT;
typedef struct { intptr_t hwnd, parent; const char *cls; char text[64]; RECT rc; } WIN;

#define WM_GETTEXT 0x000D
#define WM_GETTEXTLENGTH 0x000E
#define BM_CLICK 0x00F5

static WIN wins[] = {
    {0x1010, 0, "WindowsForms10.Window.8.app.0.378734a", "アクティブ・フォーカス", {100, 100, 340, 220}},
    {0x1011, 0x1010, "WindowsForms10.STATIC.app.0.378734a", "5.000", {110, 110, 190, 130}},
    {0x1012, 0x1010, "WindowsForms10.EDIT.app.0.378734a", "0.025", {200, 110, 260, 130}},
    {0x1013, 0x1010, "WindowsForms10.BUTTON.app.0.378734a", "▼", {110, 150, 170, 180}},
    {0x1014, 0x1010, "WindowsForms10.BUTTON.app.0.378734a", "△", {180, 150, 240, 180}},
};
#define NWIN (int)(sizeof(wins) / sizeof(wins[0]))
#define POS (&wins[1])
#define STEP (&wins[2])
static intptr_t foreground = 0;

static WIN *find(intptr_t h) {
    for (int i = 0; i < NWIN; i++) if (wins[i].hwnd == h) return &wins[i];
    return NULL;
}

int EnumWindows(ENUMPROC proc, int lparam) {
    for (int i = 0; i < NWIN; i++) if (wins[i].parent == 0 && !proc(wins[i].hwnd, lparam)) break;
    return 1;
}

int EnumChildWindows(intptr_t parent, ENUMPROC proc, int lparam) {
    for (int i = 0; i < NWIN; i++) if (wins[i].parent == parent && !proc(wins[i].hwnd, lparam)) break;
    return 1;
}

intptr_t FindWindowA(const char *cls, const char *title) {
    for (int i = 0; i < NWIN; i++)
        if (wins[i].parent == 0 && (!cls || !strcmp(cls, wins[i].cls)) && (!title || !strcmp(title, wins[i].text)))
            return wins[i].hwnd;
    return 0;
}

int GetClassNameA(intptr_t h, char *buf, int max) {
    WIN *w = find(h);
    if (!w || max <= 0) return 0;
    snprintf(buf, max, "%s", w->cls);
    return (int)strlen(buf);
}

int GetWindowRect(intptr_t h, RECT *rc) { WIN *w = find(h); if (!w) return 0; *rc = w->rc; return 1; }

int SetForegroundWindow(intptr_t h) { if (!find(h)) return 0; foreground = h; return 1; }

static void click(WIN *w) {
    double pos, step;
    if (sscanf(POS->text, "%lf", &pos) != 1 || sscanf(STEP->text, "%lf", &step) != 1) return;
    if (!strcmp(w->text, "△")) pos += step;
    else if (!strcmp(w->text, "▼")) pos -= step;
    else return;
    if (pos < 0) pos = 0;
    if (pos > 9.999) pos = 9.999;
    snprintf(POS->text, sizeof POS->text, "%.3f", pos);
}

intptr_t SendMessageA(intptr_t h, unsigned msg, intptr_t wparam, intptr_t lparam) {
    WIN *w = find(h);
    if (!w) return 0;
    switch (msg) {
    case WM_GETTEXTLENGTH: return (intptr_t)strlen(w->text);
    case WM_GETTEXT:
        if (wparam <= 0) return 0;
        snprintf((char *)lparam, wparam, "%s", w->text);
        return (intptr_t)strlen((char *)lparam);
    case BM_CLICK: click(w); return 0;
    }
    return 0;
}
