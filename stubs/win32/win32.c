/* Stand-in for the Windows functions that 001_airConnect/src/Module1.vb declares:
 * GetPrivateProfileIntA, GetPrivateProfileStringA, WritePrivateProfileStringA and Sleep
 * ("kernel32"), GetSystemMenu and RemoveMenu ("user32"). Mono maps both names to this
 * library through the <dllmap> lines in airConnect.exe.config (App.config).
 * INI files are read and written for real: names match case-insensitively, backslashes in
 * paths become '/'. Enumeration and deletion (NULL section, key or value) are not used by
 * the callers and not done. No system menu exists under X11: GetSystemMenu and RemoveMenu
 * answer 0. */
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

/* Reads the whole file named by a Windows-style path; *n gets its length. */
static char *load(const char *file, long *n, char **path)
{
    char *p = strdup(file), *b;
    FILE *f;
    for (char *c = p; *c; c++)
        if (*c == '\\') *c = '/';
    *path = p;
    *n = 0;
    b = malloc(1);
    if (!(f = fopen(p, "rb"))) return b;
    fseek(f, 0, SEEK_END);
    *n = ftell(f);
    fseek(f, 0, SEEK_SET);
    b = realloc(b, *n + 1);
    *n = (long)fread(b, 1, *n, f);
    fclose(f);
    return b;
}

static const char *trim(const char *s, const char *e, const char **end)
{
    while (s < e && (*s == ' ' || *s == '\t')) s++;
    while (e > s && (e[-1] == ' ' || e[-1] == '\t' || e[-1] == '\r')) e--;
    *end = e;
    return s;
}

static int same(const char *s, const char *e, const char *name)
{
    return (size_t)(e - s) == strlen(name) && strncasecmp(s, name, e - s) == 0;
}

/* Looks for key in the first [sec]. Returns 1 when found, with the end of the key
 * line in *le and its trimmed value in [*vb, *ve). *send is where a new key of the
 * section goes (after its last non-blank line), -1 when the section is missing. */
static int scan(const char *b, long n, const char *sec, const char *key, long *le,
                const char **vb, const char **ve, long *send)
{
    int in = 0;
    long pos = 0;
    *send = -1;
    while (pos < n) {
        const char *ls = b + pos, *nl = memchr(ls, '\n', n - pos);
        const char *eol = nl ? nl : b + n, *s, *e, *eq;
        long next = nl ? nl - b + 1 : n;
        s = trim(ls, eol, &e);
        if (s < e && *s == '[') {
            const char *rb = memchr(s, ']', e - s), *ns = s, *ne = s;
            if (in) break;
            if (rb) ns = trim(s + 1, rb, &ne);
            if (rb && same(ns, ne, sec)) {
                in = 1;
                *send = next;
            }
        } else if (in && s < e) {
            *send = next;
            if (*s != ';' && (eq = memchr(s, '=', e - s))) {
                const char *ke, *ks = trim(s, eq, &ke);
                if (same(ks, ke, key)) {
                    *le = next;
                    *vb = trim(eq + 1, e, ve);
                    return 1;
                }
            }
        }
        pos = next;
    }
    return 0;
}

int GetPrivateProfileStringA(const char *sec, const char *key, const char *def, char *buf,
                             int size, const char *file)
{
    long n, le, send, len;
    char *path, *b;
    const char *vb = "", *ve;
    if (!buf || size <= 0) return 0;
    b = load(file ? file : "", &n, &path);
    if (sec && key && scan(b, n, sec, key, &le, &vb, &ve, &send)) {
        if (ve - vb >= 2 && (*vb == '"' || *vb == '\'') && ve[-1] == *vb) vb++, ve--;
    } else {
        vb = def ? def : "";
        ve = vb + strlen(vb);
        while (ve > vb && ve[-1] == ' ') ve--;
    }
    len = ve - vb;
    if (len > size - 1) {
        len = size - 1;
        while (len > 0 && ((unsigned char)vb[len] & 0xC0) == 0x80) len--; /* whole UTF-8 chars */
    }
    memcpy(buf, vb, len);
    buf[len] = 0;
    free(b);
    free(path);
    return (int)len;
}

int GetPrivateProfileIntA(const char *sec, const char *key, int def, const char *file)
{
    char v[64];
    if (GetPrivateProfileStringA(sec, key, "", v, sizeof v, file) == 0) return def;
    return (int)strtol(v, NULL, 10);
}

int WritePrivateProfileStringA(const char *sec, const char *key, const char *val, const char *file)
{
    long n, le, send;
    char *path, *b, *nl;
    const char *vb, *ve, *eol;
    FILE *f;
    if (!sec || !key || !val || !file) return 0;
    b = load(file, &n, &path);
    nl = memchr(b, '\n', n);
    eol = (nl && (nl == b || nl[-1] != '\r')) ? "\n" : "\r\n";
    if (!(f = fopen(path, "wb"))) {
        free(b);
        free(path);
        return 0;
    }
    if (scan(b, n, sec, key, &le, &vb, &ve, &send)) {
        fwrite(b, 1, vb - b, f); /* the line up to its old value stays */
        fprintf(f, "%s%s", val, eol);
        fwrite(b + le, 1, n - le, f);
    } else {
        long at = send < 0 ? n : send;
        fwrite(b, 1, at, f);
        if (at > 0 && b[at - 1] != '\n') fputs(eol, f);
        if (send < 0) fprintf(f, "[%s]%s", sec, eol);
        fprintf(f, "%s=%s%s", key, val, eol);
        fwrite(b + at, 1, n - at, f);
    }
    free(b);
    free(path);
    return fclose(f) == 0;
}

void Sleep(int ms)
{
    struct timespec t = { ms / 1000, (long)(ms % 1000) * 1000000L };
    while (nanosleep(&t, &t) == -1 && errno == EINTR)
        ;
}

int GetSystemMenu(int hwnd, int revert)
{
    return 0;
}

int RemoveMenu(int menu, int position, int flags)
{
    return 0;
}
