/* Stand-in for kernel32.dll under Mono on Linux: the functions that the code declares
   (007 ModuleZaimuShare.2.vb, frmUser.vb; 006 STDMod1.vb).
   GetPrivateProfileStringA / WritePrivateProfileStringA read and write the named INI file as Windows
   does: section and key names case-insensitive, "key=value" lines, the value trimmed (and unquoted),
   a missing file/section/key created on write, a NULL value deleting the key and a NULL key the section.
   Strings come as UTF-8 (Mono's ANSI) and are stored byte for byte. The file name may use '\' and
   differ in case from the file on disk. Built by Directory.Build.targets into libkernel32.so. */
#include <ctype.h>
#include <dirent.h>
#include <limits.h>
#include <signal.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

/* Windows path -> Linux path: '\' becomes '/', a component missing on disk is matched ignoring case. */
static void map_path(const char *in, char *out)
{
    char *p, *slash;
    snprintf(out, PATH_MAX, "%s", in);
    for (p = out; *p; p++) if (*p == '\\') *p = '/';
    for (p = out; *p == '/'; p++) ;
    while (*p) {
        slash = strchr(p, '/');
        if (slash) *slash = 0;
        if (access(out, F_OK) != 0) {
            char c = *p;
            DIR *d;
            struct dirent *e;
            *p = 0;                                  /* out is now the parent folder */
            d = opendir(*out ? out : ".");
            *p = c;
            while (d && (e = readdir(d)))
                if (strcasecmp(e->d_name, p) == 0) { memcpy(p, e->d_name, strlen(p)); break; }
            if (d) closedir(d);
        }
        if (!slash) break;
        *slash = '/';
        p = slash + 1;
    }
}

static char *read_file(const char *name, size_t *len)
{
    FILE *f = fopen(name, "rb");
    char *buf;
    long n;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END); n = ftell(f); fseek(f, 0, SEEK_SET);
    buf = malloc(n + 1);
    *len = fread(buf, 1, n, f);
    buf[*len] = 0;
    fclose(f);
    return buf;
}

/* The trimmed span [*s, *e) of a line [s, e). */
static void trim(const char **s, const char **e)
{
    while (*s < *e && isspace((unsigned char)**s)) (*s)++;
    while (*e > *s && isspace((unsigned char)(*e)[-1])) (*e)--;
}

static int same(const char *s, const char *e, const char *name)
{
    return (size_t)(e - s) == strlen(name) && strncasecmp(s, name, e - s) == 0;
}

/* Walks the lines of buf. Sets the byte offsets of: the section's header line (*sec, -1 if none), the
   end of the section (*sec_end: the end of its last non-blank line),
   the key's line (*kl, *kl_end; -1 if none), the key as written there (*kname, *kname_end) and its value
   (*val, *val_end). */
static void find(const char *buf, size_t len, const char *app, const char *key, long *sec, long *sec_end,
                 long *kl, long *kl_end, const char **kname, const char **kname_end, const char **val, const char **val_end)
{
    const char *p = buf, *end = buf + len;
    int in = 0;
    *sec = *sec_end = *kl = *kl_end = -1;
    if (len >= 3 && memcmp(buf, "\xEF\xBB\xBF", 3) == 0) p += 3;
    while (p < end) {
        const char *nl = memchr(p, '\n', end - p), *le = nl ? nl + 1 : end;
        const char *s = p, *e = nl ? nl : end, *eq;
        trim(&s, &e);
        if (s < e && *s == '[') {
            const char *c = memchr(s, ']', e - s), *ns = s + 1, *ne = c ? c : e;
            if (in) break;
            trim(&ns, &ne);
            in = same(ns, ne, app);
            if (in) *sec = p - buf, *sec_end = le - buf;
        } else if (in && s < e) {
            *sec_end = le - buf;
            if (key && (eq = memchr(s, '=', e - s))) {
                const char *ks = s, *ke = eq, *vs = eq + 1, *ve = e;
                trim(&ks, &ke); trim(&vs, &ve);
                if (*kl < 0 && same(ks, ke, key)) {
                    if (ve - vs >= 2 && (*vs == '"' || *vs == '\'') && ve[-1] == *vs) vs++, ve--;
                    *kl = p - buf, *kl_end = le - buf, *kname = ks, *kname_end = ke, *val = vs, *val_end = ve;
                }
            }
        }
        p = le;
    }
}

int32_t GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                                 char *ret, int32_t size, const char *file)
{
    char path[PATH_MAX], *buf;
    size_t len = 0, n, i;
    long sec, sec_end, kl, kl_end;
    const char *v = def ? def : "", *ve = v + strlen(v), *k, *ke;
    int32_t chars = 0;
    if (size <= 0) return 0;
    map_path(file, path);
    buf = read_file(path, &len);
    if (buf) find(buf, len, app, key, &sec, &sec_end, &kl, &kl_end, &k, &ke, &v, &ve);
    if (!buf || kl < 0) { v = def ? def : ""; ve = v + strlen(v); while (ve > v && ve[-1] == ' ') ve--; }
    n = ve - v;
    if (n > (size_t)size - 1) {                      /* truncate to the buffer, not inside a UTF-8 sequence */
        n = size - 1;
        while (n > 0 && ((unsigned char)v[n] & 0xC0) == 0x80) n--;
    }
    memcpy(ret, v, n);
    ret[n] = 0;
    for (i = 0; i < n; i++)                          /* the count of characters the caller's string receives */
        chars += ((unsigned char)ret[i] & 0xC0) != 0x80 ? 1 + ((unsigned char)ret[i] >= 0xF0) : 0;
    free(buf);
    return chars;
}

int32_t WritePrivateProfileStringA(const char *app, const char *key, const char *str, const char *file)
{
    char path[PATH_MAX], *buf;
    size_t len = 0;
    long sec, sec_end, kl, kl_end, cut, cut_end;
    const char *k = key, *ke = key ? key + strlen(key) : NULL, *v, *ve;
    FILE *f;
    map_path(file, path);
    buf = read_file(path, &len);
    if (!buf) buf = calloc(1, 1);
    find(buf, len, app, key, &sec, &sec_end, &kl, &kl_end, &k, &ke, &v, &ve);
    if (!key) cut = sec, cut_end = sec_end;          /* NULL key: the whole section goes */
    else if (kl >= 0) cut = kl, cut_end = kl_end;    /* the key's line is rewritten (keeping its name), or removed for a NULL value */
    else cut = cut_end = sec >= 0 ? sec_end : (long)len;
    if (cut < 0) cut = cut_end = len;
    f = fopen(path, "wb");
    if (!f) { free(buf); return 0; }
    fwrite(buf, 1, cut, f);
    if (key && str) {
        if ((size_t)cut == len && len && buf[len - 1] != '\n') fputs("\r\n", f);
        if (sec < 0) fprintf(f, "[%s]\r\n", app);
        fprintf(f, "%.*s=%s\r\n", (int)(ke - k), k, str);
    }
    fwrite(buf + cut_end, 1, len - cut_end, f);
    free(buf);
    return fclose(f) == 0;
}

void Sleep(int32_t ms) { usleep((useconds_t)ms * 1000); }

/* A process handle is the process id itself. */
int32_t OpenProcess(int32_t rights, int32_t inherit, int32_t pid) { return kill(pid, 0) == 0 ? pid : 0; }

int32_t GetExitCodeProcess(int32_t h, int32_t *code)
{
    *code = kill(h, 0) == 0 ? 259 : 0;              /* 259 = STILL_ACTIVE; an ended process's code is not kept */
    return 1;
}

int32_t CloseHandle(int32_t h) { return 1; }
