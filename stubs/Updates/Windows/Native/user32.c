/* Stand-in for user32.dll (built as libuser32.so): ExitWindowsEx records the request instead of
   restarting; GetSystemMenu / DeleteMenu do nothing harmful; FindWindow, SendMessage and PostMessage
   reach Mono's WinForms windows through the X server.

   A Mono window handle is the X id of the form's client window, whose parent holds the title, and Mono
   turns a ClientMessage of type _SWF_PostMessageAtom (hwnd, msg, wParam, lParam) into a posted window
   message. The X protocol carries 32 bits per value, so an lParam pointer must lie below 4 GB: the
   COPYDATASTRUCT copies live in MAP_32BIT memory.
   WM_COPYDATA to a window of another process cannot point into that process's memory, so the data waits
   in a mailbox file (TORDEZO_USER32_DIR, default /tmp/tordezo-user32) and the window first gets a
   WM_COPYDATA whose COPYDATASTRUCT is empty: it is placed through /proc/<pid>/mem (root) in the unused,
   zero-filled end of the receiver's highest writable area below 4 GB (runtime code). Handling it, the
   receiver calls PostMessage, which loads this library there; PostMessage clears that empty structure
   and delivers the waiting data as a WM_COPYDATA in its own memory. The other process is one of the same
   program: same executable and the same .exe assemblies mapped; else the window is taken to be this
   process's own, and SendMessage posts a copy of the data directly. */
#include <dirent.h>
#include <dlfcn.h>
#include <fcntl.h>
#include <errno.h>
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/mman.h>
#include <sys/stat.h>
#include <time.h>
#include <unistd.h>

#define WM_COPYDATA 0x4A
#define ERROR_INVALID_WINDOW_HANDLE 1400

typedef unsigned long XID;
typedef struct _XDisplay Display;
typedef struct {
    int type; unsigned long serial; int send_event; Display *display; XID window;
    XID message_type; int format; union { char b[20]; short s[10]; long l[5]; } data;
} XClientMessageEvent;
typedef union { int type; XClientMessageEvent xclient; long pad[24]; } XEvent;

typedef struct { void *dwData; unsigned int cbData; void *lpData; } COPYDATASTRUCT;

static pthread_mutex_t x_lock = PTHREAD_MUTEX_INITIALIZER;
static Display *display;
static XID post_atom;
static Display *(*pXOpenDisplay)(const char *);
static XID (*pXDefaultRootWindow)(Display *);
static int (*pXQueryTree)(Display *, XID, XID *, XID *, XID **, unsigned int *);
static int (*pXFetchName)(Display *, XID, char **);
static int (*pXFree)(void *);
static int (*pXSendEvent)(Display *, XID, int, long, XEvent *);
static int (*pXFlush)(Display *);
static XID (*pXInternAtom)(Display *, const char *, int);

/* Opens this process's own connection to the X server named by DISPLAY. Called with x_lock held. */
static int connect_x(void)
{
    void *x11;
    if (display) return 1;
    x11 = dlopen("libX11.so.6", RTLD_NOW);
    if (!x11) return 0;
    pXOpenDisplay = dlsym(x11, "XOpenDisplay");
    pXDefaultRootWindow = dlsym(x11, "XDefaultRootWindow");
    pXQueryTree = dlsym(x11, "XQueryTree");
    pXFetchName = dlsym(x11, "XFetchName");
    pXFree = dlsym(x11, "XFree");
    pXSendEvent = dlsym(x11, "XSendEvent");
    pXFlush = dlsym(x11, "XFlush");
    pXInternAtom = dlsym(x11, "XInternAtom");
    display = pXOpenDisplay(NULL);
    if (!display) return 0;
    post_atom = pXInternAtom(display, "_SWF_PostMessageAtom", 0);
    return 1;
}

static int post(XID hwnd, long msg, long wParam, long lParam)
{
    XEvent e;
    int ok = 0;
    pthread_mutex_lock(&x_lock);
    if (connect_x()) {
        memset(&e, 0, sizeof e);
        e.xclient.type = 33; /* ClientMessage */
        e.xclient.window = hwnd;
        e.xclient.message_type = post_atom;
        e.xclient.format = 32;
        e.xclient.data.l[0] = (long)hwnd;
        e.xclient.data.l[1] = msg;
        e.xclient.data.l[2] = wParam;
        e.xclient.data.l[3] = lParam;
        ok = pXSendEvent(display, hwnd, 0, 0, &e) != 0;
        pXFlush(display);
    }
    pthread_mutex_unlock(&x_lock);
    if (!ok) errno = ERROR_INVALID_WINDOW_HANDLE;
    return ok;
}

/* ---- restart request ---- */

int ExitWindowsEx(unsigned int flags, unsigned int reason)
{
    const char *file = getenv("TORDEZO_EXITWINDOWS_LOG");
    char path[4096];
    FILE *f;
    if (file == NULL || *file == 0) {
        const char *config = getenv("XDG_CONFIG_HOME");
        if (config && *config) snprintf(path, sizeof path, "%s/ExitWindowsEx.log", config);
        else snprintf(path, sizeof path, "%s/.config/ExitWindowsEx.log", getenv("HOME") ? getenv("HOME") : "/tmp");
        file = path;
    }
    f = fopen(file, "a");
    if (f == NULL) return 0;
    fprintf(f, "%ld ExitWindowsEx flags=0x%X reason=0x%X\n", (long)time(NULL), flags, reason);
    fclose(f);
    return 1;
}

/* ---- system menu ---- */

int GetSystemMenu(int hWnd, int revert) { (void)revert; return hWnd ? hWnd : 1; }
int DeleteMenu(int hMenu, int position, int flags) { (void)hMenu; (void)position; (void)flags; return 1; }

/* ---- finding a window ---- */

static XID find(XID window, const char *title, int depth)
{
    XID root, parent, *children = NULL, found = 0;
    unsigned int count = 0, i;
    char *name = NULL;
    if (pXFetchName(display, window, &name) && name) {
        int match = strcmp(name, title) == 0;
        pXFree(name);
        if (match) {
            /* Mono's handle is the client window inside the titled one. */
            if (pXQueryTree(display, window, &root, &parent, &children, &count) && count > 0)
                found = children[0];
            else
                found = window;
            if (children) pXFree(children);
            return found;
        }
    }
    if (depth > 3 || !pXQueryTree(display, window, &root, &parent, &children, &count)) return 0;
    for (i = 0; i < count && !found; i++)
        found = find(children[i], title, depth + 1);
    if (children) pXFree(children);
    return found;
}

void *FindWindow(const char *className, const char *windowName)
{
    XID found = 0;
    (void)className;
    if (windowName == NULL) { errno = ERROR_INVALID_WINDOW_HANDLE; return NULL; }
    pthread_mutex_lock(&x_lock);
    if (connect_x())
        found = find(pXDefaultRootWindow(display), windowName, 0);
    pthread_mutex_unlock(&x_lock);
    if (!found) errno = ERROR_INVALID_WINDOW_HANDLE;
    return (void *)found;
}

void *FindWindowA(const char *className, const char *windowName) { return FindWindow(className, windowName); }

/* ---- WM_COPYDATA across processes ---- */

static const char *mailbox_dir(void)
{
    const char *dir = getenv("TORDEZO_USER32_DIR");
    return dir && *dir ? dir : "/tmp/tordezo-user32";
}

/* The program of a process: its executable and the .exe assemblies it has mapped (a managed program
   under mono maps its assemblies), as "exe|path.exe|path.exe|..." in the order of its maps. */
static int program_of(const char *pid, char *out, size_t size)
{
    char path[64], line[4600];
    size_t used;
    ssize_t n;
    FILE *f;
    snprintf(path, sizeof path, "/proc/%s/exe", pid);
    n = readlink(path, out, size - 1);
    if (n <= 0) return 0;
    out[n] = 0;
    used = (size_t)n;
    snprintf(path, sizeof path, "/proc/%s/maps", pid);
    f = fopen(path, "r");
    if (!f) return 0;
    while (fgets(line, sizeof line, f)) {
        char *file = strchr(line, '/');
        size_t len;
        if (!file) continue;
        file[strcspn(file, "\n")] = 0;
        len = strlen(file);
        if (len < 4 || strcasecmp(file + len - 4, ".exe") != 0) continue;
        if (strstr(out, file)) continue;
        if (used + len + 2 >= size) break;
        out[used++] = '|';
        memcpy(out + used, file, len + 1);
        used += len;
    }
    fclose(f);
    return 1;
}

/* Whether two program_of texts name the same executable and the same set of assemblies (a token is
   "|path", matched whole: followed by '|' or the end). */
static int same_program(const char *a, const char *b)
{
    const char *p;
    size_t exe = strcspn(a, "|");
    int count_a = 0, count_b = 0;
    if (exe != strcspn(b, "|") || strncmp(a, b, exe) != 0) return 0;
    for (p = b; *p; p++) if (*p == '|') count_b++;
    for (p = strchr(a, '|'); p; p = strchr(p + 1, '|')) {
        size_t len = strcspn(p + 1, "|") + 1;
        const char *q = b;
        int found = 0;
        while ((q = strstr(q, "|")) != NULL && !found) {
            found = strncmp(q, p, len) == 0 && (q[len] == '|' || q[len] == 0);
            q++;
        }
        if (!found) return 0;
        count_a++;
    }
    return count_a == count_b;
}

/* Another running process of the same program (same executable, same .exe assemblies mapped), the
   oldest one; 0 when there is none. */
static long other_instance(void)
{
    char self[8192], other[8192], path[64], stat[1024];
    DIR *proc = opendir("/proc");
    struct dirent *d;
    long best = 0;
    unsigned long long best_start = ~0ULL;
    if (!proc) return 0;
    if (!program_of("self", self, sizeof self)) { closedir(proc); return 0; }
    while ((d = readdir(proc)) != NULL) {
        char *end;
        long pid = strtol(d->d_name, &end, 10);
        unsigned long long start = 0;
        FILE *f;
        if (*end || pid <= 0 || pid == (long)getpid()) continue;
        if (!program_of(d->d_name, other, sizeof other) || !same_program(self, other)) continue;
        snprintf(path, sizeof path, "/proc/%ld/stat", pid);
        f = fopen(path, "r");
        if (f) {
            size_t n = fread(stat, 1, sizeof stat - 1, f);
            char *p;
            int field;
            fclose(f);
            stat[n] = 0;
            p = strrchr(stat, ')');
            for (field = 2; p && field < 22; field++) p = strchr(p + 1, ' ');
            if (p) start = strtoull(p + 1, NULL, 10);
        }
        if (start < best_start) { best_start = start; best = pid; }
    }
    closedir(proc);
    return best;
}

/* Places an empty COPYDATASTRUCT (byte count 0, data pointer to itself) in the other process, in the
   last 32 bytes of its highest writable mapping below 4 GB when those are still zero, unused. Returns
   its address there, or 0. */
static long place_empty(long pid)
{
    char path[64], line[512];
    unsigned long from, to, best = 0;
    unsigned char tail[64];
    long address;
    int fd, i;
    FILE *f;
    snprintf(path, sizeof path, "/proc/%ld/maps", pid);
    f = fopen(path, "r");
    if (!f) return 0;
    while (fgets(line, sizeof line, f)) {
        char perms[8];
        if (sscanf(line, "%lx-%lx %7s", &from, &to, perms) == 3 && to <= 0x100000000UL && perms[0] == 'r' && perms[1] == 'w')
            best = to;
    }
    fclose(f);
    if (!best) return 0;
    snprintf(path, sizeof path, "/proc/%ld/mem", pid);
    fd = open(path, O_RDWR);
    if (fd < 0) return 0;
    address = (long)best - 32;
    if (pread(fd, tail, sizeof tail, (off_t)(best - sizeof tail)) != (ssize_t)sizeof tail) { close(fd); return 0; }
    for (i = 0; i < (int)sizeof tail; i++)
        if (tail[i]) { close(fd); return 0; }
    if (pwrite(fd, &address, sizeof address, (off_t)(address + 16)) != (ssize_t)sizeof address) address = 0;
    close(fd);
    return address;
}

/* A copy of the COPYDATASTRUCT and its data in this process, kept until the next one replaces it. */
static COPYDATASTRUCT *keep(void *dwData, const void *data, unsigned int size)
{
    static COPYDATASTRUCT *last;
    static size_t last_size;
    size_t total = sizeof(COPYDATASTRUCT) + size + 2;
    COPYDATASTRUCT *cd = mmap(NULL, total, PROT_READ | PROT_WRITE, MAP_PRIVATE | MAP_ANONYMOUS | MAP_32BIT, -1, 0);
    if (cd == MAP_FAILED) return NULL;
    cd->dwData = dwData;
    cd->cbData = size;
    cd->lpData = (char *)(cd + 1);
    memcpy(cd->lpData, data, size);
    memset((char *)cd->lpData + size, 0, 2);
    if (last) munmap(last, last_size);
    last = cd;
    last_size = total;
    return cd;
}

static int send_copydata(XID hwnd, long wParam, const COPYDATASTRUCT *cd)
{
    long pid = other_instance(), empty;
    char path[4096], temp[4200];
    FILE *f;
    static unsigned int counter;
    if (pid == 0) {
        COPYDATASTRUCT *copy = keep(cd->dwData, cd->lpData, cd->cbData);
        return copy && post(hwnd, WM_COPYDATA, wParam, (long)copy);
    }
    empty = place_empty(pid);
    if (!empty) { errno = 5; return 0; }
    mkdir(mailbox_dir(), 0700);
    snprintf(path, sizeof path, "%s/%lx-%ld-%ld-%u.msg", mailbox_dir(), hwnd, (long)time(NULL), (long)getpid(), counter++);
    snprintf(temp, sizeof temp, "%s.tmp", path);
    f = fopen(temp, "wb");
    if (!f) return 0;
    fwrite(&empty, sizeof empty, 1, f);
    fwrite(&wParam, sizeof wParam, 1, f);
    fwrite(&cd->dwData, sizeof cd->dwData, 1, f);
    fwrite(cd->lpData, 1, cd->cbData, f);
    fclose(f);
    rename(temp, path);
    return post(hwnd, WM_COPYDATA, wParam, empty);
}

/* Delivers the data that other processes left for this window, as WM_COPYDATA in this process. */
static void deliver_mail(XID hwnd)
{
    char prefix[64], path[4096];
    DIR *dir = opendir(mailbox_dir());
    struct dirent *d;
    if (!dir) return;
    snprintf(prefix, sizeof prefix, "%lx-", hwnd);
    while ((d = readdir(dir)) != NULL) {
        FILE *f;
        long wParam = 0, empty = 0;
        void *dwData = NULL;
        char data[65536];
        size_t size;
        if (strncmp(d->d_name, prefix, strlen(prefix)) != 0 || strstr(d->d_name, ".tmp")) continue;
        snprintf(path, sizeof path, "%s/%s", mailbox_dir(), d->d_name);
        f = fopen(path, "rb");
        if (!f) continue;
        if (fread(&empty, sizeof empty, 1, f) == 1 && fread(&wParam, sizeof wParam, 1, f) == 1 && fread(&dwData, sizeof dwData, 1, f) == 1) {
            COPYDATASTRUCT *cd;
            if (empty && *(long *)(empty + 16) == empty)
                *(long *)(empty + 16) = 0;
            size = fread(data, 1, sizeof data, f);
            cd = keep(dwData, data, (unsigned int)size);
            if (cd) post(hwnd, WM_COPYDATA, wParam, (long)cd);
        }
        fclose(f);
        unlink(path);
    }
    closedir(dir);
}

long SendMessage(void *hWnd, unsigned int msg, void *wParam, void *lParam)
{
    if (msg == WM_COPYDATA && lParam)
        return send_copydata((XID)hWnd, (long)wParam, (const COPYDATASTRUCT *)lParam);
    /* Other messages are posted: the caller gets no result from the window. */
    return post((XID)hWnd, (long)msg, (long)wParam, (long)lParam);
}

long SendMessageA(void *hWnd, unsigned int msg, void *wParam, void *lParam) { return SendMessage(hWnd, msg, wParam, lParam); }

int PostMessage(void *hWnd, unsigned int msg, void *wParam, void *lParam)
{
    deliver_mail((XID)hWnd);
    return post((XID)hWnd, (long)msg, (long)wParam, (long)lParam);
}

int PostMessageA(void *hWnd, unsigned int msg, void *wParam, void *lParam) { return PostMessage(hWnd, msg, wParam, lParam); }
