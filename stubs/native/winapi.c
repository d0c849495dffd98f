/*
 * Stand-in for the Windows DLLs that the programs declare (shell32, user32, kernel32's INI
 * calls, winmm, FastCrc32.dll, aamd532.dll). Built by the programs' build into libwinapi.so and
 * mapped by <dllmap> in each program's .exe.config. Each call does its work here: INI files are
 * read and written, CRC32 and MD5 come from zlib and OpenSSL, times are formatted as ctime does.
 * What needs a Windows desktop (raising a window, playing a sound) is a plain stand-in.
 */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <unistd.h>
#include <sys/syscall.h>
#include <openssl/evp.h>
#include <zlib.h>

/* Paths come from Windows code, with "\" as separator. */
static char *unix_path(const char *p)
{
    char *s = strdup(p ? p : "");
    for (char *c = s; *c; c++)
        if (*c == '\\') *c = '/';
    return s;
}

/* ---------- shell32: drag and drop ---------- */

typedef struct { uint32_t pFiles; int32_t x, y; int32_t fNC; int32_t fWide; } DROPFILES;

void DragAcceptFiles(void *hwnd, int accept) { (void)hwnd; (void)accept; }

/* hDrop points at a DROPFILES block followed by a double-zero-terminated list of names. */
unsigned int DragQueryFileA(void *hDrop, unsigned int iFile, char *buf, unsigned int cch)
{
    const DROPFILES *df = hDrop;
    const char *p = (const char *)hDrop + df->pFiles;
    unsigned int n = 0;
    for (;;) {
        size_t len = 0;
        if (df->fWide) while (((const uint16_t *)p)[len]) len++;
        else len = strlen(p);
        if (len == 0) break;
        if (n == iFile) {
            if (!buf || cch == 0) return (unsigned int)len;
            unsigned int k = 0;
            for (; k < len && k + 1 < cch; k++)
                buf[k] = df->fWide ? (char)((const uint16_t *)p)[k] : p[k];
            buf[k] = 0;
            return k;
        }
        p += (len + 1) * (df->fWide ? 2 : 1);
        n++;
    }
    return iFile == 0xFFFFFFFFu ? n : 0;
}

void DragFinish(void *hDrop) { free(hDrop); }

/* ---------- user32 ---------- */

int BringWindowToTop(void *hwnd) { (void)hwnd; return 1; }

/* Mono's message queue is out of reach here. Windows queues messages per thread, and a thread
 * that owns no window has none: only the program's main thread, where its windows live, is told
 * that a message may be pending, so that the caller lets Application.DoEvents handle it. */
int PeekMessageA(void *msg, int hwnd, int min, int max, int remove)
{
    (void)msg; (void)hwnd; (void)min; (void)max; (void)remove;
    return syscall(SYS_gettid) == getpid();
}

/* ---------- winmm: no sound device here; a wave image in memory is checked and accepted ---------- */

int PlaySound(const unsigned char *data, void *hmod, int flags)
{
    (void)hmod;
    if (!(flags & 0x4)) return 0; /* SND_MEMORY only */
    return data && memcmp(data, "RIFF", 4) == 0 && memcmp(data + 8, "WAVE", 4) == 0;
}

/* ---------- kernel32: INI files ---------- */

typedef struct { char **lines; int n; } Ini;

static void ini_load(Ini *ini, const char *file)
{
    ini->lines = NULL; ini->n = 0;
    char *path = unix_path(file);
    FILE *f = fopen(path, "r");
    free(path);
    if (!f) return;
    char buf[8192];
    while (fgets(buf, sizeof buf, f)) {
        size_t l = strlen(buf);
        while (l && (buf[l - 1] == '\n' || buf[l - 1] == '\r')) buf[--l] = 0;
        ini->lines = realloc(ini->lines, sizeof(char *) * (ini->n + 1));
        ini->lines[ini->n++] = strdup(buf);
    }
    fclose(f);
}

static int ini_save(Ini *ini, const char *file)
{
    char *path = unix_path(file);
    FILE *f = fopen(path, "w");
    free(path);
    if (!f) return 0;
    for (int i = 0; i < ini->n; i++)
        if (ini->lines[i]) fprintf(f, "%s\r\n", ini->lines[i]);
    fclose(f);
    return 1;
}

static void ini_free(Ini *ini)
{
    for (int i = 0; i < ini->n; i++) free(ini->lines[i]);
    free(ini->lines);
}

static const char *skip_ws(const char *s) { while (*s == ' ' || *s == '\t') s++; return s; }

/* Name of a "[section]" line into out, or 0 when the line is no section. */
static int section_name(const char *line, char *out, size_t cap)
{
    line = skip_ws(line);
    if (*line != '[') return 0;
    const char *e = strchr(line, ']');
    if (!e) return 0;
    size_t l = (size_t)(e - line - 1);
    if (l >= cap) l = cap - 1;
    memcpy(out, line + 1, l);
    out[l] = 0;
    return 1;
}

/* Key of a "key=value" line into out; returns the value, or NULL. */
static const char *key_value(const char *line, char *out, size_t cap)
{
    line = skip_ws(line);
    if (*line == ';' || *line == '[') return NULL;
    const char *eq = strchr(line, '=');
    if (!eq) return NULL;
    size_t l = (size_t)(eq - line);
    while (l && (line[l - 1] == ' ' || line[l - 1] == '\t')) l--;
    if (l >= cap) l = cap - 1;
    memcpy(out, line, l);
    out[l] = 0;
    return skip_ws(eq + 1);
}

/* Index of the section's header line, or -1; *end gets the index past its last line. */
static int find_section(Ini *ini, const char *sec, int *end)
{
    char name[1024];
    for (int i = 0; i < ini->n; i++) {
        if (!ini->lines[i] || !section_name(ini->lines[i], name, sizeof name)) continue;
        if (strcasecmp(name, sec) != 0) continue;
        int j = i + 1;
        while (j < ini->n && !(ini->lines[j] && section_name(ini->lines[j], name, sizeof name))) j++;
        *end = j;
        return i;
    }
    return -1;
}

static int find_key(Ini *ini, int start, int end, const char *key, const char **value)
{
    char name[1024];
    for (int i = start + 1; i < end; i++) {
        const char *v = ini->lines[i] ? key_value(ini->lines[i], name, sizeof name) : NULL;
        if (v && strcasecmp(name, key) == 0) { *value = v; return i; }
    }
    return -1;
}

/* Copies s into buf as Windows does: cut to size-1, zero-terminated; returns the count copied. */
static int copy_out(char *buf, int size, const char *s, size_t len)
{
    if (size <= 0) return 0;
    if (len > (size_t)size - 1) len = (size_t)size - 1;
    memcpy(buf, s, len);
    buf[len] = 0;
    return (int)len;
}

int GetPrivateProfileStringA(const char *sec, const char *key, const char *def, char *buf, int size, const char *file)
{
    Ini ini;
    ini_load(&ini, file);
    int result = 0, end = 0;
    if (!sec || !key) { /* list of section or key names, each zero-terminated, then one more zero */
        char name[1024];
        int pos = 0, start = sec ? find_section(&ini, sec, &end) : -1;
        for (int i = sec ? start + 1 : 0; (sec ? (start >= 0 && i < end) : i < ini.n) && size > 1; i++) {
            int ok = !ini.lines[i] ? 0 : sec ? key_value(ini.lines[i], name, sizeof name) != NULL
                                             : section_name(ini.lines[i], name, sizeof name);
            if (!ok) continue;
            size_t l = strlen(name);
            if (pos + (int)l + 2 > size) break;
            memcpy(buf + pos, name, l + 1);
            pos += (int)l + 1;
        }
        if (size > 0) buf[pos < size ? pos : size - 1] = 0;
        result = pos;
    } else {
        const char *v = NULL;
        int start = find_section(&ini, sec, &end);
        if (start >= 0 && find_key(&ini, start, end, key, &v) >= 0) {
            size_t l = strlen(v);
            while (l && (v[l - 1] == ' ' || v[l - 1] == '\t')) l--;
            if (l >= 2 && (v[0] == '"' || v[0] == '\'') && v[l - 1] == v[0]) { v++; l -= 2; }
            result = copy_out(buf, size, v, l);
        } else {
            result = copy_out(buf, size, def ? def : "", def ? strlen(def) : 0);
        }
    }
    ini_free(&ini);
    return result;
}

int GetPrivateProfileIntA(const char *sec, const char *key, int def, const char *file)
{
    char buf[64];
    GetPrivateProfileStringA(sec, key, "", buf, sizeof buf, file);
    const char *s = skip_ws(buf);
    if (!*s) return def;
    if (s[0] == '0' && (s[1] == 'x' || s[1] == 'X')) return (int)strtoul(s + 2, NULL, 16);
    if (!isdigit((unsigned char)*s) && *s != '-' && *s != '+') return 0;
    return (int)strtol(s, NULL, 10);
}

int WritePrivateProfileStringA(const char *sec, const char *key, const char *value, const char *file)
{
    if (!sec) return 0;
    Ini ini;
    ini_load(&ini, file);
    int end = 0, start = find_section(&ini, sec, &end);
    if (!key) { /* removes the whole section */
        if (start >= 0)
            for (int i = start; i < end; i++) { free(ini.lines[i]); ini.lines[i] = NULL; }
    } else {
        const char *old;
        int at = start >= 0 ? find_key(&ini, start, end, key, &old) : -1;
        if (at >= 0) {
            free(ini.lines[at]);
            ini.lines[at] = NULL;
        }
        if (value) {
            char *line = malloc(strlen(key) + strlen(value) + 2);
            sprintf(line, "%s=%s", key, value);
            if (start < 0) { /* a new section at the end */
                ini.lines = realloc(ini.lines, sizeof(char *) * (ini.n + 2));
                char *head = malloc(strlen(sec) + 3);
                sprintf(head, "[%s]", sec);
                ini.lines[ini.n++] = head;
                ini.lines[ini.n++] = line;
            } else if (at >= 0) {
                ini.lines[at] = line;
            } else { /* after the section's last key */
                int pos = end;
                while (pos > start + 1 && (!ini.lines[pos - 1] || !*skip_ws(ini.lines[pos - 1]))) pos--;
                ini.lines = realloc(ini.lines, sizeof(char *) * (ini.n + 1));
                memmove(ini.lines + pos + 1, ini.lines + pos, sizeof(char *) * (ini.n - pos));
                ini.lines[pos] = line;
                ini.n++;
            }
        }
    }
    int ok = ini_save(&ini, file);
    ini_free(&ini);
    return ok;
}

/* ---------- FastCrc32.dll ---------- */

int crc32file(const char *name)
{
    char *path = unix_path(name);
    FILE *f = fopen(path, "rb");
    free(path);
    if (!f) return 0;
    uLong crc = crc32(0L, Z_NULL, 0);
    unsigned char buf[65536];
    size_t n;
    while ((n = fread(buf, 1, sizeof buf, f)) > 0) crc = crc32(crc, buf, (uInt)n);
    fclose(f);
    return (int)(uint32_t)crc;
}

/* ctime's form without its newline, "Ddd Mmm DD HH:MM:SS YYYY", in local time. */
int TimeFormat(int t, char *out)
{
    time_t tt = (time_t)(uint32_t)t;
    struct tm tm;
    char s[64];
    if (!localtime_r(&tt, &tm) || !out) return 0;
    size_t n = strftime(s, sizeof s, "%a %b %d %H:%M:%S %Y", &tm);
    size_t cap = strlen(out);
    if (n > cap) n = cap;
    memcpy(out, s, n);
    return (int)n;
}

/* ---------- aamd532.dll: MD5 as 32 hex digits ---------- */

static void md5_hex(EVP_MD_CTX *ctx, char *out)
{
    unsigned char d[16];
    unsigned int len = 0;
    EVP_DigestFinal_ex(ctx, d, &len);
    EVP_MD_CTX_free(ctx);
    char hex[33];
    for (int i = 0; i < 16; i++) sprintf(hex + i * 2, "%02x", d[i]);
    size_t cap = strlen(out);
    memcpy(out, hex, cap < 32 ? cap : 32);
}

void MDFile(const char *name, char *out)
{
    char *path = unix_path(name);
    FILE *f = fopen(path, "rb");
    free(path);
    if (!f || !out) { if (f) fclose(f); return; }
    EVP_MD_CTX *ctx = EVP_MD_CTX_new();
    EVP_DigestInit_ex(ctx, EVP_md5(), NULL);
    unsigned char buf[65536];
    size_t n;
    while ((n = fread(buf, 1, sizeof buf, f)) > 0) EVP_DigestUpdate(ctx, buf, n);
    fclose(f);
    md5_hex(ctx, out);
}

void MDStringFix(const char *s, int len, char *out)
{
    if (!out) return;
    EVP_MD_CTX *ctx = EVP_MD_CTX_new();
    EVP_DigestInit_ex(ctx, EVP_md5(), NULL);
    EVP_DigestUpdate(ctx, s, (size_t)len);
    md5_hex(ctx, out);
}
