/* Stand-in for user32.dll (Windows) on Linux/Mono under X11 (Xvfb): only the user32 functions
 * AlviDor calls. Loaded through <dllmap dll="user32.dll"/"user32"/"User32.dll" target="libuser32.so"/>
 * in AlviDor.exe.config.
 *   GetLastInputInfo   frmHome/frmKHome checkLogOut: idle time from the X server (MIT-SCREEN-SAVER
 *                      extension, XScreenSaverQueryInfo). dwTime is "now - idle" on the clock Mono
 *                      uses for Environment.TickCount on Linux (CLOCK_MONOTONIC_COARSE, ms, 32 bits).
 *   GetAsyncKeyState   frmTastieraNumerica (Keys.ControlKey): key state from XQueryKeymap; 0x8000 set
 *                      while the key is down. Only the modifier keys are mapped; the "pressed since
 *                      the last call" bit is never set.
 *   FindWindow         mdlMain (remote-assistance window "Supremo"): searches the top-level X windows
 *                      (client windows, topmost first) by _NET_WM_NAME / WM_NAME and, if a class is
 *                      given, WM_CLASS (class or instance name), case-insensitive like Windows (ASCII letters only).
 *                      The handle is the X window id (fits an Integer).
 *   SetForegroundWindow  raise + _NET_ACTIVE_WINDOW request + input focus.
 *   ShowWindow         SW_HIDE withdraws, the minimize codes iconify, every other code maps and raises;
 *                      returns nonzero if the window was mapped before. SW_MAXIMIZE is not done.
 * The library keeps its own X connection (DISPLAY), separate from the one of Mono's WinForms. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <pthread.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/Xatom.h>
#include <X11/keysym.h>
#include <X11/extensions/scrnsaver.h>

static pthread_mutex_t blocco = PTHREAD_MUTEX_INITIALIZER;
static Display *dpy;

/* Called with blocco held. */
static Display *display(void)
{
    if (!dpy)
        dpy = XOpenDisplay(NULL);
    return dpy;
}

/* BadWindow and similar errors on our connection are caught here, not by Mono's handler. */
static XErrorHandler gestore_prec;
static int errore_x;
static int intercetta(Display *d, XErrorEvent *e)
{
    if (d == dpy) {
        errore_x = e->error_code;
        return 0;
    }
    return gestore_prec ? gestore_prec(d, e) : 0;
}
static void inizio_trap(void)
{
    XSync(dpy, False);
    errore_x = 0;
    gestore_prec = XSetErrorHandler(intercetta);
}
static int fine_trap(void)
{
    XSync(dpy, False);
    XSetErrorHandler(gestore_prec);
    return errore_x;
}

/* ---- GetLastInputInfo ---- */

typedef struct { unsigned int cbSize; unsigned int dwTime; } LASTINPUTINFO;

static unsigned long long tick_ms(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC_COARSE, &ts);
    return (unsigned long long)ts.tv_sec * 1000ULL + (unsigned long long)ts.tv_nsec / 1000000ULL;
}

int GetLastInputInfo(LASTINPUTINFO *lii)
{
    int ok = 0, ev, er;
    XScreenSaverInfo *info;

    if (!lii || lii->cbSize != sizeof(LASTINPUTINFO))
        return 0;
    pthread_mutex_lock(&blocco);
    if (display() && XScreenSaverQueryExtension(dpy, &ev, &er)) {
        info = XScreenSaverAllocInfo();
        if (info && XScreenSaverQueryInfo(dpy, DefaultRootWindow(dpy), info)) {
            lii->dwTime = (unsigned int)(tick_ms() - (unsigned long long)info->idle);
            ok = 1;
        }
        if (info)
            XFree(info);
    }
    pthread_mutex_unlock(&blocco);
    return ok;
}

/* ---- GetAsyncKeyState ---- */

static const struct { int vk; KeySym ks[2]; } tasti[] = {
    { 0x10, { XK_Shift_L, XK_Shift_R } },       /* VK_SHIFT / Keys.ShiftKey */
    { 0x11, { XK_Control_L, XK_Control_R } },   /* VK_CONTROL / Keys.ControlKey */
    { 0x12, { XK_Alt_L, XK_Alt_R } },           /* VK_MENU / Keys.Menu */
    { 0xA0, { XK_Shift_L, 0 } }, { 0xA1, { XK_Shift_R, 0 } },
    { 0xA2, { XK_Control_L, 0 } }, { 0xA3, { XK_Control_R, 0 } },
    { 0xA4, { XK_Alt_L, 0 } }, { 0xA5, { XK_Alt_R, 0 } },
};

short GetAsyncKeyState(int vKey)
{
    char mappa[32];
    short stato = 0;

    pthread_mutex_lock(&blocco);
    if (display()) {
        XQueryKeymap(dpy, mappa);
        for (unsigned int i = 0; i < sizeof tasti / sizeof tasti[0]; i++) {
            if (tasti[i].vk != vKey)
                continue;
            for (int j = 0; j < 2 && tasti[i].ks[j]; j++) {
                KeyCode kc = XKeysymToKeycode(dpy, tasti[i].ks[j]);
                if (kc && (mappa[kc / 8] & (1 << (kc % 8))))
                    stato = (short)0x8000;
            }
        }
    }
    pthread_mutex_unlock(&blocco);
    return stato;
}

/* ---- FindWindow / SetForegroundWindow / ShowWindow ---- */

static int ha_wm_state(Window w)
{
    Atom wm_state = XInternAtom(dpy, "WM_STATE", False), tipo;
    int formato;
    unsigned long n, resto;
    unsigned char *dati = NULL;

    if (XGetWindowProperty(dpy, w, wm_state, 0, 0, False, AnyPropertyType, &tipo, &formato, &n, &resto,
                           &dati) != Success)
        return 0;
    if (dati)
        XFree(dati);
    return tipo != None;
}

/* A window manager puts the client window inside a frame; the client carries WM_STATE. */
static Window cerca_client(Window w, int profondita)
{
    Window radice, padre, *figli = NULL, trovata = 0;
    unsigned int n;

    if (ha_wm_state(w))
        return w;
    if (profondita > 3 || !XQueryTree(dpy, w, &radice, &padre, &figli, &n))
        return 0;
    for (unsigned int i = 0; i < n && !trovata; i++)
        trovata = cerca_client(figli[i], profondita + 1);
    if (figli)
        XFree(figli);
    return trovata;
}

/* Title as UTF-8, malloc'ed (free with free). */
static char *titolo(Window w)
{
    Atom net_name = XInternAtom(dpy, "_NET_WM_NAME", False), utf8 = XInternAtom(dpy, "UTF8_STRING", False);
    Atom tipo;
    int formato, cnt = 0;
    unsigned long n, resto;
    unsigned char *dati = NULL;
    XTextProperty tp;
    char **lista = NULL, *s = NULL;

    if (XGetWindowProperty(dpy, w, net_name, 0, 1024, False, utf8, &tipo, &formato, &n, &resto, &dati) == Success
        && tipo == utf8 && dati) {
        s = strdup((char *)dati);
        XFree(dati);
        return s;
    }
    if (dati)
        XFree(dati);
    if (XGetWMName(dpy, w, &tp) && tp.value) {
        if (Xutf8TextPropertyToTextList(dpy, &tp, &lista, &cnt) >= Success && cnt > 0 && lista)
            s = strdup(lista[0]);
        if (lista)
            XFreeStringList(lista);
        XFree(tp.value);
    }
    return s;
}

static int corrisponde(Window w, const char *classe, const char *nome)
{
    int ok = 1;

    if (nome) {
        char *t = titolo(w);
        ok = t && strcasecmp(t, nome) == 0;
        if (t)
            free(t);
    }
    if (ok && classe) {
        XClassHint ch = { NULL, NULL };
        ok = XGetClassHint(dpy, w, &ch)
             && ((ch.res_class && strcasecmp(ch.res_class, classe) == 0)
                 || (ch.res_name && strcasecmp(ch.res_name, classe) == 0));
        if (ch.res_class)
            XFree(ch.res_class);
        if (ch.res_name)
            XFree(ch.res_name);
    }
    return ok;
}

int FindWindow(const char *classe, const char *nome)
{
    Window radice, padre, *figli = NULL, trovata = 0;
    unsigned int n;

    pthread_mutex_lock(&blocco);
    if (display()) {
        inizio_trap();
        if (XQueryTree(dpy, DefaultRootWindow(dpy), &radice, &padre, &figli, &n)) {
            /* XQueryTree lists bottom to top; Windows answers the topmost match. */
            for (int i = (int)n - 1; i >= 0 && !trovata; i--) {
                Window c = cerca_client(figli[i], 0);
                if (!c)
                    c = figli[i];
                if (corrisponde(c, classe, nome))
                    trovata = c;
            }
            if (figli)
                XFree(figli);
        }
        fine_trap();
    }
    pthread_mutex_unlock(&blocco);
    return (int)trovata;
}

int SetForegroundWindow(int hwnd)
{
    XWindowAttributes wa;
    XEvent ev;
    int ok = 0;

    pthread_mutex_lock(&blocco);
    if (display() && hwnd) {
        inizio_trap();
        if (XGetWindowAttributes(dpy, (Window)hwnd, &wa)) {
            memset(&ev, 0, sizeof ev);
            ev.xclient.type = ClientMessage;
            ev.xclient.window = (Window)hwnd;
            ev.xclient.message_type = XInternAtom(dpy, "_NET_ACTIVE_WINDOW", False);
            ev.xclient.format = 32;
            ev.xclient.data.l[0] = 2;   /* source: pager-like request */
            ev.xclient.data.l[1] = CurrentTime;
            XSendEvent(dpy, DefaultRootWindow(dpy), False,
                       SubstructureRedirectMask | SubstructureNotifyMask, &ev);
            XRaiseWindow(dpy, (Window)hwnd);
            if (wa.map_state == IsViewable)
                XSetInputFocus(dpy, (Window)hwnd, RevertToParent, CurrentTime);
            ok = 1;
        }
        if (fine_trap())
            ok = 0;
    }
    pthread_mutex_unlock(&blocco);
    return ok;
}

int ShowWindow(int hwnd, int nCmdShow)
{
    XWindowAttributes wa;
    int era_visibile = 0;

    pthread_mutex_lock(&blocco);
    if (display() && hwnd) {
        inizio_trap();
        if (XGetWindowAttributes(dpy, (Window)hwnd, &wa)) {
            era_visibile = wa.map_state != IsUnmapped;
            switch (nCmdShow) {
            case 0:                                  /* SW_HIDE */
                XWithdrawWindow(dpy, (Window)hwnd, DefaultScreen(dpy));
                break;
            case 2: case 6: case 7: case 11:         /* SW_SHOWMINIMIZED, SW_MINIMIZE, SW_SHOWMINNOACTIVE, SW_FORCEMINIMIZE */
                XIconifyWindow(dpy, (Window)hwnd, DefaultScreen(dpy));
                break;
            default:                                 /* SW_SHOW, SW_RESTORE, SW_SHOWNORMAL, ... */
                XMapRaised(dpy, (Window)hwnd);
                break;
            }
        }
        fine_trap();
    }
    pthread_mutex_unlock(&blocco);
    return era_visibile;
}
