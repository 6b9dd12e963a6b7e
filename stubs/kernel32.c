/* kernel32.c - libkernel32.so: a stand-in for the profile (INI file) functions of the Windows
 * kernel32.dll, as called by CtrlLib/src/IniFileAccess.vb.
 * Strings are UTF-8 and all sizes are bytes. Names are matched case-insensitively (ASCII),
 * names and values are trimmed, ';' lines are comments, CRLF and LF are read; an existing file
 * keeps its line ending (new files get LF). A relative path is relative to the current
 * directory. A file that is not valid UTF-8 is read as CP932 and converted (and written back
 * as UTF-8 if it is changed). Writes go to a temp file that is renamed over the original.
 * Input strings are never written to. */
#define _GNU_SOURCE
#include <ctype.h>
#include <iconv.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define EXPORT __attribute__((visibility("default")))

static pthread_mutex_t mu = PTHREAD_MUTEX_INITIALIZER;

typedef struct { char **l; int n, cap, crlf, bom; } Ini;

/* ---------------------------------------------------------------- text helpers */
static const char *trim(const char *s, size_t *len)   /* s..s+len trimmed; len in/out */
{
    size_t n = *len;
    while (n && isspace((unsigned char)*s)) { s++; n--; }
    while (n && isspace((unsigned char)s[n - 1])) n--;
    *len = n;
    return s;
}
static int name_eq(const char *a, size_t al, const char *b)    /* b is a C string, trimmed here */
{
    size_t bl = strlen(b);
    b = trim(b, &bl);
    return al == bl && strncasecmp(a, b, al) == 0;
}
/* [name] line -> name (trimmed) */
static int is_section(const char *line, const char **name, size_t *nl)
{
    size_t l = strlen(line);
    const char *s = trim(line, &l);
    if (!l || *s != '[') return 0;
    const char *e = memchr(s, ']', l);
    *nl = (e ? (size_t)(e - s) : l) - 1;
    *name = trim(s + 1, nl);
    return 1;
}
/* entry line -> key (trimmed) and value (trimmed, NULL if no '='); 0 for blank/comment */
static int is_entry(const char *line, const char **key, size_t *kl, const char **val, size_t *vl)
{
    size_t l = strlen(line);
    const char *s = trim(line, &l);
    if (!l || *s == ';') return 0;
    const char *eq = memchr(s, '=', l);
    *kl = eq ? (size_t)(eq - s) : l;
    *key = trim(s, kl);
    if (eq) { *vl = l - (size_t)(eq + 1 - s); *val = trim(eq + 1, vl); } else { *val = NULL; *vl = 0; }
    return 1;
}
static int utf8_valid(const unsigned char *p, size_t n)
{
    for (size_t i = 0; i < n;) {
        unsigned c = p[i], k = c < 0x80 ? 0 : (c >> 5) == 6 ? 1 : (c >> 4) == 14 ? 2 : (c >> 3) == 30 ? 3 : 9;
        if (k == 9 || i + k >= n) return 0;
        for (unsigned j = 1; j <= k; j++) if ((p[i + j] & 0xC0) != 0x80) return 0;
        i += k + 1;
    }
    return 1;
}
/* longest prefix of s (<= max bytes) that does not split a UTF-8 character */
static size_t utf8_cut(const char *s, size_t len, size_t max)
{
    if (len <= max) return len;
    while (max && ((unsigned char)s[max] & 0xC0) == 0x80) max--;
    return max;
}

/* ---------------------------------------------------------------- file model */
static void ini_free(Ini *f)
{
    for (int i = 0; i < f->n; i++) free(f->l[i]);
    free(f->l);
    memset(f, 0, sizeof *f);
}
static int ini_insert(Ini *f, int at, const char *s, size_t len)
{
    if (f->n == f->cap) {
        int cap = f->cap ? 2 * f->cap : 32;
        char **nl = realloc(f->l, sizeof(char *) * cap);
        if (!nl) return -1;
        f->l = nl; f->cap = cap;
    }
    char *c = strndup(s, len);
    if (!c) return -1;
    memmove(f->l + at + 1, f->l + at, sizeof(char *) * (f->n - at));
    f->l[at] = c; f->n++;
    return 0;
}
static void ini_delete(Ini *f, int from, int to)   /* lines [from, to) */
{
    if (to <= from) return;
    for (int i = from; i < to; i++) free(f->l[i]);
    memmove(f->l + from, f->l + to, sizeof(char *) * (f->n - to));
    f->n -= to - from;
}
/* 1 loaded, 0 missing (empty model), -1 error */
static int ini_load(const char *path, Ini *f)
{
    memset(f, 0, sizeof *f);
    FILE *fp = fopen(path, "rb");
    if (!fp) return 0;
    char *buf = NULL, *conv = NULL;
    size_t n = 0, cap = 0, r;
    do {
        if (n + 4096 > cap) { char *nb = realloc(buf, cap = 2 * cap + 4096); if (!nb) { free(buf); fclose(fp); return -1; } buf = nb; }
        r = fread(buf + n, 1, cap - n, fp);
        n += r;
    } while (r > 0);
    fclose(fp);
    char *p = buf;
    if (n >= 3 && !memcmp(p, "\xEF\xBB\xBF", 3)) { p += 3; n -= 3; f->bom = 1; }
    if (!utf8_valid((unsigned char *)p, n)) {           /* legacy CP932 file */
        iconv_t cd = iconv_open("UTF-8", "CP932");
        if (cd != (iconv_t)-1) {
            size_t il = n, ol = 3 * n + 1;
            char *in = p, *out = conv = malloc(ol);
            if (conv && iconv(cd, &in, &il, &out, &ol) != (size_t)-1) { p = conv; n = (size_t)(out - conv); }
            iconv_close(cd);
        }
    }
    for (size_t s = 0; s < n;) {
        char *e = memchr(p + s, '\n', n - s);
        size_t l = e ? (size_t)(e - (p + s)) : n - s, next = s + l + 1;
        if (l && p[s + l - 1] == '\r') { l--; if (f->n == 0) f->crlf = 1; }
        if (ini_insert(f, f->n, p + s, l)) { free(buf); free(conv); ini_free(f); return -1; }
        s = next;
    }
    free(buf); free(conv);
    return 1;
}
static int ini_save(const char *path, const Ini *f)
{
    size_t pl = strlen(path);
    char *tmp = malloc(pl + 8);
    if (!tmp) return 0;
    memcpy(tmp, path, pl); memcpy(tmp + pl, ".XXXXXX", 8);
    int fd = mkstemp(tmp);
    if (fd < 0) { free(tmp); return 0; }
    struct stat st;
    mode_t mode;
    if (stat(path, &st) == 0) mode = st.st_mode & 07777;
    else { mode_t um = umask(0); umask(um); mode = 0666 & ~um; }
    fchmod(fd, mode);
    FILE *fp = fdopen(fd, "wb");
    int ok = fp != NULL;
    if (ok && f->bom) ok = fputs("\xEF\xBB\xBF", fp) >= 0;
    for (int i = 0; ok && i < f->n; i++)
        ok = fputs(f->l[i], fp) >= 0 && fputs(f->crlf ? "\r\n" : "\n", fp) >= 0;
    if (fp) { ok = fflush(fp) == 0 && ok; ok = fsync(fd) == 0 && ok; ok = fclose(fp) == 0 && ok; }
    else close(fd);
    if (ok) ok = rename(tmp, path) == 0;
    if (!ok) unlink(tmp);
    free(tmp);
    return ok;
}
/* header line of section sec, or -1; *end = first line after its body */
static int sec_find(const Ini *f, const char *sec, int *end)
{
    const char *nm; size_t nl;
    for (int i = 0; i < f->n; i++) {
        if (!is_section(f->l[i], &nm, &nl) || !name_eq(nm, nl, sec)) continue;
        int j = i + 1;
        while (j < f->n && !is_section(f->l[j], &nm, &nl)) j++;
        *end = j;
        return i;
    }
    *end = f->n;
    return -1;
}
static int key_find(const Ini *f, int from, int end, const char *key, const char **val, size_t *vl)
{
    const char *k; size_t kl;
    for (int i = from; i < end; i++)
        if (is_entry(f->l[i], &k, &kl, val, vl) && name_eq(k, kl, key)) return i;
    return -1;
}
static int last_nonblank(const Ini *f, int s, int end)   /* last non-blank body line, or s */
{
    for (int i = end - 1; i > s; i--) { size_t l = strlen(f->l[i]); trim(f->l[i], &l); if (l) return i; }
    return s;
}

/* ---------------------------------------------------------------- output lists
 * items separated by NUL plus a final NUL; on overflow nSize-2 is returned */
typedef struct { char *b; uint32_t size, pos; int full; } Out;
static void out_item(Out *o, const char *s, size_t len)
{
    if (o->full) return;
    if (o->pos + len + 2 <= o->size) { memcpy(o->b + o->pos, s, len); o->b[o->pos + len] = 0; o->pos += (uint32_t)(len + 1); return; }
    size_t k = o->size >= o->pos + 2 ? utf8_cut(s, len, o->size - 2 - o->pos) : 0;
    memcpy(o->b + o->pos, s, k);
    memset(o->b + o->pos + k, 0, o->size - o->pos - k);
    o->full = 1;
}
static uint32_t out_end(Out *o)
{
    if (o->size < 2) { if (o->size) o->b[0] = 0; return 0; }
    if (o->full) return o->size - 2;
    o->b[o->pos] = 0;
    if (o->pos == 0) o->b[1] = 0;
    return o->pos;
}
/* ---------------------------------------------------------------- API */
static uint32_t list_sections(const Ini *f, Out *o)
{
    const char *nm; size_t nl;
    for (int i = 0; i < f->n; i++) if (is_section(f->l[i], &nm, &nl)) out_item(o, nm, nl);
    return out_end(o);
}

EXPORT uint32_t GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, uint32_t nSize, const char *file)
{
    if (!buf || !nSize) return 0;
    Ini f;
    const char *v = NULL; size_t vl = 0;
    uint32_t ret;
    pthread_mutex_lock(&mu);
    int ok = file ? ini_load(file, &f) : (memset(&f, 0, sizeof f), 0);
    Out o = { buf, nSize, 0, 0 };
    if (ok < 0) { buf[0] = 0; ret = 0; goto done; }
    if (!app) { ret = list_sections(&f, &o); goto done; }
    int end, s = sec_find(&f, app, &end);
    if (!key) {                                      /* key names of the section */
        const char *k; size_t kl;
        for (int i = s + 1; s >= 0 && i < end; i++) if (is_entry(f.l[i], &k, &kl, &v, &vl)) out_item(&o, k, kl);
        ret = out_end(&o); goto done;
    }
    if (s < 0 || key_find(&f, s + 1, end, key, &v, &vl) < 0 || !v) {
        v = def ? def : ""; vl = strlen(v);
        while (vl && v[vl - 1] == ' ') vl--;
    } else if (vl >= 2 && (v[0] == '"' || v[0] == '\'') && v[vl - 1] == v[0]) { v++; vl -= 2; }
    vl = utf8_cut(v, vl, nSize - 1);
    memcpy(buf, v, vl); buf[vl] = 0;
    ret = (uint32_t)vl;
done:
    ini_free(&f);
    pthread_mutex_unlock(&mu);
    return ret;
}

EXPORT int32_t GetPrivateProfileIntA(const char *app, const char *key, int32_t def, const char *file)
{
    if (!app || !key || !file) return def;
    Ini f;
    const char *v; size_t vl;
    int32_t ret = def;
    pthread_mutex_lock(&mu);
    int end, s;
    if (ini_load(file, &f) > 0 && (s = sec_find(&f, app, &end)) >= 0 && key_find(&f, s + 1, end, key, &v, &vl) >= 0) {
        char tmp[64];
        snprintf(tmp, sizeof tmp, "%.*s", (int)(v ? vl : 0), v ? v : "");
        char *p = tmp;
        int neg = *p == '-';
        if (*p == '-' || *p == '+') p++;
        long long x = (p[0] == '0' && (p[1] == 'x' || p[1] == 'X')) ? strtoll(p + 2, NULL, 16) : strtoll(p, NULL, 10);
        ret = (int32_t)(neg ? -x : x);
    }
    ini_free(&f);
    pthread_mutex_unlock(&mu);
    return ret;
}

EXPORT uint32_t GetPrivateProfileSectionA(const char *app, char *buf, uint32_t nSize, const char *file)
{
    if (!buf || !nSize) return 0;
    Ini f;
    Out o = { buf, nSize, 0, 0 };
    pthread_mutex_lock(&mu);
    int end, s = -1;
    if (app && file && ini_load(file, &f) > 0) s = sec_find(&f, app, &end);
    else memset(&f, 0, sizeof f);
    for (int i = s + 1; s >= 0 && i < end; i++) {
        const char *k, *v; size_t kl, vl;
        if (!is_entry(f.l[i], &k, &kl, &v, &vl)) continue;
        char *line = NULL;
        int n = v ? asprintf(&line, "%.*s=%.*s", (int)kl, k, (int)vl, v) : asprintf(&line, "%.*s", (int)kl, k);
        if (n >= 0) { out_item(&o, line, (size_t)n); free(line); }
    }
    uint32_t ret = out_end(&o);
    ini_free(&f);
    pthread_mutex_unlock(&mu);
    return ret;
}

EXPORT uint32_t GetPrivateProfileSectionNamesA(char *buf, uint32_t nSize, const char *file)
{
    if (!buf || !nSize) return 0;
    Ini f;
    Out o = { buf, nSize, 0, 0 };
    pthread_mutex_lock(&mu);
    if (!file || ini_load(file, &f) < 0) memset(&f, 0, sizeof f);
    uint32_t ret = list_sections(&f, &o);
    ini_free(&f);
    pthread_mutex_unlock(&mu);
    return ret;
}

/* key == NULL deletes the section, str == NULL deletes the key */
EXPORT uint32_t WritePrivateProfileStringA(const char *app, const char *key, const char *str, const char *file)
{
    if (!file) return 0;
    if (!app) return !key && !str;                   /* "flush": nothing is cached */
    Ini f;
    const char *v; size_t vl;
    int ok = 1, changed = 0;
    pthread_mutex_lock(&mu);
    if (ini_load(file, &f) < 0) { ok = 0; goto done; }
    int end, s = sec_find(&f, app, &end), k = -1;
    if (!key) { if (s >= 0) { ini_delete(&f, s, end); changed = 1; } goto save; }
    if (s >= 0) k = key_find(&f, s + 1, end, key, &v, &vl);
    if (!str) { if (k >= 0) { ini_delete(&f, k, k + 1); changed = 1; } goto save; }
    size_t al = strlen(app), kl = strlen(key), sl = strlen(str);
    const char *a = trim(app, &al), *kk = trim(key, &kl), *ss = trim(str, &sl);
    char *line = NULL;
    int n = asprintf(&line, "%.*s=%.*s", (int)kl, kk, (int)sl, ss);
    if (n < 0) { ok = 0; goto done; }
    if (k >= 0) { free(f.l[k]); f.l[k] = line; }
    else {
        if (s < 0) {
            char *hdr = NULL;
            int hn = asprintf(&hdr, "[%.*s]", (int)al, a);
            ok = hn >= 0 && ini_insert(&f, f.n, hdr, (size_t)hn) == 0;
            free(hdr);
            s = f.n - 1; end = f.n;
        }
        ok = ok && ini_insert(&f, last_nonblank(&f, s, end) + 1, line, (size_t)n) == 0;
        free(line);
        if (!ok) goto done;
    }
    changed = 1;
save:
    if (changed) ok = ini_save(file, &f);
done:
    ini_free(&f);
    pthread_mutex_unlock(&mu);
    return (uint32_t)ok;
}

/* list = "k=v\0k=v\0\0": replaces every line of the section; list == NULL deletes it */
EXPORT uint32_t WritePrivateProfileSectionA(const char *app, const char *list, const char *file)
{
    if (!app || !file) return 0;
    if (!list) return WritePrivateProfileStringA(app, NULL, NULL, file);
    Ini f;
    int ok = 1;
    pthread_mutex_lock(&mu);
    if (ini_load(file, &f) < 0) { ok = 0; goto done; }
    int end, s = sec_find(&f, app, &end), at;
    if (s >= 0) { ini_delete(&f, s + 1, last_nonblank(&f, s, end) + 1); at = s + 1; }
    else {
        size_t al = strlen(app);
        const char *a = trim(app, &al);
        char *hdr = NULL;
        int hn = asprintf(&hdr, "[%.*s]", (int)al, a);
        ok = hn >= 0 && ini_insert(&f, f.n, hdr, (size_t)hn) == 0;
        free(hdr);
        at = f.n;
    }
    for (const char *p = list; ok && *p; p += strlen(p) + 1) {
        size_t l = strlen(p);
        const char *t = trim(p, &l);
        if (l) ok = ini_insert(&f, at++, t, l) == 0;
    }
    if (ok) ok = ini_save(file, &f);
done:
    ini_free(&f);
    pthread_mutex_unlock(&mu);
    return (uint32_t)ok;
}

/* Mono probes the exact name first, then name + "A": export both. */
EXPORT uint32_t GetPrivateProfileString(const char *, const char *, const char *, char *, uint32_t, const char *) __attribute__((alias("GetPrivateProfileStringA")));
EXPORT int32_t GetPrivateProfileInt(const char *, const char *, int32_t, const char *) __attribute__((alias("GetPrivateProfileIntA")));
EXPORT uint32_t WritePrivateProfileString(const char *, const char *, const char *, const char *) __attribute__((alias("WritePrivateProfileStringA")));
EXPORT uint32_t GetPrivateProfileSection(const char *, char *, uint32_t, const char *) __attribute__((alias("GetPrivateProfileSectionA")));
EXPORT uint32_t WritePrivateProfileSection(const char *, const char *, const char *) __attribute__((alias("WritePrivateProfileSectionA")));
EXPORT uint32_t GetPrivateProfileSectionNames(char *, uint32_t, const char *) __attribute__((alias("GetPrivateProfileSectionNamesA")));
