/*
 * Stand-in for the Windows host under Mono on Linux.
 *
 * 1. Paths. LD_PRELOADed, it rewrites each path that reaches libc through the calls Mono imports:
 *    "\" becomes "/", and a drive (a path component "X:", or the leading "/:" that names Mono's
 *    only drive "/") becomes the folder named by the environment variable WIN32_DRIVE.
 *    mkdir of such a path creates its missing parents, as one Windows CreateDirectory does.
 * 2. The Win32 entry points the program calls (kernel32, shell32, user32, wininet), with the data
 *    layouts its Declare statements give. The library is also found as libkernel32.so,
 *    libshell32.so, libuser32.so, libwininet.so and libWininet.so.
 * 3. The shell's "open with its program", a plain stand-in: a document on the drive (a path it
 *    rewrites, naming a regular file without execute bits) passes Mono's access(X_OK) check, and
 *    when Mono then execs it, the command "start" (stubs/bin) runs with the document's path.
 */
#define _GNU_SOURCE
#include <dirent.h>
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <fnmatch.h>
#include <ifaddrs.h>
#include <limits.h>
#include <net/if.h>
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/inotify.h>
#include <sys/stat.h>
#include <sys/statfs.h>
#include <sys/statvfs.h>
#include <sys/time.h>
#include <sys/types.h>
#include <unistd.h>
#include <utime.h>

#define BUF (PATH_MAX * 2)
#define REAL(ret, name, ...) \
    static ret (*real)(__VA_ARGS__); \
    if (!real) real = dlsym(RTLD_NEXT, name)

/* Writes the rewritten path into buf and returns it, or returns path itself when it names no
 * drive and holds no backslash. */
static const char *fix(const char *path, char *buf)
{
    if (!path || (!strchr(path, '\\') && !strchr(path, ':')))
        return path;
    char tmp[BUF];
    size_t n = strlen(path);
    if (n >= sizeof tmp)
        return path;
    for (size_t i = 0; i <= n; i++)
        tmp[i] = path[i] == '\\' ? '/' : path[i];
    const char *rest = NULL;
    if (tmp[0] == '/' && tmp[1] == ':' && (tmp[2] == '/' || tmp[2] == '\0'))
        rest = tmp + 2;
    for (size_t i = 0; !rest && i + 1 < n; i++)
        if ((i == 0 || tmp[i - 1] == '/') && ((tmp[i] | 32) >= 'a' && (tmp[i] | 32) <= 'z')
            && tmp[i + 1] == ':' && (tmp[i + 2] == '/' || tmp[i + 2] == '\0'))
            rest = tmp + i + 2;
    const char *drive = getenv("WIN32_DRIVE");
    if (rest && drive && *drive)
        snprintf(buf, BUF, "%s%s", drive, rest);
    else if (strchr(path, '\\'))
        snprintf(buf, BUF, "%s", tmp);
    else
        return path;
    return buf;
}

int open(const char *path, int flags, ...)
{
    REAL(int, "open", const char *, int, ...);
    char b[BUF];
    mode_t mode = 0;
    if (flags & (O_CREAT | O_TMPFILE)) {
        va_list ap;
        va_start(ap, flags);
        mode = va_arg(ap, mode_t);
        va_end(ap);
    }
    return real(fix(path, b), flags, mode);
}

FILE *fopen(const char *path, const char *mode)
{
    REAL(FILE *, "fopen", const char *, const char *);
    char b[BUF];
    return real(fix(path, b), mode);
}

#define ONE_PATH(ret, name, ...) \
    REAL(ret, #name, const char *, __VA_ARGS__); \
    char b[BUF]; \
    path = fix(path, b)

int stat(const char *path, struct stat *st) { ONE_PATH(int, stat, struct stat *); return real(path, st); }
int lstat(const char *path, struct stat *st) { ONE_PATH(int, lstat, struct stat *); return real(path, st); }

/* A document on the drive: its real path goes to buf. */
static int document(const char *path, char *buf)
{
    char b[BUF];
    struct stat st;
    const char *p = fix(path, b);
    return p != path && realpath(p, buf) && stat(buf, &st) == 0 && S_ISREG(st.st_mode) && !(st.st_mode & 0111);
}

int access(const char *path, int m)
{
    REAL(int, "access", const char *, int);
    char b[BUF];
    if ((m & X_OK) && document(path, b))
        return real(b, m & ~X_OK);
    return real(fix(path, b), m);
}

int execve(const char *path, char *const argv[], char *const envp[])
{
    REAL(int, "execve", const char *, char *const *, char *const *);
    char doc[BUF];
    if (document(path, doc)) {
        char *const start[] = {"start", doc, NULL};
        return execvpe("start", start, envp);
    }
    return real(path, argv, envp);
}

#define ONLY_PATH(ret, name) \
    ret name(const char *path) \
    { \
        REAL(ret, #name, const char *); \
        char b[BUF]; \
        return real(fix(path, b)); \
    }
ONLY_PATH(DIR *, opendir)
ONLY_PATH(int, rmdir)
ONLY_PATH(int, unlink)
int chmod(const char *path, mode_t m) { ONE_PATH(int, chmod, mode_t); return real(path, m); }
int utime(const char *path, const struct utimbuf *t) { ONE_PATH(int, utime, const struct utimbuf *); return real(path, t); }
int utimes(const char *path, const struct timeval t[2]) { ONE_PATH(int, utimes, const struct timeval *); return real(path, t); }
ssize_t readlink(const char *path, char *out, size_t n) { ONE_PATH(ssize_t, readlink, char *, size_t); return real(path, out, n); }
char *realpath(const char *path, char *out) { ONE_PATH(char *, realpath, char *); return real(path, out); }
int statfs(const char *path, struct statfs *st) { ONE_PATH(int, statfs, struct statfs *); return real(path, st); }
int statvfs(const char *path, struct statvfs *st) { ONE_PATH(int, statvfs, struct statvfs *); return real(path, st); }

int inotify_add_watch(int fd, const char *path, uint32_t mask)
{
    REAL(int, "inotify_add_watch", int, const char *, uint32_t);
    char b[BUF];
    return real(fd, fix(path, b), mask);
}

#define TWO_PATHS(name) \
    int name(const char *from, const char *to) \
    { \
        REAL(int, #name, const char *, const char *); \
        char b1[BUF], b2[BUF]; \
        return real(fix(from, b1), fix(to, b2)); \
    }
TWO_PATHS(rename)
TWO_PATHS(link)
TWO_PATHS(symlink)

int mkdir(const char *path, mode_t mode)
{
    REAL(int, "mkdir", const char *, mode_t);
    char b[BUF];
    const char *p = fix(path, b);
    if (p != path) /* a Windows path: create the missing parents first */
        for (char *s = b + 1; (s = strchr(s, '/')); s++) {
            *s = '\0';
            real(b, mode);
            *s = '/';
        }
    return real(p, mode);
}

/* ---- kernel32 ---- */

#pragma pack(push, 4)
typedef struct {
    int32_t dwFileAttributes;
    int64_t ftCreationTime, ftLastAccessTime, ftLastWriteTime;
    int32_t nFileSizeHigh, nFileSizeLow, dwReserved0, dwReserved1;
    char cFileName[260];
    char cAlternateFileName[14];
} WIN32_FIND_DATA;
#pragma pack(pop)

#define FILE_ATTRIBUTE_DIRECTORY 0x10
#define FILE_ATTRIBUTE_NORMAL 0x80

static struct finder { DIR *dir; char folder[BUF]; char pattern[NAME_MAX + 1]; } finders[64];

static int64_t filetime(time_t t) { return ((int64_t)t + 11644473600LL) * 10000000LL; }

static int attributes(const struct stat *st) { return S_ISDIR(st->st_mode) ? FILE_ATTRIBUTE_DIRECTORY : FILE_ATTRIBUTE_NORMAL; }

static int find_next(struct finder *f, WIN32_FIND_DATA *data)
{
    struct dirent *e;
    while ((e = readdir(f->dir))) {
        if (strcmp(f->pattern, "*.*") && strcmp(f->pattern, "*") && fnmatch(f->pattern, e->d_name, FNM_CASEFOLD))
            continue;
        char full[BUF * 2];
        struct stat st;
        snprintf(full, sizeof full, "%s/%s", f->folder, e->d_name);
        if (stat(full, &st))
            continue;
        memset(data, 0, sizeof *data);
        data->dwFileAttributes = attributes(&st);
        data->ftCreationTime = filetime(st.st_ctime);
        data->ftLastAccessTime = filetime(st.st_atime);
        data->ftLastWriteTime = filetime(st.st_mtime);
        data->nFileSizeHigh = (int32_t)((uint64_t)st.st_size >> 32);
        data->nFileSizeLow = (int32_t)(st.st_size & 0xffffffff);
        snprintf(data->cFileName, sizeof data->cFileName, "%s", e->d_name);
        return 1;
    }
    return 0;
}

int FindClose(int handle)
{
    if (handle < 1 || handle >= 64 || !finders[handle].dir)
        return 0;
    closedir(finders[handle].dir);
    finders[handle].dir = NULL;
    return 1;
}

int FindNextFileA(int handle, WIN32_FIND_DATA *data)
{
    if (handle < 1 || handle >= 64 || !finders[handle].dir)
        return 0;
    return find_next(&finders[handle], data);
}

int FindFirstFileA(const char *spec, WIN32_FIND_DATA *data)
{
    char b[BUF];
    const char *p = fix(spec, b);
    const char *slash = strrchr(p, '/');
    int h;
    for (h = 1; h < 64 && finders[h].dir; h++)
        ;
    if (h == 64)
        return -1;
    struct finder *f = &finders[h];
    snprintf(f->pattern, sizeof f->pattern, "%s", slash ? slash + 1 : p);
    snprintf(f->folder, sizeof f->folder, "%.*s", slash ? (int)(slash - p) : 1, slash ? p : ".");
    if (!*f->folder)
        strcpy(f->folder, "/");
    if (!(f->dir = opendir(f->folder)))
        return -1;
    if (!find_next(f, data)) {
        FindClose(h);
        return -1;
    }
    return h;
}

int GetDriveTypeA(const char *root)
{
    char b[BUF], path[BUF];
    snprintf(path, sizeof path, "%s\\", root ? root : "");
    struct stat st;
    const char *p = fix(path, b);
    return p != path && stat(p, &st) == 0 && S_ISDIR(st.st_mode) ? 3 : 1;
}

int GetFileAttributesA(const char *path)
{
    struct stat st;
    return stat(path, &st) ? -1 : attributes(&st);
}

/* ---- shell32, user32: no system image list, no Win32 messages, no system menu ---- */

int SHGetFileInfoA(const char *path, int attrs, void *info, int size, int flags) { return 0; }
int SendMessageA(void *hwnd, int msg, int wparam, int lparam) { return 0; }
void *GetSystemMenu(void *hwnd, int revert) { return NULL; }
int GetMenuItemCount(void *menu) { return 0; }
void *RemoveMenu(void *menu, int position, unsigned int flags) { return NULL; }
int DrawMenuBar(void *hwnd) { return 0; }

/* ---- wininet ---- */

#define INTERNET_CONNECTION_LAN 0x02
#define INTERNET_CONNECTION_OFFLINE 0x20
#define INTERNET_CONNECTION_CONFIGURED 0x40

/* The first non-loopback interface that is up with an address, or NULL. */
static const char *lan(char *name, size_t size)
{
    struct ifaddrs *all, *a;
    const char *found = NULL;
    if (getifaddrs(&all))
        return NULL;
    for (a = all; a && !found; a = a->ifa_next)
        if (a->ifa_addr && (a->ifa_flags & IFF_UP) && !(a->ifa_flags & IFF_LOOPBACK)) {
            snprintf(name, size, "%s", a->ifa_name);
            found = name;
        }
    freeifaddrs(all);
    return found;
}

int InternetGetConnectedStateExA(int *flags, char *name, int size, int reserved)
{
    char n[IF_NAMESIZE + 1];
    if (!lan(n, sizeof n)) {
        *flags = INTERNET_CONNECTION_OFFLINE;
        return 0;
    }
    *flags = INTERNET_CONNECTION_LAN | INTERNET_CONNECTION_CONFIGURED;
    if (name && size > 0)
        snprintf(name, size, "%s", n);
    return 1;
}

int InternetGetConnectedState(int *flags, int reserved)
{
    return InternetGetConnectedStateExA(flags, NULL, 0, reserved);
}

int InternetDial(void *hwnd, const char *connectoid, int flags, int *connection, int reserved)
{
    *connection = 1;
    return 0;
}
