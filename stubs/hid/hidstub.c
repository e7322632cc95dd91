/*
 * Stand-in for the Windows HID stack the pedal libraries call (setupapi.dll, hid.dll, the kernel32
 * file and event calls, user32 device notifications), for running under Mono on Linux. Mono maps
 * those DLL names here with <dllmap> entries in ControlPedales.dll.config and
 * CustomControlPedales.dll.config.
 *
 * Devices: the file named by OCTOPUS_HID_DEVICES, one device a line:
 *     <device path> <input report length> [<report file>]
 * e.g. \\?\hid#vid_07b4&pid_0218#7&1a2b&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030} 5
 * Blank lines and lines starting with # are skipped. Without a report file, the n-th device reads
 * "<list file>.<n>"; a relative report file is taken from the list file's folder.
 * Input reports: the lines appended to a device's report file after it was opened, one report a
 * line, hex bytes with the report ID first ("00 00 00 04 00"); a short line is padded with zeros.
 * Adding a line to the list plugs a device in, removing it unplugs it, and writing the list again
 * may have done either: a window registered with RegisterDeviceNotification then gets
 * WM_DEVICECHANGE (posted the way Mono's X11 driver posts messages, through libX11).
 * Strings arrive as Mono passes CharSet.Auto on Linux: one byte a character.
 */
#include <dlfcn.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <time.h>
#include <unistd.h>

typedef int BOOL;
typedef struct { uint32_t d1; uint16_t d2, d3; uint8_t d4[8]; } GUID;
typedef struct { uint32_t cbSize; GUID classGuid; uint32_t flags; uintptr_t reserved; } INTERFACE_DATA;
typedef struct { uintptr_t internal, internalHigh; uint32_t offset, offsetHigh; intptr_t hEvent; } OVERLAPPED;

static const GUID GUID_HID = {0x4D1E55B2, 0xF16F, 0x11CF, {0x88, 0xCB, 0x00, 0x11, 0x11, 0x00, 0x00, 0x30}};

#define MAXDEV 32
#define MAXREPORT 1024
#define SETS ((intptr_t)0x51 << 32) /* pointer-sized, as the HDEVINFO of a 64-bit process */
#define FILES 0x52000000
#define EVENTS 0x53000000
#define NOTIFY 0x54000000
#define WAIT_TIMEOUT 258
#define HIDP_STATUS_SUCCESS 0x00110000

typedef struct { char path[256]; int len; char feed[768]; } Device;
typedef struct { int used, n; Device dev[MAXDEV]; } DevSet;
typedef struct { int used, pending, blen; Device dev; long off; unsigned char *buf; intptr_t ev, h; } File;
typedef struct { intptr_t hwnd, id; } Reg;

static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;
static DevSet *sets[16];
static File files[64];
static Reg regs[32];
static int nregs, watching;
static intptr_t counter;

/* Reads the device list; returns the number of devices. */
static int read_list(Device *out)
{
    const char *list = getenv("OCTOPUS_HID_DEVICES");
    const char *slash;
    char line[2048], path[1024], feed[512];
    int n = 0, len, k;
    FILE *f;
    if (!list || !*list || !(f = fopen(list, "r")))
        return 0;
    slash = strrchr(list, '/');
    while (n < MAXDEV && fgets(line, sizeof line, f)) {
        k = sscanf(line, "%1023s %d %511s", path, &len, feed);
        if (k < 2 || path[0] == '#' || strlen(path) > 255 || len <= 0 || len > MAXREPORT)
            continue;
        strcpy(out[n].path, path);
        out[n].len = len;
        n++;
        if (k < 3)
            snprintf(out[n - 1].feed, sizeof out[n - 1].feed, "%s.%d", list, n);
        else if (feed[0] == '/' || !slash)
            snprintf(out[n - 1].feed, sizeof out[n - 1].feed, "%s", feed);
        else
            snprintf(out[n - 1].feed, sizeof out[n - 1].feed, "%.*s/%s", (int)(slash - list), list, feed);
    }
    fclose(f);
    return n;
}

static int listed(const char *path)
{
    Device *l = calloc(MAXDEV, sizeof *l);
    int i, n = read_list(l), found = 0;
    for (i = 0; i < n && !found; i++)
        found = strcasecmp(l[i].path, path) == 0;
    free(l);
    return found;
}

/* Takes the next complete report line after f->off into out; 1 if one was there. */
static int next_report(File *f, unsigned char *out)
{
    char line[4096], *p, *e;
    unsigned long v;
    int k = 0;
    size_t l;
    FILE *fp = fopen(f->dev.feed, "r");
    if (!fp)
        return 0;
    fseek(fp, f->off, SEEK_SET);
    while (k == 0 && fgets(line, sizeof line, fp) && (l = strlen(line)) > 0 && line[l - 1] == '\n') {
        f->off += l;
        memset(out, 0, f->dev.len);
        for (p = line; k < f->dev.len; p = e) {
            v = strtoul(p, &e, 16);
            if (e == p)
                break;
            out[k++] = (unsigned char)v;
        }
    }
    fclose(fp);
    return k > 0;
}

/* A handle value is never given out twice, so closing a handle again (a reader thread of the pedal
   libraries closes its handle when it ends) cannot close another device's handle. */
static File *file_of(intptr_t h)
{
    int i;
    for (i = 0; i < 64 && !(files[i].used && files[i].h == h); i++)
        ;
    return i < 64 ? &files[i] : NULL;
}

static DevSet *set_of(intptr_t h)
{
    intptr_t i = h - SETS;
    return i >= 0 && i < 16 ? sets[i] : NULL;
}

/* ---- setupapi.dll ---- */

intptr_t SetupDiGetClassDevs(const GUID *classGuid, const char *enumerator, int hwndParent, int flags)
{
    DevSet *s = calloc(1, sizeof *s);
    int i;
    if (classGuid && memcmp(classGuid, &GUID_HID, sizeof GUID_HID) == 0)
        s->n = read_list(s->dev);
    pthread_mutex_lock(&mu);
    for (i = 0; i < 16 && sets[i]; i++)
        ;
    if (i < 16)
        sets[i] = s;
    pthread_mutex_unlock(&mu);
    if (i == 16)
        free(s);
    return i < 16 ? SETS + i : -1;
}

BOOL SetupDiEnumDeviceInterfaces(intptr_t set, int devInfo, const GUID *classGuid, int index, INTERFACE_DATA *data)
{
    DevSet *s;
    int ok;
    pthread_mutex_lock(&mu);
    s = set_of(set);
    ok = s && data && index >= 0 && index < s->n;
    if (ok) {
        data->classGuid = GUID_HID;
        data->flags = 1; /* SPINT_ACTIVE */
        data->reserved = (uintptr_t)index + 1;
    }
    pthread_mutex_unlock(&mu);
    return ok;
}

/* The last argument (SP_DEVINFO_DATA) is left unfilled. */
BOOL SetupDiGetDeviceInterfaceDetail(intptr_t set, INTERFACE_DATA *data, char *detail, int size, int *required, intptr_t devInfo)
{
    DevSet *s;
    int i, need, ok = 0;
    pthread_mutex_lock(&mu);
    s = set_of(set);
    i = data ? (int)data->reserved - 1 : -1;
    if (s && i >= 0 && i < s->n) {
        need = 4 + (int)strlen(s->dev[i].path) + 1;
        if (required)
            *required = need;
        if (detail && size >= need) {
            strcpy(detail + 4, s->dev[i].path);
            ok = 1;
        }
    }
    pthread_mutex_unlock(&mu);
    return ok;
}

BOOL SetupDiDestroyDeviceInfoList(intptr_t set)
{
    DevSet *s;
    pthread_mutex_lock(&mu);
    s = set_of(set);
    if (s)
        sets[set - SETS] = NULL;
    pthread_mutex_unlock(&mu);
    free(s);
    return s != NULL;
}

/* ---- hid.dll ---- */

BOOL HidD_GetPreparsedData(intptr_t h, int **preparsed)
{
    File *f;
    pthread_mutex_lock(&mu);
    f = file_of(h);
    if (f && (*preparsed = malloc(sizeof(int))))
        **preparsed = f->dev.len;
    pthread_mutex_unlock(&mu);
    return f != NULL;
}

int HidP_GetCaps(int *preparsed, uint16_t *caps)
{
    if (!preparsed)
        return (int)0xC0110001; /* HIDP_STATUS_INVALID_PREPARSED_DATA */
    memset(caps, 0, 32 * sizeof *caps);
    caps[2] = (uint16_t)*preparsed; /* InputReportByteLength */
    return HIDP_STATUS_SUCCESS;
}

int HidP_GetValueCaps(int reportType, void *valueCaps, int *length, int *preparsed)
{
    if (length)
        *length = 0;
    return HIDP_STATUS_SUCCESS;
}

BOOL HidD_FreePreparsedData(int *preparsed)
{
    free(preparsed);
    return 1;
}

/* ---- kernel32 ---- */

intptr_t CreateFile(const char *name, uint32_t access, int share, void *security, int disposition, int flags, intptr_t templ)
{
    Device *l = calloc(MAXDEV, sizeof *l);
    int i, j, n = read_list(l);
    struct stat st;
    intptr_t h = -1;
    for (i = 0; name && i < n && strcasecmp(l[i].path, name) != 0; i++)
        ;
    pthread_mutex_lock(&mu);
    for (j = 0; j < 64 && files[j].used; j++)
        ;
    if (name && i < n && j < 64) {
        memset(&files[j], 0, sizeof files[j]);
        files[j].used = 1;
        files[j].dev = l[i];
        files[j].off = stat(l[i].feed, &st) == 0 ? (long)st.st_size : 0;
        h = files[j].h = FILES + (counter++ & 0xFFFFFF);
    }
    pthread_mutex_unlock(&mu);
    free(l);
    return h;
}

intptr_t CreateEvent(void *security, BOOL manualReset, BOOL initialState, const char *name)
{
    intptr_t h;
    pthread_mutex_lock(&mu);
    h = EVENTS + (counter++ & 0xFFFFFF);
    pthread_mutex_unlock(&mu);
    return h;
}

/* Completes at once when a report is waiting; otherwise the read stays pending on the handle and
   the wait on its event completes it. An unplugged device fails every read. */
BOOL ReadFile(intptr_t h, unsigned char *buf, int n, int *read, OVERLAPPED *ov)
{
    unsigned char rep[MAXREPORT];
    File *f;
    int done = 0, cnt;
    pthread_mutex_lock(&mu);
    f = file_of(h);
    if (f && listed(f->dev.path)) {
        cnt = n < f->dev.len ? n : f->dev.len;
        if (next_report(f, rep)) {
            memcpy(buf, rep, cnt);
            if (read)
                *read = cnt;
            if (ov) {
                ov->internal = 0;
                ov->internalHigh = cnt;
            }
            done = 1;
        } else {
            f->pending = 1;
            f->buf = buf;
            f->blen = cnt;
            f->ev = ov ? ov->hEvent : 0;
            if (ov)
                ov->internal = 0x103; /* STATUS_PENDING */
        }
    }
    pthread_mutex_unlock(&mu);
    return done;
}

int WaitForSingleObject(intptr_t h, int ms)
{
    unsigned char rep[MAXREPORT];
    struct timespec t0, t;
    File *f;
    int i, waited;
    clock_gettime(CLOCK_MONOTONIC, &t0);
    for (;;) {
        pthread_mutex_lock(&mu);
        for (f = NULL, i = 0; i < 64 && !f; i++)
            if (files[i].used && files[i].pending && files[i].ev == h)
                f = &files[i];
        if (f && next_report(f, rep) && listed(f->dev.path)) {
            memcpy(f->buf, rep, f->blen);
            f->pending = 0;
            pthread_mutex_unlock(&mu);
            return 0;
        }
        pthread_mutex_unlock(&mu);
        clock_gettime(CLOCK_MONOTONIC, &t);
        waited = (int)((t.tv_sec - t0.tv_sec) * 1000 + (t.tv_nsec - t0.tv_nsec) / 1000000);
        if (ms >= 0 && waited >= ms)
            return WAIT_TIMEOUT;
        usleep(f ? 10000 : 50000);
    }
}

BOOL CancelIo(intptr_t h)
{
    File *f;
    pthread_mutex_lock(&mu);
    f = file_of(h);
    if (f)
        f->pending = 0;
    pthread_mutex_unlock(&mu);
    return f != NULL;
}

BOOL CloseHandle(intptr_t h)
{
    File *f;
    pthread_mutex_lock(&mu);
    f = file_of(h);
    if (f)
        f->used = 0;
    pthread_mutex_unlock(&mu);
    return f != NULL || (h >= EVENTS && h < EVENTS + 0x1000000);
}

/* ---- user32 ---- */

/* Posts a message to a Mono WinForms window: Mono's X11 driver takes a ClientMessage of type
   _SWF_PostMessageAtom as (hwnd, msg, wParam, lParam). */
static void post(void *dpy, intptr_t hwnd, long msg, long wparam)
{
    static unsigned long (*internAtom)(void *, const char *, int);
    static int (*sendEvent)(void *, unsigned long, int, long, void *);
    static int (*flush)(void *);
    struct { int type; unsigned long serial; int sendEvent; void *display; unsigned long window, messageType; int format; long l[5]; } *ev;
    long xevent[24] = {0};
    void *x11;
    if (!internAtom && (x11 = dlopen("libX11.so.6", RTLD_NOW))) {
        internAtom = (unsigned long (*)(void *, const char *, int))dlsym(x11, "XInternAtom");
        sendEvent = (int (*)(void *, unsigned long, int, long, void *))dlsym(x11, "XSendEvent");
        flush = (int (*)(void *))dlsym(x11, "XFlush");
    }
    if (!internAtom || !sendEvent || !flush)
        return;
    ev = (void *)xevent;
    ev->type = 33; /* ClientMessage */
    ev->window = (unsigned long)hwnd;
    ev->messageType = internAtom(dpy, "_SWF_PostMessageAtom", 0);
    ev->format = 32;
    ev->l[0] = hwnd;
    ev->l[1] = msg;
    ev->l[2] = wparam;
    sendEvent(dpy, (unsigned long)hwnd, 0, 0, xevent);
    flush(dpy);
}

/* The list file's name, inode, size and time of change: a list written between two looks that
   names the same paths (a device plugged in and out again, or another list file) still counts as
   a change. */
static void stamp(char *out)
{
    const char *list = getenv("OCTOPUS_HID_DEVICES");
    struct stat st;
    if (list && stat(list, &st) == 0)
        snprintf(out, 1200, "%s %lu %ld %ld.%ld", list, (unsigned long)st.st_ino, (long)st.st_size, (long)st.st_mtim.tv_sec, st.st_mtim.tv_nsec);
    else
        strcpy(out, "-");
}

static void *watch(void *arg)
{
    Device *prev = arg, *cur = calloc(MAXDEV, sizeof *cur), *tmp;
    int np = watching - 1, nc, i, j, added, removed, touched, n;
    char was[1200], now[1200];
    Reg copy[32];
    void *x11 = dlopen("libX11.so.6", RTLD_NOW);
    void *(*openDisplay)(const char *) = x11 ? (void *(*)(const char *))dlsym(x11, "XOpenDisplay") : NULL;
    void *dpy = openDisplay ? openDisplay(NULL) : NULL;
    stamp(was);
    for (;;) {
        usleep(200000);
        stamp(now);
        touched = strcmp(now, was) != 0;
        strcpy(was, now);
        nc = read_list(cur);
        for (added = 0, i = 0; i < nc; i++) {
            for (j = 0; j < np && strcasecmp(cur[i].path, prev[j].path) != 0; j++)
                ;
            added |= j == np;
        }
        for (removed = 0, j = 0; j < np; j++) {
            for (i = 0; i < nc && strcasecmp(cur[i].path, prev[j].path) != 0; i++)
                ;
            removed |= i == nc;
        }
        pthread_mutex_lock(&mu);
        n = nregs;
        memcpy(copy, regs, sizeof copy);
        pthread_mutex_unlock(&mu);
        for (i = 0; dpy && i < n; i++) {
            if (added || (touched && !removed))
                post(dpy, copy[i].hwnd, 0x219, 0x8000);  /* WM_DEVICECHANGE, DBT_DEVICEARRIVAL */
            if (removed || (touched && !added))
                post(dpy, copy[i].hwnd, 0x219, 0x8004); /* DBT_DEVICEREMOVECOMPLETE */
        }
        tmp = prev;
        prev = cur;
        cur = tmp;
        np = nc;
    }
    return arg;
}

intptr_t RegisterDeviceNotification(intptr_t hwnd, void *filter, int flags)
{
    pthread_t t;
    intptr_t id = 0;
    pthread_mutex_lock(&mu);
    if (nregs < 32) {
        id = NOTIFY + (counter++ & 0xFFFFFF);
        regs[nregs].hwnd = hwnd;
        regs[nregs++].id = id;
    }
    if (!watching) {
        /* the first list is read here, so a device plugged in right after this call is an arrival */
        Device *first = calloc(MAXDEV, sizeof *first);
        watching = read_list(first) + 1;
        if (pthread_create(&t, NULL, watch, first) == 0)
            pthread_detach(t);
    }
    pthread_mutex_unlock(&mu);
    return id;
}

/* Takes the handle Register returned, or a window handle, which drops all of that window's. */
BOOL UnregisterDeviceNotification(intptr_t h)
{
    int i, j, removed = 0;
    pthread_mutex_lock(&mu);
    for (i = j = 0; i < nregs; i++) {
        if (regs[i].id == h || regs[i].hwnd == h)
            removed++;
        else
            regs[j++] = regs[i];
    }
    nregs = j;
    pthread_mutex_unlock(&mu);
    return removed > 0;
}
