/* Stand-in for Kernel32.dll's GetPrivateProfileString and WritePrivateProfileString, which
 * Data.vb declares with DllImport. Built by src/NewTabValnorel.vbproj into libKernel32.so and
 * reached under Mono through the dllmap in src/App.config. It reads and writes INI files as
 * Windows does: section and key names case-insensitive, the default when absent, the length
 * copied returned, file, section and key created on write, "\" in a path taken as "/".
 * Strings come from Mono as UTF-8. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *unix_path(const char *p) {
    char *r = strdup(p);
    for (char *c = r; *c; c++) if (*c == '\\') *c = '/';
    return r;
}

/* The whole file, or NULL when it can't be read. */
static char *read_all(const char *path) {
    char *p = unix_path(path);
    FILE *f = fopen(p, "rb");
    free(p);
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *s = malloc(n + 1);
    n = (long)fread(s, 1, n, f);
    s[n] = 0;
    fclose(f);
    return s;
}

/* s..e with white space cut from both ends. */
static void trim(const char **s, const char **e) {
    while (*s < *e && isspace((unsigned char)**s)) (*s)++;
    while (*e > *s && isspace((unsigned char)(*e)[-1])) (*e)--;
}

static int same(const char *s, const char *e, const char *name) {
    return (size_t)(e - s) == strlen(name) && strncasecmp(s, name, e - s) == 0;
}

/* Walks the lines of text. Sets *sec_end to where the section's last non-blank line ends (or
 * NULL when there is no such section), and returns the start of the key's line, or NULL;
 * *line_end is that line's end and *val, *val_end its trimmed value. */
static const char *find(const char *text, const char *app, const char *key, const char **sec_end,
                        const char **line_end, const char **val, const char **val_end) {
    int in = 0;
    *sec_end = NULL;
    for (const char *l = text; *l; ) {
        const char *e = l + strcspn(l, "\n");
        const char *s = l, *t = e;
        trim(&s, &t);
        if (s < t && *s == '[') {
            const char *c = memchr(s, ']', t - s);
            const char *ns = s + 1, *ne = c ? c : t;
            trim(&ns, &ne);
            in = same(ns, ne, app);
            if (in) *sec_end = e;
        } else if (in && s < t) {
            *sec_end = e;
            const char *eq = memchr(s, '=', t - s);
            if (eq && key) {
                const char *ks = s, *ke = eq;
                trim(&ks, &ke);
                if (same(ks, ke, key)) {
                    *val = eq + 1;
                    *val_end = t;
                    trim(val, val_end);
                    *line_end = e;
                    return l;
                }
            }
        }
        l = *e ? e + 1 : e;
    }
    return NULL;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def, char *buf,
                            int size, const char *file) {
    if (size <= 0) return 0;
    const char *v = def ? def : "", *ve = v + strlen(v);
    char *text = (app && key && file) ? read_all(file) : NULL;
    const char *sec, *le;
    if (text) find(text, app, key, &sec, &le, &v, &ve);   /* v, ve stay the default unless found */
    int n = (int)(ve - v);
    if (n > size - 1) n = size - 1;
    memcpy(buf, v, n);
    buf[n] = 0;
    free(text);
    return n;
}

int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file) {
    if (!app || !key || !file) return 0;
    if (!value) value = "";
    char *text = read_all(file);
    if (!text) text = strdup("");
    const char *sec, *le, *v, *ve;
    const char *line = find(text, app, key, &sec, &le, &v, &ve);
    char *path = unix_path(file);
    FILE *f = fopen(path, "wb");
    free(path);
    if (!f) { free(text); return 0; }
    if (line) {                         /* the key is there: its line is written anew */
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s%s", key, value, *le ? "\r" : "");
        fputs(le, f);
    } else if (sec) {                   /* the section is there: the key goes at its end */
        fwrite(text, 1, sec - text, f);
        fprintf(f, "%s%s=%s\r\n", *sec ? "\n" : "\r\n", key, value);
        if (*sec) fputs(sec + 1, f);
    } else {                            /* a new section at the end of the file */
        size_t n = strlen(text);
        fputs(text, f);
        if (n && text[n - 1] != '\n') fputs("\r\n", f);
        fprintf(f, "[%s]\r\n%s=%s\r\n", app, key, value);
    }
    fclose(f);
    free(text);
    return 1;
}
