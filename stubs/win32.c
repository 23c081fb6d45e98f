/*
 * Stand-in for the Windows DLL functions that S-Album declares (KERNEL32.DLL, user32, shell32),
 * built as libwin32stub.so and mapped by the <dllmap> entries in src/App.config.
 * Only the functions the program calls:
 *   GetPrivateProfileInt, WritePrivateProfileString: read and write an INI file
 *     ([section] and key=value lines).
 *   SHFileOperationA with FO_DELETE: moves the named files or folders into the user's trash
 *     (~/.local/share/Trash).
 *   FindWindowA: with Explorer's class ("CabinetWClass"), the newest top-level window on the X
 *     display ($DISPLAY) whose process runs explorer.exe (the stand-in), found through the
 *     X-Resource extension; 0 when there is none.
 *   SetWindowPos: HWND_TOPMOST keeps the window above the others (_NET_WM_STATE_ABOVE through
 *     the window manager) and raises it; position and size stay, as SWP_NOMOVE | SWP_NOSIZE say.
 * Paths arrive with "\" separators and are used with "/".
 */
#include <errno.h>
#include <limits.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <time.h>
#include <X11/Xlib.h>
#include <X11/Xatom.h>
#include <X11/extensions/XRes.h>

static void unix_path(const char *in, char *out, size_t size)
{
    size_t i;
    for (i = 0; in[i] && i + 1 < size; i++)
        out[i] = in[i] == '\\' ? '/' : in[i];
    out[i] = '\0';
}

/* Reads the whole file; NULL when it cannot be read. */
static char *read_all(const char *path)
{
    FILE *f = fopen(path, "rb");
    char *buf;
    long n;
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    buf = malloc(n + 1);
    if (buf && fread(buf, 1, n, f) != (size_t)n) {
        free(buf);
        buf = NULL;
    }
    if (buf)
        buf[n] = '\0';
    fclose(f);
    return buf;
}

/* Copies a line's text without surrounding blanks and line ends. */
static void trimmed(const char *s, size_t len, char *out, size_t size)
{
    while (len && (*s == ' ' || *s == '\t')) {
        s++;
        len--;
    }
    while (len && (s[len - 1] == ' ' || s[len - 1] == '\t' || s[len - 1] == '\r'))
        len--;
    if (len >= size)
        len = size - 1;
    memcpy(out, s, len);
    out[len] = '\0';
}

/* Is this line "[section]"? */
static int is_section(const char *line, const char *section)
{
    size_t n = strlen(line);
    return n >= 2 && line[0] == '[' && line[n - 1] == ']' &&
           strlen(section) == n - 2 && strncasecmp(line + 1, section, n - 2) == 0;
}

/* Is this line "key=..."? Then *value points after the "=". */
static int is_key(const char *line, const char *key, const char **value)
{
    const char *eq = strchr(line, '=');
    size_t n;
    if (!eq || line[0] == '[')
        return 0;
    n = eq - line;
    while (n && (line[n - 1] == ' ' || line[n - 1] == '\t'))
        n--;
    if (strlen(key) != n || strncasecmp(line, key, n) != 0)
        return 0;
    *value = eq + 1;
    return 1;
}

int GetPrivateProfileInt(const char *app, const char *key, int def, const char *file)
{
    char path[PATH_MAX], line[4096];
    char *text, *p, *end;
    const char *value;
    int in_section = 0, result = def;

    unix_path(file, path, sizeof path);
    text = read_all(path);
    if (!text)
        return def;
    for (p = text; *p; p = *end ? end + 1 : end) {
        end = strchr(p, '\n');
        if (!end)
            end = p + strlen(p);
        trimmed(p, end - p, line, sizeof line);
        if (line[0] == '[')
            in_section = is_section(line, app);
        else if (in_section && is_key(line, key, &value)) {
            while (*value == ' ' || *value == '\t')
                value++;
            result = (int)strtol(value, NULL, 10);
            break;
        }
    }
    free(text);
    return result;
}

int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    char path[PATH_MAX], line[4096];
    char *text, *p, *end;
    const char *old;
    int in_section = 0, found_section = 0, done = 0;
    FILE *out;

    unix_path(file, path, sizeof path);
    text = read_all(path);
    out = fopen(path, "wb");
    if (!out) {
        free(text);
        return 0;
    }
    for (p = text; p && *p; p = *end ? end + 1 : end) {
        end = strchr(p, '\n');
        if (!end)
            end = p + strlen(p);
        trimmed(p, end - p, line, sizeof line);
        if (line[0] == '[') {
            /* The key is new: it goes at the end of its section. */
            if (in_section && !done) {
                fprintf(out, "%s=%s\r\n", key, value);
                done = 1;
            }
            in_section = is_section(line, app);
            found_section |= in_section;
        } else if (in_section && !done && is_key(line, key, &old)) {
            fprintf(out, "%s=%s\r\n", key, value);
            done = 1;
            continue;
        }
        if (line[0])
            fprintf(out, "%s\r\n", line);
    }
    if (!done) {
        if (!found_section)
            fprintf(out, "[%s]\r\n", app);
        fprintf(out, "%s=%s\r\n", key, value);
    }
    free(text);
    return fclose(out) == 0;
}

#pragma pack(push, 1)
typedef struct {
    void *hWnd;
    int wFunc;
    const char *pFrom;
    const char *pTo;
    int fFlags;
    int fAnyOperationsAborted;
    int hNameMappings;
    const char *lpszProgressTitle;
} SHFILEOPSTRUCTA;
#pragma pack(pop)

#define FO_DELETE 3

static int make_dirs(char *path)
{
    char *p;
    for (p = path + 1; *p; p++) {
        if (*p == '/') {
            *p = '\0';
            if (mkdir(path, 0700) != 0 && errno != EEXIST)
                return -1;
            *p = '/';
        }
    }
    return mkdir(path, 0700) != 0 && errno != EEXIST ? -1 : 0;
}

/* Moves one file or folder into the trash, with its .trashinfo record. */
static int trash(const char *name)
{
    char path[PATH_MAX], full[PATH_MAX], trash_dir[PATH_MAX], files[PATH_MAX], info[PATH_MAX];
    char dest[PATH_MAX], record[PATH_MAX], date[32];
    const char *base, *home = getenv("XDG_DATA_HOME");
    struct stat st;
    time_t now = time(NULL);
    FILE *f;
    int n;

    unix_path(name, path, sizeof path);
    while (strlen(path) > 1 && path[strlen(path) - 1] == '/')
        path[strlen(path) - 1] = '\0';
    if (lstat(path, &st) != 0 || !realpath(path, full))
        return 2;
    if (home && *home)
        snprintf(trash_dir, sizeof trash_dir, "%s/Trash", home);
    else
        snprintf(trash_dir, sizeof trash_dir, "%s/.local/share/Trash", getenv("HOME") ? getenv("HOME") : "");
    snprintf(files, sizeof files, "%s/files", trash_dir);
    snprintf(info, sizeof info, "%s/info", trash_dir);
    if (make_dirs(files) != 0 || make_dirs(info) != 0)
        return 5;

    base = strrchr(full, '/') + 1;
    snprintf(dest, sizeof dest, "%s/%s", files, base);
    snprintf(record, sizeof record, "%s/%s.trashinfo", info, base);
    for (n = 2; lstat(dest, &st) == 0 || lstat(record, &st) == 0; n++) {
        snprintf(dest, sizeof dest, "%s/%s.%d", files, base, n);
        snprintf(record, sizeof record, "%s/%s.%d.trashinfo", info, base, n);
    }
    strftime(date, sizeof date, "%Y-%m-%dT%H:%M:%S", localtime(&now));
    f = fopen(record, "w");
    if (!f)
        return 5;
    fprintf(f, "[Trash Info]\nPath=%s\nDeletionDate=%s\n", full, date);
    fclose(f);
    if (rename(full, dest) != 0) {
        remove(record);
        return 5;
    }
    return 0;
}

int SHFileOperationA(SHFILEOPSTRUCTA *op)
{
    const char *name;
    int result = 0;

    if (op->wFunc != FO_DELETE || !op->pFrom)
        return 1;
    /* pFrom is a list of names, each ended by a NUL, the last by two. */
    for (name = op->pFrom; *name; name += strlen(name) + 1)
        if (trash(name) != 0)
            result = 2;
    op->fAnyOperationsAborted = 0;
    return result;
}

/* X errors (a window that is gone) only make the call fail; Xlib's own handler would exit. */
static int ignore_x_error(Display *d, XErrorEvent *e)
{
    (void)d;
    (void)e;
    return 0;
}

/* Does this process run explorer.exe? Its command line names the program among its arguments. */
static int runs_explorer(pid_t pid)
{
    char path[64], cmdline[4096];
    const char *arg, *base;
    size_t n;
    FILE *f;

    snprintf(path, sizeof path, "/proc/%d/cmdline", (int)pid);
    f = fopen(path, "rb");
    if (!f)
        return 0;
    n = fread(cmdline, 1, sizeof cmdline - 1, f);
    fclose(f);
    cmdline[n] = '\0';
    for (arg = cmdline; arg < cmdline + n; arg += strlen(arg) + 1) {
        base = strrchr(arg, '/');
        if (strcasecmp(base ? base + 1 : arg, "explorer.exe") == 0)
            return 1;
    }
    return 0;
}

/* The process of the X client that made this window (X-Resource extension); 0 if unknown. */
static pid_t window_pid(Display *d, Window w)
{
    XResClientIdSpec spec = { w, XRES_CLIENT_ID_PID_MASK };
    XResClientIdValue *ids = NULL;
    long n = 0, i;
    pid_t pid = 0;

    if (XResQueryClientIds(d, 1, &spec, &n, &ids) != Success)
        return 0;
    for (i = 0; i < n && pid <= 0; i++)
        pid = XResGetClientPid(&ids[i]);
    XResClientIdsDestroy(n, ids);
    return pid > 0 ? pid : 0;
}

int FindWindowA(const char *class_name, const char *window_name)
{
    Display *d;
    Window root, parent, *wins = NULL, found = 0;
    unsigned int count = 0, i;
    int (*old)(Display *, XErrorEvent *);
    int event_base, error_base, format, listed;
    unsigned long n = 0, left;
    unsigned char *data = NULL;
    Atom type;
    XWindowAttributes attr;

    (void)window_name;
    if (!class_name || strcasecmp(class_name, "CabinetWClass") != 0 || !(d = XOpenDisplay(NULL)))
        return 0;
    old = XSetErrorHandler(ignore_x_error);
    if (XResQueryExtension(d, &event_base, &error_base)) {
        /* The window manager's client list, oldest first; without one, the root's children. */
        root = DefaultRootWindow(d);
        listed = XGetWindowProperty(d, root, XInternAtom(d, "_NET_CLIENT_LIST", False), 0, 65536,
                                    False, XA_WINDOW, &type, &format, &n, &left, &data) == Success &&
                 type == XA_WINDOW && n > 0;
        if (listed) {
            wins = (Window *)data;
            count = n;
        } else if (!XQueryTree(d, root, &root, &parent, &wins, &count))
            count = 0;
        for (i = 0; i < count; i++)
            if (XGetWindowAttributes(d, wins[i], &attr) && attr.map_state == IsViewable &&
                runs_explorer(window_pid(d, wins[i])))
                found = wins[i];
        if (data)
            XFree(data);
        else if (wins)
            XFree(wins);
    }
    XSync(d, False);
    XSetErrorHandler(old);
    XCloseDisplay(d);
    return (int)found;
}

#define HWND_TOPMOST (-1)

int SetWindowPos(int hwnd, int insert_after, int x, int y, int cx, int cy, int flags)
{
    Display *d;
    XEvent ev;
    XWindowAttributes attr;
    int (*old)(Display *, XErrorEvent *);
    int ok;

    (void)x; (void)y; (void)cx; (void)cy; (void)flags;
    if (insert_after != HWND_TOPMOST || !(d = XOpenDisplay(NULL)))
        return 0;
    old = XSetErrorHandler(ignore_x_error);
    ok = XGetWindowAttributes(d, (Window)hwnd, &attr);
    if (ok) {
        /* EWMH: ask the window manager to add the "above" state, then raise the window. */
        memset(&ev, 0, sizeof ev);
        ev.xclient.type = ClientMessage;
        ev.xclient.window = (Window)hwnd;
        ev.xclient.message_type = XInternAtom(d, "_NET_WM_STATE", False);
        ev.xclient.format = 32;
        ev.xclient.data.l[0] = 1; /* _NET_WM_STATE_ADD */
        ev.xclient.data.l[1] = XInternAtom(d, "_NET_WM_STATE_ABOVE", False);
        ev.xclient.data.l[3] = 1; /* asked by an application */
        XSendEvent(d, DefaultRootWindow(d), False, SubstructureRedirectMask | SubstructureNotifyMask, &ev);
        XRaiseWindow(d, (Window)hwnd);
    }
    XSync(d, False);
    XSetErrorHandler(old);
    XCloseDisplay(d);
    return ok != 0;
}
