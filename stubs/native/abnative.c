/*
 * abnative.c -- stand-in for the native Windows DLLs the project calls through Declare/DllImport:
 *   kernel32  (ini files, named file mappings, RtlMoveMemory, CloseHandle, GetLastError, FormatMessageA),
 *   user32    (SendMessage),
 *   the vendor's AirBackCommons.dll   (EzCrypt, GetFingerPrint, GetInstallDateFromRegistry,
 *                                      GetActivationKeyFromRegistry, RX77CheckPermissions, RX77Restore,
 *                                      RX77CopyDACL),
 *   the vendor's AirBackMailerDll.dll (RX77mailerRestore).
 * Mono finds it through the dllmap entries of stubs/native/dllmap.config, copied next to every assembly as
 * <assembly>.config. Only the entry points the code calls are here.
 *
 * Strings: Ansi / Auto / LPTStr parameters arrive as UTF-8 under Mono, CharSet.Unicode ones as UTF-16.
 * Paths: '\' is a separator as on Windows (what MONO_IOMAP=all does for managed paths); nothing else changes.
 * ABNATIVE_DIR (default /tmp/abnative) holds the named mappings (map_<name>) and the install date (installdate).
 *
 * Build: gcc -shared -fPIC -O2 -o stubs/native/libabnative.so stubs/native/abnative.c
 */
#define _GNU_SOURCE
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>
#include <errno.h>
#include <time.h>
#include <fcntl.h>
#include <unistd.h>
#include <dirent.h>
#include <pthread.h>
#include <sys/types.h>
#include <sys/stat.h>
#include <sys/mman.h>
#include <sys/file.h>
#include <sys/time.h>

#define EXPORT __attribute__((visibility("default")))

typedef int32_t BOOL;
typedef uint32_t DWORD;
typedef uint16_t WCHAR;

/* Win32 error codes this stand-in sets */
#define ERROR_SUCCESS              0
#define ERROR_FILE_NOT_FOUND       2
#define ERROR_PATH_NOT_FOUND       3
#define ERROR_ACCESS_DENIED        5
#define ERROR_INVALID_HANDLE       6
#define ERROR_NOT_ENOUGH_MEMORY    8
#define ERROR_WRITE_PROTECT        19
#define ERROR_GEN_FAILURE          31
#define ERROR_SHARING_VIOLATION    32
#define ERROR_FILE_EXISTS          80
#define ERROR_INVALID_PARAMETER    87
#define ERROR_DISK_FULL            112
#define ERROR_INSUFFICIENT_BUFFER  122
#define ERROR_ALREADY_EXISTS       183
#define ERROR_FILENAME_EXCED_RANGE 206
#define ERROR_MORE_DATA            234
#define ERROR_DIRECTORY            267
#define ERROR_INVALID_ADDRESS      487
#define ERROR_IO_DEVICE            1117
#define ERROR_REQUEST_ABORTED      1235

/* ------------------------------------------------------------------------------------------------ */
/* last error                                                                                        */
/* ------------------------------------------------------------------------------------------------ */

static __thread DWORD g_last_error = 0;

static void set_error(DWORD e) { g_last_error = e; }

static DWORD win_error_from_errno(int e)
{
    switch (e) {
    case 0: return ERROR_SUCCESS;
    case ENOENT: return ERROR_FILE_NOT_FOUND;
    case ENOTDIR: return ERROR_PATH_NOT_FOUND;
    case EACCES: case EPERM: case EISDIR: return ERROR_ACCESS_DENIED;
    case EBADF: return ERROR_INVALID_HANDLE;
    case ENOMEM: return ERROR_NOT_ENOUGH_MEMORY;
    case EROFS: return ERROR_WRITE_PROTECT;
    case EBUSY: case ETXTBSY: return ERROR_SHARING_VIOLATION;
    case EEXIST: return ERROR_FILE_EXISTS;
    case EINVAL: return ERROR_INVALID_PARAMETER;
    case ENOSPC: case EDQUOT: return ERROR_DISK_FULL;
    case ENAMETOOLONG: return ERROR_FILENAME_EXCED_RANGE;
    case EIO: return ERROR_IO_DEVICE;
    default: return ERROR_GEN_FAILURE;
    }
}

/* ENOENT on a path whose folder is missing is ERROR_PATH_NOT_FOUND on Windows */
static void set_error_errno_path(int e, const char *path)
{
    if (e == ENOENT && path) {
        char *dir = strdup(path);
        char *slash = dir ? strrchr(dir, '/') : NULL;
        if (slash) {
            struct stat st;
            if (slash == dir) slash[1] = 0; else *slash = 0;
            if (stat(dir, &st) != 0 || !S_ISDIR(st.st_mode)) { free(dir); set_error(ERROR_PATH_NOT_FOUND); return; }
        }
        free(dir);
    }
    set_error(win_error_from_errno(e));
}

/* kernel32 GetLastError: the code the last call into this library set on this thread */
EXPORT DWORD GetLastError(void) { return g_last_error; }

struct msg_text { DWORD code; const char *ja; const char *en; };
static const struct msg_text g_messages[] = {
    { 0,    "この操作を正しく終了しました。", "The operation completed successfully." },
    { 2,    "指定されたファイルが見つかりません。", "The system cannot find the file specified." },
    { 3,    "指定されたパスが見つかりません。", "The system cannot find the path specified." },
    { 5,    "アクセスが拒否されました。", "Access is denied." },
    { 6,    "ハンドルが無効です。", "The handle is invalid." },
    { 8,    "このコマンドを実行するのに十分な記憶域がありません。", "Not enough memory resources are available to process this command." },
    { 19,   "メディアは書き込み禁止になっています。", "The media is write protected." },
    { 31,   "システムに接続されたデバイスが機能していません。", "A device attached to the system is not functioning." },
    { 32,   "プロセスはファイルにアクセスできません。別のプロセスが使用中です。", "The process cannot access the file because it is being used by another process." },
    { 80,   "ファイルがあります。", "The file exists." },
    { 87,   "パラメーターが間違っています。", "The parameter is incorrect." },
    { 112,  "ディスクに十分な空き領域がありません。", "There is not enough space on the disk." },
    { 122,  "システム コールに渡されるデータ領域が小さすぎます。", "The data area passed to a system call is too small." },
    { 183,  "既に存在するファイルを作成することはできません。", "Cannot create a file when that file already exists." },
    { 206,  "ファイル名または拡張子が長すぎます。", "The filename or extension is too long." },
    { 234,  "データがさらにあります。", "More data is available." },
    { 267,  "ディレクトリ名が無効です。", "The directory name is invalid." },
    { 487,  "無効なアドレスへアクセスしようとしました。", "Attempt to access invalid address." },
    { 1117, "I/O デバイス エラーが発生したため、要求を実行できませんでした。", "The request could not be performed because of an I/O device error." },
    { 1235, "要求は中止されました。", "The request was aborted." },
};

static int want_japanese(DWORD lang)
{
    const char *v;
    if ((lang & 0x3ff) == 0x11) return 1;           /* LANG_JAPANESE */
    if (lang != 0) return 0;                        /* any other explicit language: English */
    v = getenv("LC_ALL");
    if (!v || !*v) v = getenv("LC_MESSAGES");
    if (!v || !*v) v = getenv("LANG");
    return v && strncmp(v, "ja", 2) == 0;
}

/* kernel32 FormatMessageA with FORMAT_MESSAGE_FROM_SYSTEM: the system text of the code, CR LF ended as
   Windows gives it, into lpBuffer (nSize bytes). Returns the length written, 0 on failure. */
#define FORMAT_MESSAGE_ALLOCATE_BUFFER 0x100
#define FORMAT_MESSAGE_FROM_SYSTEM     0x1000
EXPORT DWORD FormatMessageA(DWORD dwFlags, void *lpSource, DWORD dwMessageId, DWORD dwLanguageId,
                            char *lpBuffer, DWORD nSize, void *Arguments)
{
    char text[256];
    const char *msg = NULL;
    size_t i, len;
    (void)lpSource; (void)Arguments;
    if (!(dwFlags & FORMAT_MESSAGE_FROM_SYSTEM) || (dwFlags & FORMAT_MESSAGE_ALLOCATE_BUFFER) || !lpBuffer) {
        set_error(ERROR_INVALID_PARAMETER);
        return 0;
    }
    for (i = 0; i < sizeof(g_messages) / sizeof(g_messages[0]); i++)
        if (g_messages[i].code == dwMessageId) { msg = want_japanese(dwLanguageId) ? g_messages[i].ja : g_messages[i].en; break; }
    if (msg) snprintf(text, sizeof(text), "%s\r\n", msg);
    else snprintf(text, sizeof(text), "error %u\r\n", (unsigned)dwMessageId);
    len = strlen(text);
    if (len + 1 > nSize) { set_error(ERROR_INSUFFICIENT_BUFFER); return 0; }
    memcpy(lpBuffer, text, len + 1);
    set_error(ERROR_SUCCESS);
    return (DWORD)len;
}

/* ------------------------------------------------------------------------------------------------ */
/* paths and strings                                                                                 */
/* ------------------------------------------------------------------------------------------------ */

/* A Windows-style path as Mono sees it with MONO_IOMAP=all: backslashes are separators. */
static char *map_path(const char *p)
{
    char *r, *q;
    if (!p) return NULL;
    r = strdup(p);
    if (!r) return NULL;
    for (q = r; *q; q++) if (*q == '\\') *q = '/';
    return r;
}

/* UTF-16 (CharSet.Unicode under Mono) to a mapped UTF-8 path */
static char *utf16_to_utf8(const WCHAR *w)
{
    size_t n = 0, i, o = 0;
    char *r;
    if (!w) return NULL;
    while (w[n]) n++;
    r = malloc(n * 3 + 1);
    if (!r) return NULL;
    for (i = 0; i < n; i++) {
        uint32_t c = w[i];
        if (c >= 0xD800 && c <= 0xDBFF && i + 1 < n && w[i + 1] >= 0xDC00 && w[i + 1] <= 0xDFFF) {
            c = 0x10000 + ((c - 0xD800) << 10) + (w[i + 1] - 0xDC00);
            i++;
        }
        if (c < 0x80) r[o++] = (char)c;
        else if (c < 0x800) { r[o++] = (char)(0xC0 | (c >> 6)); r[o++] = (char)(0x80 | (c & 0x3F)); }
        else if (c < 0x10000) { r[o++] = (char)(0xE0 | (c >> 12)); r[o++] = (char)(0x80 | ((c >> 6) & 0x3F)); r[o++] = (char)(0x80 | (c & 0x3F)); }
        else { r[o++] = (char)(0xF0 | (c >> 18)); r[o++] = (char)(0x80 | ((c >> 12) & 0x3F)); r[o++] = (char)(0x80 | ((c >> 6) & 0x3F)); r[o++] = (char)(0x80 | (c & 0x3F)); }
    }
    r[o] = 0;
    return r;
}

static char *wpath(const WCHAR *w)
{
    char *u = utf16_to_utf8(w), *r;
    if (!u) return NULL;
    r = map_path(u);
    free(u);
    return r;
}

static const char *native_dir(void)
{
    const char *d = getenv("ABNATIVE_DIR");
    return (d && *d) ? d : "/tmp/abnative";
}

/* mkdir -p */
static int make_dirs(const char *path)
{
    char *p = strdup(path), *s;
    int rc = 0;
    if (!p) return -1;
    for (s = p + 1; ; s++) {
        if (*s == '/' || *s == 0) {
            char c = *s;
            *s = 0;
            if (mkdir(p, 0777) != 0 && errno != EEXIST) { rc = -1; break; }
            *s = c;
            if (c == 0) break;
        }
    }
    free(p);
    return rc;
}

static char *native_file(const char *name)
{
    const char *d = native_dir();
    char *r;
    if (make_dirs(d) != 0) return NULL;
    r = malloc(strlen(d) + strlen(name) + 2);
    if (r) sprintf(r, "%s/%s", d, name);
    return r;
}

/* ------------------------------------------------------------------------------------------------ */
/* ini files (GetPrivateProfileString(A), GetPrivateProfileInt(A), WritePrivateProfileString(A))     */
/* ------------------------------------------------------------------------------------------------ */

struct ini_line { char *text; };     /* one line without its line end */
struct ini_file {
    struct ini_line *lines;
    size_t count, cap;
    int bom;                          /* the file started with a UTF-8 BOM */
};

static void ini_free(struct ini_file *f)
{
    size_t i;
    for (i = 0; i < f->count; i++) free(f->lines[i].text);
    free(f->lines);
    memset(f, 0, sizeof(*f));
}

static int ini_insert(struct ini_file *f, size_t at, const char *text, size_t len)
{
    char *t;
    if (f->count == f->cap) {
        size_t nc = f->cap ? f->cap * 2 : 32;
        struct ini_line *nl = realloc(f->lines, nc * sizeof(*nl));
        if (!nl) return -1;
        f->lines = nl;
        f->cap = nc;
    }
    t = malloc(len + 1);
    if (!t) return -1;
    memcpy(t, text, len);
    t[len] = 0;
    memmove(f->lines + at + 1, f->lines + at, (f->count - at) * sizeof(*f->lines));
    f->lines[at].text = t;
    f->count++;
    return 0;
}

static void ini_remove(struct ini_file *f, size_t at)
{
    free(f->lines[at].text);
    memmove(f->lines + at, f->lines + at + 1, (f->count - at - 1) * sizeof(*f->lines));
    f->count--;
}

/* Reads the whole file from fd into lines (CR LF, LF or CR ends). */
static int ini_parse_fd(int fd, struct ini_file *f)
{
    char *buf = NULL, *p, *end;
    size_t size = 0, cap = 0;
    ssize_t n;
    memset(f, 0, sizeof(*f));
    if (lseek(fd, 0, SEEK_SET) < 0) return -1;
    for (;;) {
        if (size + 4096 > cap) {
            char *nb = realloc(buf, cap = (cap ? cap * 2 : 8192));
            if (!nb) { free(buf); return -1; }
            buf = nb;
        }
        n = read(fd, buf + size, cap - size);
        if (n < 0) { if (errno == EINTR) continue; free(buf); return -1; }
        if (n == 0) break;
        size += (size_t)n;
    }
    p = buf;
    end = buf + size;
    if (size >= 3 && (unsigned char)p[0] == 0xEF && (unsigned char)p[1] == 0xBB && (unsigned char)p[2] == 0xBF) { f->bom = 1; p += 3; }
    while (p < end) {
        char *e = p;
        while (e < end && *e != '\r' && *e != '\n') e++;
        if (ini_insert(f, f->count, p, (size_t)(e - p)) != 0) { free(buf); ini_free(f); return -1; }
        if (e < end && *e == '\r') e++;
        if (e < end && *e == '\n') e++;
        p = e;
    }
    free(buf);
    return 0;
}

static const char *skip_ws(const char *s) { while (*s == ' ' || *s == '\t') s++; return s; }

/* Section name of a "[name]" line into out (trimmed); 0 when the line is no section header. */
static int ini_section_of(const char *line, const char **name, size_t *len)
{
    const char *s = skip_ws(line), *e;
    if (*s != '[') return 0;
    s = skip_ws(s + 1);
    e = strchr(s, ']');
    if (!e) e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t')) e--;
    *name = s;
    *len = (size_t)(e - s);
    return 1;
}

/* Key of a "key=value" line (trimmed); 0 when the line has no '='. value points after '=' (trimmed left). */
static int ini_key_of(const char *line, const char **key, size_t *klen, const char **value)
{
    const char *s = skip_ws(line), *eq = strchr(s, '='), *e;
    if (!eq) return 0;
    e = eq;
    while (e > s && (e[-1] == ' ' || e[-1] == '\t')) e--;
    *key = s;
    *klen = (size_t)(e - s);
    *value = skip_ws(eq + 1);
    return 1;
}

static int name_eq(const char *a, size_t alen, const char *b)
{
    const char *bs = skip_ws(b);
    size_t blen = strlen(bs);
    while (blen > 0 && (bs[blen - 1] == ' ' || bs[blen - 1] == '\t')) blen--;
    return alen == blen && strncasecmp(a, bs, alen) == 0;
}

/* Index of the section header line, or -1. */
static long ini_find_section(const struct ini_file *f, const char *section)
{
    size_t i, len;
    const char *name;
    for (i = 0; i < f->count; i++)
        if (ini_section_of(f->lines[i].text, &name, &len) && name_eq(name, len, section)) return (long)i;
    return -1;
}

/* One past the last line belonging to the section starting at header line sec. */
static size_t ini_section_end(const struct ini_file *f, size_t sec)
{
    size_t i, len;
    const char *name;
    for (i = sec + 1; i < f->count; i++)
        if (ini_section_of(f->lines[i].text, &name, &len)) break;
    return i;
}

/* Index of the key line within the section at header line sec, or -1. */
static long ini_find_key(const struct ini_file *f, size_t sec, const char *key, const char **value)
{
    size_t i, end = ini_section_end(f, sec), klen;
    const char *k, *v;
    for (i = sec + 1; i < end; i++)
        if (ini_key_of(f->lines[i].text, &k, &klen, &v) && name_eq(k, klen, key)) { if (value) *value = v; return (long)i; }
    return -1;
}

/* Opens an ini file for reading with a shared lock; -1 when it cannot. */
static int ini_open_read(const char *path)
{
    int fd = open(path, O_RDONLY | O_CLOEXEC);
    if (fd < 0) return -1;
    while (flock(fd, LOCK_SH) != 0 && errno == EINTR) ;
    return fd;
}

/* Appends a list item (double-NUL lists): returns 0 when it no longer fits. */
static int list_add(char *buf, DWORD size, DWORD *pos, const char *s, size_t len)
{
    if (*pos + len + 2 > size) {
        /* Windows: what fits, then two NULs; the return value is nSize - 2 */
        size_t room = (size > *pos + 2) ? size - *pos - 2 : 0;
        memcpy(buf + *pos, s, room < len ? room : len);
        *pos += (DWORD)(room < len ? room : len);
        return 0;
    }
    memcpy(buf + *pos, s, len);
    *pos += (DWORD)len;
    buf[(*pos)++] = 0;
    return 1;
}

static DWORD profile_string(const char *app, const char *key, const char *def, char *buf, DWORD size, const char *file)
{
    struct ini_file f;
    char *path;
    int fd;
    DWORD pos = 0;
    const char *value = NULL;
    size_t vlen, dlen;

    if (!buf || size == 0) { set_error(ERROR_INVALID_PARAMETER); return 0; }
    if (!file) { buf[0] = 0; set_error(ERROR_INVALID_PARAMETER); return 0; }
    path = map_path(file);
    fd = path ? ini_open_read(path) : -1;
    if (fd < 0) {
        set_error_errno_path(errno, path);
        memset(&f, 0, sizeof(f));
    } else {
        if (ini_parse_fd(fd, &f) != 0) memset(&f, 0, sizeof(f));
        close(fd);
        set_error(ERROR_SUCCESS);
    }
    free(path);

    if (!app || !key) {
        /* a list: section names (app NULL) or the keys of a section (key NULL), each NUL-ended, then NUL */
        size_t i, len;
        const char *name, *v;
        int full = 0;
        if (size < 2) { buf[0] = 0; ini_free(&f); return 0; }
        if (!app) {
            for (i = 0; i < f.count && !full; i++)
                if (ini_section_of(f.lines[i].text, &name, &len)) full = !list_add(buf, size, &pos, name, len);
        } else {
            long sec = ini_find_section(&f, app);
            if (sec >= 0) {
                size_t end = ini_section_end(&f, (size_t)sec);
                for (i = (size_t)sec + 1; i < end && !full; i++)
                    if (ini_key_of(f.lines[i].text, &name, &len, &v)) full = !list_add(buf, size, &pos, name, len);
            }
        }
        ini_free(&f);
        if (full) {
            buf[size - 2] = 0;
            buf[size - 1] = 0;
            set_error(ERROR_MORE_DATA);
            return size - 2;
        }
        buf[pos] = 0;
        if (pos == 0 && size > 1) buf[1] = 0;
        return pos;
    }

    {
        long sec = ini_find_section(&f, app);
        if (sec < 0 || ini_find_key(&f, (size_t)sec, key, &value) < 0) value = NULL;
    }
    if (value) {
        vlen = strlen(value);
        while (vlen > 0 && (value[vlen - 1] == ' ' || value[vlen - 1] == '\t')) vlen--;
        /* a value in matching quotes comes back without them */
        if (vlen >= 2 && (value[0] == '"' || value[0] == '\'') && value[vlen - 1] == value[0]) { value++; vlen -= 2; }
    } else {
        value = def ? def : "";
        vlen = strlen(value);
        while (vlen > 0 && value[vlen - 1] == ' ') vlen--;   /* Windows drops trailing blanks of the default */
        set_error(ERROR_FILE_NOT_FOUND);
    }
    dlen = vlen < size - 1 ? vlen : size - 1;
    /* a cut value ends on a whole UTF-8 character (the managed side reads the buffer as UTF-8) */
    if (dlen < vlen) while (dlen > 0 && ((unsigned char)value[dlen] & 0xC0) == 0x80) dlen--;
    memcpy(buf, value, dlen);
    buf[dlen] = 0;
    ini_free(&f);
    return (DWORD)dlen;
}

EXPORT DWORD GetPrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpDefault,
                                      char *lpReturnedString, DWORD nSize, const char *lpFileName)
{
    return profile_string(lpAppName, lpKeyName, lpDefault, lpReturnedString, nSize, lpFileName);
}

EXPORT DWORD GetPrivateProfileString(const char *lpAppName, const char *lpKeyName, const char *lpDefault,
                                     char *lpReturnedString, DWORD nSize, const char *lpFileName)
{
    return profile_string(lpAppName, lpKeyName, lpDefault, lpReturnedString, nSize, lpFileName);
}

/* The value as an integer (decimal, optional sign, stops at the first non-digit); nDefault when the key
   is missing or empty. */
EXPORT DWORD GetPrivateProfileIntA(const char *lpAppName, const char *lpKeyName, int32_t nDefault, const char *lpFileName)
{
    char buf[64];
    const char *s;
    long v = 0;
    int neg = 0;
    if (!lpAppName || !lpKeyName) return (DWORD)nDefault;
    if (profile_string(lpAppName, lpKeyName, "", buf, sizeof(buf), lpFileName) == 0) return (DWORD)nDefault;
    s = buf;
    while (*s == ' ' || *s == '\t') s++;
    if (*s == '-' || *s == '+') neg = (*s++ == '-');
    while (*s >= '0' && *s <= '9') { v = v * 10 + (*s - '0'); if (v > 0xFFFFFFFFL) break; s++; }
    return (DWORD)(neg ? -v : v);
}

EXPORT DWORD GetPrivateProfileInt(const char *lpAppName, const char *lpKeyName, int32_t nDefault, const char *lpFileName)
{
    return GetPrivateProfileIntA(lpAppName, lpKeyName, nDefault, lpFileName);
}

static int ini_write_fd(int fd, const struct ini_file *f)
{
    size_t i, total = 0, pos = 0;
    char *out;
    int rc = 0;
    for (i = 0; i < f->count; i++) total += strlen(f->lines[i].text) + 2;
    out = malloc(total + 4);
    if (!out) { errno = ENOMEM; return -1; }
    if (f->bom) { memcpy(out, "\xEF\xBB\xBF", 3); pos = 3; }
    for (i = 0; i < f->count; i++) {
        size_t l = strlen(f->lines[i].text);
        memcpy(out + pos, f->lines[i].text, l);
        pos += l;
        out[pos++] = '\r';
        out[pos++] = '\n';
    }
    if (ftruncate(fd, 0) != 0 || lseek(fd, 0, SEEK_SET) < 0) rc = -1;
    for (i = 0; rc == 0 && i < pos; ) {
        ssize_t n = write(fd, out + i, pos - i);
        if (n < 0) { if (errno == EINTR) continue; rc = -1; break; }
        i += (size_t)n;
    }
    free(out);
    return rc;
}

/* Sets key=value in [app] (creating file, section and key as needed); a NULL value deletes the key, a NULL
   key deletes the whole section. CR LF line ends as Windows writes them. */
static BOOL profile_write(const char *app, const char *key, const char *value, const char *file)
{
    struct ini_file f;
    char *path;
    int fd, changed = 0;
    long sec;

    if (!file) { set_error(ERROR_INVALID_PARAMETER); return 0; }
    if (!app) {
        /* all NULL only flushes the cache Windows keeps: nothing to do */
        if (!key && !value) { set_error(ERROR_SUCCESS); return 1; }
        set_error(ERROR_INVALID_PARAMETER);
        return 0;
    }
    path = map_path(file);
    if (!path) { set_error(ERROR_NOT_ENOUGH_MEMORY); return 0; }
    /* deleting from a file that is not there leaves nothing to do */
    fd = open(path, (key && value ? O_RDWR | O_CREAT : O_RDWR) | O_CLOEXEC, 0666);
    if (fd < 0 && errno == ENOENT && !(key && value)) { free(path); set_error(ERROR_SUCCESS); return 1; }
    if (fd < 0) { set_error_errno_path(errno, path); free(path); return 0; }
    free(path);
    while (flock(fd, LOCK_EX) != 0 && errno == EINTR) ;
    if (ini_parse_fd(fd, &f) != 0) { set_error(win_error_from_errno(errno)); close(fd); return 0; }

    sec = ini_find_section(&f, app);
    if (!key) {
        if (sec >= 0) {
            size_t end = ini_section_end(&f, (size_t)sec);
            while (end > (size_t)sec) ini_remove(&f, --end);
            changed = 1;
        }
    } else if (!value) {
        long k = sec >= 0 ? ini_find_key(&f, (size_t)sec, key, NULL) : -1;
        if (k >= 0) { ini_remove(&f, (size_t)k); changed = 1; }
    } else {
        size_t klen = strlen(key), vlen = strlen(value);
        char *line = malloc(klen + vlen + 2);
        if (!line) { ini_free(&f); close(fd); set_error(ERROR_NOT_ENOUGH_MEMORY); return 0; }
        if (sec < 0) {
            size_t slen = strlen(app);
            char *hdr = malloc(slen + 3);
            if (!hdr) { free(line); ini_free(&f); close(fd); set_error(ERROR_NOT_ENOUGH_MEMORY); return 0; }
            sprintf(hdr, "[%s]", app);
            ini_insert(&f, f.count, hdr, slen + 2);
            free(hdr);
            sec = (long)f.count - 1;
        }
        {
            const char *oldv;
            long k = ini_find_key(&f, (size_t)sec, key, &oldv);
            if (k >= 0) {
                /* keep the key as the file spells it */
                const char *kk; size_t kl; const char *vv;
                ini_key_of(f.lines[k].text, &kk, &kl, &vv);
                char *nl = malloc(kl + vlen + 2);
                if (nl) {
                    memcpy(nl, kk, kl);
                    nl[kl] = '=';
                    memcpy(nl + kl + 1, value, vlen + 1);
                    free(f.lines[k].text);
                    f.lines[k].text = nl;
                }
            } else {
                /* after the last non-blank line of the section */
                size_t end = ini_section_end(&f, (size_t)sec);
                while (end > (size_t)sec + 1 && *skip_ws(f.lines[end - 1].text) == 0) end--;
                memcpy(line, key, klen);
                line[klen] = '=';
                memcpy(line + klen + 1, value, vlen + 1);
                ini_insert(&f, end, line, klen + vlen + 1);
            }
        }
        free(line);
        changed = 1;
    }
    if (changed && ini_write_fd(fd, &f) != 0) {
        set_error(win_error_from_errno(errno));
        ini_free(&f);
        close(fd);
        return 0;
    }
    ini_free(&f);
    close(fd);
    set_error(ERROR_SUCCESS);
    return 1;
}

EXPORT BOOL WritePrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpString, const char *lpFileName)
{
    return profile_write(lpAppName, lpKeyName, lpString, lpFileName);
}

EXPORT BOOL WritePrivateProfileString(const char *lpAppName, const char *lpKeyName, const char *lpString, const char *lpFileName)
{
    return profile_write(lpAppName, lpKeyName, lpString, lpFileName);
}

/* ------------------------------------------------------------------------------------------------ */
/* named file mappings shared between processes                                                      */
/* ------------------------------------------------------------------------------------------------ */
/*
 * A page-file backed mapping named N is the file <ABNATIVE_DIR>/map_N ("Global\" and "Local\" prefixes
 * dropped, other '\' and '/' turned into '_'), mapped MAP_SHARED. Every process holding a handle or a view
 * keeps a shared flock on the file: a file nobody holds is a mapping whose last handle was closed, which
 * Windows has destroyed, so OpenFileMapping does not find it and CreateFileMapping starts it afresh
 * (zero-filled).
 */

#define INVALID_HANDLE_VALUE ((void *)(intptr_t)-1)
#define FILE_MAP_WRITE 0x0002
#define FILE_MAP_READ  0x0004
#define MAX_MAPPINGS 256
#define MAX_VIEWS 1024
#define HANDLE_BASE 0x4000

struct mapping { int used; int fd; uint64_t size; int refs; int handle_open; };
struct view { void *addr; size_t len; int map; };

static pthread_mutex_t g_map_lock = PTHREAD_MUTEX_INITIALIZER;
static struct mapping g_maps[MAX_MAPPINGS];
static struct view g_views[MAX_VIEWS];

static void *handle_of(int i) { return (void *)(intptr_t)(HANDLE_BASE + i * 4); }

static int index_of(void *h)
{
    intptr_t v = (intptr_t)h - HANDLE_BASE;
    if (v < 0 || v % 4 != 0 || v / 4 >= MAX_MAPPINGS) return -1;
    if (!g_maps[v / 4].used || !g_maps[v / 4].handle_open) return -1;
    return (int)(v / 4);
}

static void release_mapping(int i)
{
    if (--g_maps[i].refs == 0) {
        close(g_maps[i].fd);          /* drops the flock */
        memset(&g_maps[i], 0, sizeof(g_maps[i]));
    }
}

static char *mapping_path(const char *name)
{
    char *clean, *q, *path;
    if (strncasecmp(name, "Global\\", 7) == 0) name += 7;
    else if (strncasecmp(name, "Local\\", 6) == 0) name += 6;
    clean = malloc(strlen(name) + 5);
    if (!clean) return NULL;
    sprintf(clean, "map_%s", name);
    for (q = clean; *q; q++) if (*q == '\\' || *q == '/') *q = '_';
    path = native_file(clean);
    free(clean);
    return path;
}

/* A new handle for fd (already holding its shared lock). */
static void *new_handle(int fd, uint64_t size)
{
    int i;
    for (i = 0; i < MAX_MAPPINGS; i++) {
        if (!g_maps[i].used) {
            g_maps[i].used = 1;
            g_maps[i].fd = fd;
            g_maps[i].size = size;
            g_maps[i].refs = 1;
            g_maps[i].handle_open = 1;
            return handle_of(i);
        }
    }
    close(fd);
    set_error(ERROR_NOT_ENOUGH_MEMORY);
    return NULL;
}

/* Opens the mapping file; *live tells whether another holder keeps it alive. The fd returned holds a shared
   lock, or an exclusive one when !*live (the caller resets the file, then downgrades). */
static int open_mapping_file(const char *path, int create, int *live)
{
    int fd = open(path, (create ? O_RDWR | O_CREAT : O_RDWR) | O_CLOEXEC, 0666);
    if (fd < 0) return -1;
    if (flock(fd, LOCK_EX | LOCK_NB) == 0) {
        *live = 0;
    } else {
        *live = 1;
        while (flock(fd, LOCK_SH) != 0 && errno == EINTR) ;
    }
    return fd;
}

static void *create_mapping(void *hFile, DWORD flProtect, DWORD sizeHigh, DWORD sizeLow, const char *name)
{
    uint64_t size = ((uint64_t)sizeHigh << 32) | sizeLow;
    char *path;
    int fd, live = 0;
    struct stat st;
    void *h;
    (void)flProtect;

    if (hFile != INVALID_HANDLE_VALUE) { set_error(ERROR_INVALID_HANDLE); return NULL; }   /* only page-file backed */
    if (size == 0) { set_error(ERROR_INVALID_PARAMETER); return NULL; }
    pthread_mutex_lock(&g_map_lock);
    if (!name) {
        /* unnamed: private to this process */
        char tmpl[4096];
        snprintf(tmpl, sizeof(tmpl), "%s/anon_XXXXXX", native_dir());
        make_dirs(native_dir());
        fd = mkostemp(tmpl, O_CLOEXEC);
        if (fd >= 0) unlink(tmpl);
        if (fd < 0 || ftruncate(fd, (off_t)size) != 0) {
            set_error(win_error_from_errno(errno));
            if (fd >= 0) close(fd);
            pthread_mutex_unlock(&g_map_lock);
            return NULL;
        }
        h = new_handle(fd, size);
        if (h) set_error(ERROR_SUCCESS);
        pthread_mutex_unlock(&g_map_lock);
        return h;
    }
    path = mapping_path(name);
    fd = path ? open_mapping_file(path, 1, &live) : -1;
    if (fd < 0) {
        set_error(path ? win_error_from_errno(errno) : ERROR_NOT_ENOUGH_MEMORY);
        free(path);
        pthread_mutex_unlock(&g_map_lock);
        return NULL;
    }
    free(path);
    if (!live) {
        /* a new object: fresh zero-filled contents of the size asked for */
        if (ftruncate(fd, 0) != 0 || ftruncate(fd, (off_t)size) != 0) {
            set_error(win_error_from_errno(errno));
            close(fd);
            pthread_mutex_unlock(&g_map_lock);
            return NULL;
        }
        flock(fd, LOCK_SH);
        h = new_handle(fd, size);
        if (h) set_error(ERROR_SUCCESS);
    } else {
        /* the existing object, with its own size; Windows reports ERROR_ALREADY_EXISTS */
        if (fstat(fd, &st) != 0) { set_error(win_error_from_errno(errno)); close(fd); pthread_mutex_unlock(&g_map_lock); return NULL; }
        h = new_handle(fd, (uint64_t)st.st_size);
        if (h) set_error(ERROR_ALREADY_EXISTS);
    }
    pthread_mutex_unlock(&g_map_lock);
    return h;
}

EXPORT void *CreateFileMapping(void *hFile, void *lpAttributes, DWORD flProtect, DWORD dwMaximumSizeHigh,
                               DWORD dwMaximumSizeLow, const char *lpName)
{
    (void)lpAttributes;
    return create_mapping(hFile, flProtect, dwMaximumSizeHigh, dwMaximumSizeLow, lpName);
}

EXPORT void *CreateFileMappingA(void *hFile, void *lpAttributes, DWORD flProtect, DWORD dwMaximumSizeHigh,
                                DWORD dwMaximumSizeLow, const char *lpName)
{
    (void)lpAttributes;
    return create_mapping(hFile, flProtect, dwMaximumSizeHigh, dwMaximumSizeLow, lpName);
}

static void *open_mapping(const char *name)
{
    char *path;
    int fd, live = 0;
    struct stat st;
    void *h;
    if (!name) { set_error(ERROR_INVALID_PARAMETER); return NULL; }
    pthread_mutex_lock(&g_map_lock);
    path = mapping_path(name);
    fd = path ? open_mapping_file(path, 0, &live) : -1;
    free(path);
    if (fd < 0 || !live) {
        /* absent, or left behind by processes that have all gone */
        if (fd >= 0) close(fd);
        set_error(ERROR_FILE_NOT_FOUND);
        pthread_mutex_unlock(&g_map_lock);
        return NULL;
    }
    if (fstat(fd, &st) != 0) { set_error(win_error_from_errno(errno)); close(fd); pthread_mutex_unlock(&g_map_lock); return NULL; }
    h = new_handle(fd, (uint64_t)st.st_size);
    if (h) set_error(ERROR_SUCCESS);
    pthread_mutex_unlock(&g_map_lock);
    return h;
}

EXPORT void *OpenFileMapping(DWORD dwDesiredAccess, BOOL bInheritHandle, const char *lpName)
{
    (void)dwDesiredAccess; (void)bInheritHandle;
    return open_mapping(lpName);
}

EXPORT void *OpenFileMappingA(DWORD dwDesiredAccess, BOOL bInheritHandle, const char *lpName)
{
    (void)dwDesiredAccess; (void)bInheritHandle;
    return open_mapping(lpName);
}

/* A view of the mapping: dwNumberOfBytesToMap 0 maps from the offset to the end. The offset must be a
   multiple of the 64 KB allocation granularity as on Windows. */
EXPORT void *MapViewOfFile(void *hFileMappingObject, DWORD dwDesiredAccess, DWORD dwFileOffsetHigh,
                           DWORD dwFileOffsetLow, DWORD dwNumberOfBytesToMap)
{
    uint64_t off = ((uint64_t)dwFileOffsetHigh << 32) | dwFileOffsetLow, len;
    int i, v, prot;
    void *addr;
    pthread_mutex_lock(&g_map_lock);
    i = index_of(hFileMappingObject);
    if (i < 0) { set_error(ERROR_INVALID_HANDLE); pthread_mutex_unlock(&g_map_lock); return NULL; }
    if (off % 65536 != 0 || off >= g_maps[i].size) { set_error(ERROR_INVALID_PARAMETER); pthread_mutex_unlock(&g_map_lock); return NULL; }
    len = dwNumberOfBytesToMap ? dwNumberOfBytesToMap : g_maps[i].size - off;
    if (off + len > g_maps[i].size) { set_error(ERROR_ACCESS_DENIED); pthread_mutex_unlock(&g_map_lock); return NULL; }
    for (v = 0; v < MAX_VIEWS && g_views[v].addr; v++) ;
    if (v == MAX_VIEWS) { set_error(ERROR_NOT_ENOUGH_MEMORY); pthread_mutex_unlock(&g_map_lock); return NULL; }
    prot = (dwDesiredAccess & FILE_MAP_WRITE) ? PROT_READ | PROT_WRITE : PROT_READ;
    addr = mmap(NULL, (size_t)len, prot, MAP_SHARED, g_maps[i].fd, (off_t)off);
    if (addr == MAP_FAILED) { set_error(win_error_from_errno(errno)); pthread_mutex_unlock(&g_map_lock); return NULL; }
    g_views[v].addr = addr;
    g_views[v].len = (size_t)len;
    g_views[v].map = i;
    g_maps[i].refs++;
    set_error(ERROR_SUCCESS);
    pthread_mutex_unlock(&g_map_lock);
    return addr;
}

EXPORT BOOL UnmapViewOfFile(void *lpBaseAddress)
{
    int v;
    pthread_mutex_lock(&g_map_lock);
    for (v = 0; v < MAX_VIEWS; v++) {
        if (lpBaseAddress && g_views[v].addr == lpBaseAddress) {
            munmap(g_views[v].addr, g_views[v].len);
            release_mapping(g_views[v].map);
            memset(&g_views[v], 0, sizeof(g_views[v]));
            set_error(ERROR_SUCCESS);
            pthread_mutex_unlock(&g_map_lock);
            return 1;
        }
    }
    set_error(ERROR_INVALID_ADDRESS);
    pthread_mutex_unlock(&g_map_lock);
    return 0;
}

/* Writes the view's pages back (other processes see the shared pages at once anyway). 0 bytes: to the end. */
EXPORT BOOL FlushViewOfFile(void *lpBaseAddress, DWORD dwNumberOfBytesToFlush)
{
    int v;
    long page = sysconf(_SC_PAGESIZE);
    pthread_mutex_lock(&g_map_lock);
    for (v = 0; v < MAX_VIEWS; v++) {
        char *a = g_views[v].addr, *p = lpBaseAddress;
        if (a && p >= a && p < a + g_views[v].len) {
            char *start = a + ((p - a) / page) * page;
            size_t n = dwNumberOfBytesToFlush ? (size_t)dwNumberOfBytesToFlush : (size_t)(a + g_views[v].len - p);
            if (p + n > a + g_views[v].len) n = (size_t)(a + g_views[v].len - p);
            msync(start, (size_t)(p + n - start), MS_ASYNC);
            set_error(ERROR_SUCCESS);
            pthread_mutex_unlock(&g_map_lock);
            return 1;
        }
    }
    set_error(ERROR_INVALID_ADDRESS);
    pthread_mutex_unlock(&g_map_lock);
    return 0;
}

/* Closes a mapping handle; its views stay valid until unmapped, as on Windows. */
EXPORT BOOL CloseHandle(void *hObject)
{
    int i;
    pthread_mutex_lock(&g_map_lock);
    i = index_of(hObject);
    if (i < 0) { set_error(ERROR_INVALID_HANDLE); pthread_mutex_unlock(&g_map_lock); return 0; }
    g_maps[i].handle_open = 0;
    release_mapping(i);
    set_error(ERROR_SUCCESS);
    pthread_mutex_unlock(&g_map_lock);
    return 1;
}

/* RtlMoveMemory(destination As IntPtr, source As IntPtr, length As UInt32) */
EXPORT void RtlMoveMemory(void *Destination, const void *Source, DWORD Length)
{
    if (Length) memmove(Destination, Source, Length);
}

/* ------------------------------------------------------------------------------------------------ */
/* user32                                                                                            */
/* ------------------------------------------------------------------------------------------------ */

/* SendMessage(hWnd As HandleRef, Msg As UInteger, wParam As IntPtr, lParam As IntPtr) As IntPtr: there is
   no Win32 window to send to under Mono; the message is not handled, which is 0. */
EXPORT intptr_t SendMessage(void *hWnd, DWORD Msg, intptr_t wParam, intptr_t lParam)
{
    (void)hWnd; (void)Msg; (void)wParam; (void)lParam;
    return 0;
}

/* ------------------------------------------------------------------------------------------------ */
/* AirBackCommons.dll                                                                                */
/* ------------------------------------------------------------------------------------------------ */

/* EzCrypt(<LPStr> input As String, ByRef output As Byte): ROT47 on '!'..'~', any other ASCII byte unchanged,
   '?' for a non-ASCII character. One output byte per character of input (callers size the buffer to
   input.Length), so applying it twice gives the text back. No NUL is added. */
EXPORT void EzCrypt(const char *input, unsigned char *output)
{
    const unsigned char *s = (const unsigned char *)input;
    size_t o = 0;
    if (!s || !output) return;
    while (*s) {
        unsigned char c = *s;
        if (c < 0x80) {
            output[o++] = (c >= 0x21 && c <= 0x7E) ? (unsigned char)(0x21 + (c - 0x21 + 47) % 94) : c;
            s++;
        } else {
            int n = (c >= 0xF0) ? 4 : (c >= 0xE0) ? 3 : (c >= 0xC0) ? 2 : 1;
            /* a 4-byte sequence is two UTF-16 characters on the managed side */
            output[o++] = '?';
            if (n == 4) output[o++] = '?';
            while (n-- > 0 && *s) s++;
        }
    }
}

/* FNV-1a 64 */
static uint64_t fnv1a(const unsigned char *p, size_t n, uint64_t h)
{
    while (n--) { h ^= *p++; h *= 0x100000001b3ULL; }
    return h;
}

/* GetFingerPrint(ByRef key As Byte) As Boolean: 32 upper-case hex characters and a NUL (the caller's buffer
   holds 33 bytes) made from this machine's /etc/machine-id (or the host name), the same on every call. */
EXPORT BOOL GetFingerPrint(unsigned char *key)
{
    char id[256] = "";
    const char *files[] = { "/etc/machine-id", "/var/lib/dbus/machine-id" };
    size_t i, n = 0;
    uint64_t h1, h2;
    if (!key) { set_error(ERROR_INVALID_PARAMETER); return 0; }
    for (i = 0; i < 2 && n == 0; i++) {
        FILE *fp = fopen(files[i], "r");
        if (fp) {
            n = fread(id, 1, sizeof(id) - 1, fp);
            fclose(fp);
            while (n > 0 && isspace((unsigned char)id[n - 1])) n--;
            id[n] = 0;
        }
    }
    if (n == 0) {
        if (gethostname(id, sizeof(id) - 1) != 0 || !*id) { set_error(ERROR_FILE_NOT_FOUND); return 0; }
        n = strlen(id);
    }
    h1 = fnv1a((const unsigned char *)"AirBack", 7, 0xcbf29ce484222325ULL);
    h1 = fnv1a((const unsigned char *)id, n, h1);
    h2 = fnv1a((const unsigned char *)id, n, h1 ^ 0x9e3779b97f4a7c15ULL);
    sprintf((char *)key, "%016llX%016llX", (unsigned long long)h1, (unsigned long long)h2);
    set_error(ERROR_SUCCESS);
    return 1;
}

/* GetInstallDateFromRegistry(ByRef year, ByRef month, ByRef day) As Boolean: the date recorded in
   <ABNATIVE_DIR>/installdate ("yyyy/MM/dd"), written once at the first call and never reset. An unreadable
   record gives False (it is not rewritten). */
EXPORT BOOL GetInstallDateFromRegistry(int32_t *year, int32_t *month, int32_t *day)
{
    char *path = native_file("installdate");
    char buf[64];
    int fd, y, m, d;
    ssize_t n;
    if (!path) { set_error(ERROR_PATH_NOT_FOUND); return 0; }
    fd = open(path, O_WRONLY | O_CREAT | O_EXCL | O_CLOEXEC, 0644);
    if (fd >= 0) {
        time_t now = time(NULL);
        struct tm tm;
        localtime_r(&now, &tm);
        snprintf(buf, sizeof(buf), "%04d/%02d/%02d\n", tm.tm_year + 1900, tm.tm_mon + 1, tm.tm_mday);
        if (write(fd, buf, strlen(buf)) != (ssize_t)strlen(buf)) {
            set_error(win_error_from_errno(errno));
            close(fd);
            free(path);
            return 0;
        }
        close(fd);
    } else if (errno != EEXIST) {
        set_error_errno_path(errno, path);
        free(path);
        return 0;
    }
    fd = open(path, O_RDONLY | O_CLOEXEC);
    free(path);
    if (fd < 0) { set_error(win_error_from_errno(errno)); return 0; }
    n = read(fd, buf, sizeof(buf) - 1);
    close(fd);
    if (n <= 0) { set_error(ERROR_FILE_NOT_FOUND); return 0; }
    buf[n] = 0;
    if (sscanf(buf, "%d/%d/%d", &y, &m, &d) != 3 || y < 1900 || m < 1 || m > 12 || d < 1 || d > 31) {
        set_error(ERROR_FILE_NOT_FOUND);
        return 0;
    }
    if (year) *year = y;
    if (month) *month = m;
    if (day) *day = d;
    set_error(ERROR_SUCCESS);
    return 1;
}

/* GetActivationKeyFromRegistry(ByRef buf As Byte, length As Int64) As Boolean: nothing issues an activation
   key, so none is found: an empty string and False. */
EXPORT BOOL GetActivationKeyFromRegistry(unsigned char *buf, int64_t length)
{
    if (buf && length > 0) buf[0] = 0;
    set_error(ERROR_FILE_NOT_FOUND);
    return 0;
}

/* RX77Permission (Pack 1): dir As LPWStr, perm As UInteger (1 read, 2 write), result As UInteger */
#pragma pack(push, 1)
struct rx77_permission { const WCHAR *dir; uint32_t perm; uint32_t result; };
#pragma pack(pop)

static int can_read_dir(const char *dir)
{
    DIR *d = opendir(dir);
    if (!d) return 0;
    errno = 0;
    readdir(d);
    closedir(d);
    return errno == 0;
}

static int can_write_dir(const char *dir)
{
    char *probe = malloc(strlen(dir) + 40);
    int fd;
    if (!probe) return 0;
    sprintf(probe, "%s/.rx77perm_%d_XXXXXX", dir, (int)getpid());
    fd = mkostemp(probe, O_CLOEXEC);
    if (fd < 0) { free(probe); return 0; }
    close(fd);
    unlink(probe);
    free(probe);
    return 1;
}

/* RX77CheckPermissions(username, password, domain, perms(), len) As Boolean: for each folder, really tries
   what perm asks (1: list it, 2: create and delete a file in it) as this process, and sets result to the
   bits that worked. The account arguments (callers pass Nothing) are not used: there is no logon here.
   True when every asked permission was granted. */
EXPORT BOOL RX77CheckPermissions(const WCHAR *username, const WCHAR *password, const WCHAR *domain,
                                 struct rx77_permission *perms, int32_t len)
{
    int32_t i;
    int all = 1;
    (void)username; (void)password; (void)domain;
    if (!perms || len < 0) { set_error(ERROR_INVALID_PARAMETER); return 0; }
    for (i = 0; i < len; i++) {
        char *dir = wpath(perms[i].dir);
        uint32_t got = 0;
        struct stat st;
        if (dir && *dir && stat(dir, &st) == 0 && S_ISDIR(st.st_mode)) {
            if ((perms[i].perm & 1) && can_read_dir(dir)) got |= 1;
            if ((perms[i].perm & 2) && can_write_dir(dir)) got |= 2;
        }
        perms[i].result = got;
        if ((got & perms[i].perm) != perms[i].perm) all = 0;
        free(dir);
    }
    set_error(all ? ERROR_SUCCESS : ERROR_ACCESS_DENIED);
    return all;
}

/* LPPROGRESS_ROUTINE as the callers declare Rx77ProgressRoutine */
typedef int32_t (*rx77_progress)(int64_t totalFileSize, int64_t totalBytesTransferred, int64_t streamSize,
                                 int64_t streamBytesTransferred, int32_t streamNumber, int32_t callBackReason,
                                 void *sourceHandle, void *destinationHandle, int32_t lpData);
#define CALLBACK_CHUNK_FINISHED 0
#define CALLBACK_STREAM_SWITCH  1
#define PROGRESS_CONTINUE 0
#define PROGRESS_CANCEL   1
#define PROGRESS_STOP     2
#define PROGRESS_QUIET    3
#define COPY_FILE_FAIL_IF_EXISTS 1

/* Copies src to dst like CopyFileEx (overwrite, progress callback per chunk, last-write time and mode kept).
   A cancel or stop from the callback removes the partial target: ERROR_REQUEST_ABORTED. */
static int copy_file(const char *src, const char *dst, rx77_progress cb, int32_t lpData, int failIfExists)
{
    int in, out;
    struct stat st;
    char buf[65536];
    int64_t done = 0;
    int quiet = 0, rc;
    struct timespec times[2];

    in = open(src, O_RDONLY | O_CLOEXEC);
    if (in < 0) { set_error_errno_path(errno, src); return 0; }
    if (fstat(in, &st) != 0 || S_ISDIR(st.st_mode)) { set_error(ERROR_ACCESS_DENIED); close(in); return 0; }
    out = open(dst, O_WRONLY | O_CREAT | O_TRUNC | O_CLOEXEC | (failIfExists ? O_EXCL : 0), 0666);
    if (out < 0) { set_error_errno_path(errno, dst); close(in); return 0; }
    if (cb) {
        rc = cb(st.st_size, 0, st.st_size, 0, 1, CALLBACK_STREAM_SWITCH, NULL, NULL, lpData);
        if (rc == PROGRESS_CANCEL || rc == PROGRESS_STOP) goto aborted;
        if (rc == PROGRESS_QUIET) quiet = 1;
    }
    for (;;) {
        ssize_t n = read(in, buf, sizeof(buf)), w = 0;
        if (n < 0) { if (errno == EINTR) continue; set_error(win_error_from_errno(errno)); goto failed; }
        if (n == 0) break;
        while (w < n) {
            ssize_t k = write(out, buf + w, (size_t)(n - w));
            if (k < 0) { if (errno == EINTR) continue; set_error(win_error_from_errno(errno)); goto failed; }
            w += k;
        }
        done += n;
        if (cb && !quiet) {
            rc = cb(st.st_size, done, st.st_size, done, 1, CALLBACK_CHUNK_FINISHED, NULL, NULL, lpData);
            if (rc == PROGRESS_CANCEL || rc == PROGRESS_STOP) goto aborted;
            if (rc == PROGRESS_QUIET) quiet = 1;
        }
    }
    close(in);
    fchmod(out, st.st_mode & 07777);
    times[0] = st.st_atim;
    times[1] = st.st_mtim;
    futimens(out, times);
    if (close(out) != 0) { set_error(win_error_from_errno(errno)); unlink(dst); return 0; }
    set_error(ERROR_SUCCESS);
    return 1;
aborted:
    set_error(ERROR_REQUEST_ABORTED);
failed:
    close(in);
    close(out);
    unlink(dst);
    return 0;
}

/* RX77Restore(lpExistingFileName, lpNewFileName, progress, lpData, pbCancel, dwCopyFlags, dwRX77Flags, key())
   As Boolean: the backup stand-in stores files as they are (no encryption or compression), so restoring is a
   copy of the stored file to the target; dwRX77Flags and key describe how it was stored and need no work. */
EXPORT BOOL RX77Restore(const WCHAR *lpExistingFileName, const WCHAR *lpNewFileName, rx77_progress progress,
                        int32_t lpData, int32_t pbCancel, int32_t dwCopyFlags, int32_t dwRX77Flags, const unsigned char *key)
{
    char *src = wpath(lpExistingFileName), *dst = wpath(lpNewFileName);
    BOOL ok;
    (void)pbCancel; (void)dwRX77Flags; (void)key;
    if (!src || !dst || !*src || !*dst) { free(src); free(dst); set_error(ERROR_INVALID_PARAMETER); return 0; }
    ok = copy_file(src, dst, progress, lpData, dwCopyFlags & COPY_FILE_FAIL_IF_EXISTS);
    free(src);
    free(dst);
    return ok;
}

/* RX77CopyDACL(source, destination) As Boolean: the source's permission bits onto the destination. */
EXPORT BOOL RX77CopyDACL(const WCHAR *source, const WCHAR *destination)
{
    char *src = wpath(source), *dst = wpath(destination);
    struct stat st;
    BOOL ok = 0;
    if (!src || !dst) set_error(ERROR_INVALID_PARAMETER);
    else if (stat(src, &st) != 0) set_error_errno_path(errno, src);
    else if (chmod(dst, st.st_mode & 07777) != 0) set_error_errno_path(errno, dst);
    else { set_error(ERROR_SUCCESS); ok = 1; }
    free(src);
    free(dst);
    return ok;
}

/* ------------------------------------------------------------------------------------------------ */
/* AirBackMailerDll.dll                                                                              */
/* ------------------------------------------------------------------------------------------------ */

/* typOption as the callers lay it out (LPTStr strings, then five Integers and a Boolean) */
struct typ_option {
    const char *szTemporaryFolder, *szMediabaseFolder, *szTargetTempFile, *szMessageCaption, *szIncludeFiles,
               *szExcludeFiles, *szIncludeFolders, *szExcludeFolders, *szLogFolder;
    int32_t nIncludeFileAttributes, nExcludeFileAttributes, nIncludeFolderAttributes, nExcludeFolderAttributes,
            nGeneration;
    BOOL isShutdownBackup;
};

typedef int32_t (*mailer_status)(int64_t totalFileSize, int64_t totalBytesTransferred, void *szSourceFile,
                                 void *szDestinationFile, int32_t lpData);

struct mail_run { int type; FILE *list; mailer_status cb; int32_t lpData; int failed; DWORD last; int stop; };

/* One result line per file for ConvertFileListToLog: type, source, target, OK/NG, error code (tab separated). */
static void mail_copy_tree(struct mail_run *r, const char *src, const char *dst)
{
    struct stat st;
    if (r->stop) return;
    if (stat(src, &st) != 0) {
        set_error_errno_path(errno, src);
        r->failed++; r->last = g_last_error;
        if (r->list) fprintf(r->list, "%d\t%s\t%s\tNG\t%u\n", r->type, src, dst, (unsigned)g_last_error);
        return;
    }
    if (S_ISDIR(st.st_mode)) {
        DIR *d;
        struct dirent *e;
        if (make_dirs(dst) != 0) {
            set_error_errno_path(errno, dst);
            r->failed++; r->last = g_last_error;
            if (r->list) fprintf(r->list, "%d\t%s\t%s\tNG\t%u\n", r->type, src, dst, (unsigned)g_last_error);
            return;
        }
        d = opendir(src);
        if (!d) { set_error(win_error_from_errno(errno)); r->failed++; r->last = g_last_error; return; }
        while ((e = readdir(d)) != NULL && !r->stop) {
            char *s2, *d2;
            if (strcmp(e->d_name, ".") == 0 || strcmp(e->d_name, "..") == 0) continue;
            s2 = malloc(strlen(src) + strlen(e->d_name) + 2);
            d2 = malloc(strlen(dst) + strlen(e->d_name) + 2);
            if (s2 && d2) {
                sprintf(s2, "%s/%s", src, e->d_name);
                sprintf(d2, "%s/%s", dst, e->d_name);
                mail_copy_tree(r, s2, d2);
            }
            free(s2);
            free(d2);
        }
        closedir(d);
        return;
    }
    if (copy_file(src, dst, NULL, 0, 0)) {
        if (r->list) fprintf(r->list, "%d\t%s\t%s\tOK\t0\n", r->type, src, dst);
        if (r->cb && r->cb(st.st_size, st.st_size, (void *)src, (void *)dst, r->lpData) != 0) r->stop = 1;
    } else {
        r->failed++; r->last = g_last_error;
        if (r->list) fprintf(r->list, "%d\t%s\t%s\tNG\t%u\n", r->type, src, dst, (unsigned)g_last_error);
    }
}

/* RX77mailerRestore(nMailerType, lpBackPath, dwRX77Flags, Key(), lpCA, lpData, isUpdate, ByRef tOption,
   lpLstRestore) As Integer: restores the backed-up mail folder (or file) lpBackPath, stored as it was, into
   tOption.szMediabaseFolder (or, when that is empty, tOption.szTemporaryFolder) under its own name, and
   lists each file in lpLstRestore. 0 when every file was restored, else the last Win32 error code. */
EXPORT int32_t RX77mailerRestore(int32_t nMailerType, const char *lpBackPath, int32_t dwRX77Flags, const unsigned char *Key,
                                 mailer_status lpCA, int32_t lpData, BOOL isUpdate, struct typ_option *tOption,
                                 const char *lpLstRestore)
{
    struct mail_run r;
    char *src, *base, *dst, *list, *name;
    const char *target;
    size_t l;
    (void)dwRX77Flags; (void)Key; (void)isUpdate;
    memset(&r, 0, sizeof(r));
    r.type = nMailerType;
    r.cb = lpCA;
    r.lpData = lpData;
    if (!lpBackPath || !*lpBackPath || !tOption) { set_error(ERROR_INVALID_PARAMETER); return ERROR_INVALID_PARAMETER; }
    target = (tOption->szMediabaseFolder && *tOption->szMediabaseFolder) ? tOption->szMediabaseFolder : tOption->szTemporaryFolder;
    if (!target || !*target) { set_error(ERROR_PATH_NOT_FOUND); return ERROR_PATH_NOT_FOUND; }
    src = map_path(lpBackPath);
    base = map_path(target);
    if (!src || !base) { free(src); free(base); set_error(ERROR_NOT_ENOUGH_MEMORY); return ERROR_NOT_ENOUGH_MEMORY; }
    l = strlen(src);
    while (l > 1 && src[l - 1] == '/') src[--l] = 0;
    name = strrchr(src, '/');
    name = name ? name + 1 : src;
    dst = malloc(strlen(base) + strlen(name) + 2);
    if (!dst) { free(src); free(base); set_error(ERROR_NOT_ENOUGH_MEMORY); return ERROR_NOT_ENOUGH_MEMORY; }
    sprintf(dst, "%s/%s", base, name);
    list = map_path(lpLstRestore);
    r.list = list ? fopen(list, "a") : NULL;
    mail_copy_tree(&r, src, dst);
    if (r.list) fclose(r.list);
    free(list);
    free(src);
    free(base);
    free(dst);
    if (r.stop && !r.failed) { set_error(ERROR_REQUEST_ABORTED); return ERROR_REQUEST_ABORTED; }
    set_error(r.failed ? r.last : ERROR_SUCCESS);
    return r.failed ? (int32_t)r.last : 0;
}
