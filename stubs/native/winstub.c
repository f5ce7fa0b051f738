/* Stands in for the Windows DLLs user32, gdi32, kernel32 and winmm (routed here by the dllmap entries of src/App.config). */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>

/* ---- user32 ---- */

/* Message ids registered by name, handed out from 0xC000 like Windows; the same name (any case) gets the same id. */
static char *msgnames[0x4000];
static int nmsgnames;

int RegisterWindowMessage(const char *name)
{
    int i;
    if (name == NULL || *name == 0)
        return 0;
    for (i = 0; i < nmsgnames; i++)
        if (strcasecmp(msgnames[i], name) == 0)
            return 0xC000 + i;
    if (nmsgnames == 0x4000)
        return 0;
    msgnames[nmsgnames] = strdup(name);
    return 0xC000 + nmsgnames++;
}

/* The windows belong to Mono's own message loop, which a native library cannot post into: nothing is posted. */
int PostMessage(intptr_t hwnd, int msg, intptr_t wparam, intptr_t lparam)
{
    return 0;
}

static int mutevalue;

/* WM_APPCOMMAND with APPCOMMAND_VOLUME_MUTE toggles the system mute (the winmm mixer's mute control below);
   every other message gets 0. */
intptr_t SendMessageW(intptr_t hwnd, int msg, intptr_t wparam, intptr_t lparam)
{
    if (msg == 0x319 && ((((uint32_t)lparam) >> 16) & 0x0FFF) == 8)
        mutevalue = !mutevalue;
    return 0;
}

intptr_t SendMessage(intptr_t hwnd, int msg, intptr_t wparam, intptr_t lparam)
{
    return SendMessageW(hwnd, msg, wparam, lparam);
}

/* Mono draws its own text caret; there is no native caret to hide. */
int HideCaret(intptr_t hwnd)
{
    return 0;
}

/* A Mono WinForms Control.Handle is the X window id of the control, so the "device context" is that window;
   GetDC(0) is the root window (the screen). */
static Display *dpy;

static Display *display(void)
{
    if (dpy == NULL)
        dpy = XOpenDisplay(NULL);
    return dpy;
}

intptr_t GetDC(intptr_t hwnd)
{
    if (hwnd != 0)
        return hwnd;
    if (display() == NULL)
        return 0;
    return (intptr_t)DefaultRootWindow(dpy);
}

int ReleaseDC(intptr_t hwnd, intptr_t hdc)
{
    return 1;
}

/* ---- gdi32 ---- */

static int ignoreerror(Display *d, XErrorEvent *e)
{
    return 0;
}

/* The colour at x,y of the window, read off the X display, as a COLORREF 0x00BBGGRR; 0xFFFFFFFF (CLR_INVALID)
   when the point is outside the window or the window is not shown. */
uint32_t GetPixel(intptr_t hdc, int x, int y)
{
    XImage *img;
    XColor c;
    int (*old)(Display *, XErrorEvent *);

    if (display() == NULL)
        return 0xFFFFFFFF;
    /* The error handler is process-wide (Mono's own X connection uses it too): ours only for this one call. */
    old = XSetErrorHandler(ignoreerror);
    img = XGetImage(dpy, (Window)hdc, x, y, 1, 1, AllPlanes, ZPixmap);
    XSetErrorHandler(old);
    if (img == NULL)
        return 0xFFFFFFFF;
    c.pixel = XGetPixel(img, 0, 0);
    XDestroyImage(img);
    XQueryColor(dpy, DefaultColormap(dpy, DefaultScreen(dpy)), &c);
    return (uint32_t)(c.red >> 8) | (uint32_t)(c.green >> 8) << 8 | (uint32_t)(c.blue >> 8) << 16;
}

/* ---- kernel32 ---- */

/* This host cannot wake itself from sleep: no waitable timer is made (NULL), and setting one fails. */
intptr_t CreateWaitableTimer(intptr_t attributes, int manualreset, const char *name)
{
    return 0;
}

int SetWaitableTimer(intptr_t timer, int64_t *duetime, int period, intptr_t routine, intptr_t arg, int resume)
{
    return 0;
}

/* The thread's execution state (ES_CONTINUOUS flags stay until changed); returns the previous one. */
static uint32_t execstate = 0x80000000u;

uint32_t SetThreadExecutionState(uint32_t flags)
{
    uint32_t prev = execstate;
    if (flags & 0x80000000u)
        execstate = flags;
    return prev;
}

/* ---- winmm ---- */

/* One mixer (id 0) with one destination line, the speakers, which has a volume control (0..65535) and a mute
   control; they hold what was set. Structures as the callers (src/Soundctl.vb) lay them out. */
#define MMSYSERR_NOERROR 0
#define MMSYSERR_BADDEVICEID 2
#define MIXERR_INVALLINE 1024
#define MIXERR_INVALCONTROL 1025
#define SPEAKERS 4
#define VOLUME 0x50030001
#define MUTE 0x20010002
#define LINEID 0xFFFF0000
#define VOLUMEID 1
#define MUTEID 2

typedef struct {
    int32_t cbStruct, dwDestination, dwSource, dwLineID, fdwLine, dwUser, dwComponentType, cChannels,
        cConnections, cControls;
    char szShortName[16], szName[64];
    int32_t dwType, dwDeviceID, wMid, wPid, vDriverVersion;
    char szPname[32];
} MIXERLINE;

typedef struct {
    int32_t cbStruct, dwLineID, dwControl, cControls, cbmxctrl;
    void *pamxctrl;
} MIXERLINECONTROLS;

typedef struct {
    int32_t cbStruct, dwControlID, dwControlType, fdwControl, cMultipleItems;
    char szShortName[16], szName[64];
    int32_t lMinimum, lMaximum, reserved[11];
} MIXERCONTROL;

typedef struct {
    int32_t cbStruct, dwControlID, cChannels, item, cbDetails;
    int32_t *paDetails;
} MIXERCONTROLDETAILS;

static int32_t volumevalue = 65535;

int64_t mixerGetNumDevs(void)
{
    return 1;
}

int32_t mixerOpen(int32_t *phmx, int32_t id, int32_t callback, int32_t instance, int32_t flags)
{
    if (id != 0)
        return MMSYSERR_BADDEVICEID;
    *phmx = 1;
    return MMSYSERR_NOERROR;
}

int32_t mixerClose(int32_t hmx)
{
    return MMSYSERR_NOERROR;
}

int32_t mixerGetLineInfoA(int32_t hmx, MIXERLINE *line, int32_t flags)
{
    if (line->dwComponentType != SPEAKERS)
        return MIXERR_INVALLINE;
    line->dwDestination = 0;
    line->dwSource = 0;
    line->dwLineID = LINEID;
    line->fdwLine = 1;
    line->cChannels = 1;
    line->cConnections = 0;
    line->cControls = 2;
    strcpy(line->szShortName, "Speakers");
    strcpy(line->szName, "Speakers");
    strcpy(line->szPname, "Null mixer");
    return MMSYSERR_NOERROR;
}

int32_t mixerGetLineControlsA(int32_t hmx, MIXERLINECONTROLS *lc, int32_t flags)
{
    MIXERCONTROL c;

    if (lc->dwLineID != (int32_t)LINEID)
        return MIXERR_INVALLINE;
    memset(&c, 0, sizeof c);
    c.cbStruct = sizeof c;
    c.dwControlType = lc->dwControl;
    if (lc->dwControl == VOLUME) {
        c.dwControlID = VOLUMEID;
        strcpy(c.szShortName, "Volume");
        strcpy(c.szName, "Speakers Volume");
        c.lMaximum = 65535;
    } else if (lc->dwControl == MUTE) {
        c.dwControlID = MUTEID;
        c.fdwControl = 1;
        strcpy(c.szShortName, "Mute");
        strcpy(c.szName, "Speakers Mute");
        c.lMaximum = 1;
    } else
        return MIXERR_INVALCONTROL;
    memcpy(lc->pamxctrl, &c, (size_t)lc->cbmxctrl < sizeof c ? (size_t)lc->cbmxctrl : sizeof c);
    return MMSYSERR_NOERROR;
}

int32_t mixerGetControlDetailsA(int32_t hmx, MIXERCONTROLDETAILS *cd, int32_t flags)
{
    if (cd->dwControlID == VOLUMEID)
        *cd->paDetails = volumevalue;
    else if (cd->dwControlID == MUTEID)
        *cd->paDetails = mutevalue;
    else
        return MIXERR_INVALCONTROL;
    return MMSYSERR_NOERROR;
}

int32_t mixerSetControlDetails(int32_t hmx, MIXERCONTROLDETAILS *cd, int32_t flags)
{
    if (cd->dwControlID == VOLUMEID)
        volumevalue = *cd->paDetails;
    else if (cd->dwControlID == MUTEID)
        mutevalue = *cd->paDetails != 0;
    else
        return MIXERR_INVALCONTROL;
    return MMSYSERR_NOERROR;
}

/* There is no recording device: opening one fails (MCIERR_WAVE_INPUTSUNSUITABLE), and any other command names
   a device that was never opened (MCIERR_INVALID_DEVICE_NAME). */
int mciSendString(const char *command, char *buffer, int size, intptr_t callback)
{
    if (strncasecmp(command, "open", 4) == 0)
        return 256 + 72;
    return 256 + 7;
}
