/* Stand-in for the two Windows INI calls of kernel32 that GRP.vb declares. Windows DLLs can't be
   had here: gcc builds this file into libkernel32.so beside the exe, where Mono finds it.
   Paths come with backslashes and are turned into slashes. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *read_all(const char *path)
{
    FILE *f = fopen(path, "rb");
    long n = 0;
    char *s;
    if (f) { fseek(f, 0, SEEK_END); n = ftell(f); fseek(f, 0, SEEK_SET); }
    s = calloc(n + 1, 1);
    if (f) { n = fread(s, 1, n, f); fclose(f); }
    return s;
}

static void unix_path(const char *in, char *out, size_t size)
{
    size_t i;
    for (i = 0; in[i] && i + 1 < size; i++) out[i] = in[i] == '\\' ? '/' : in[i];
    out[i] = 0;
}

/* Trims blanks and a CR from both ends of s..e: returns the new start and sets *te to the new end. */
static const char *trim(const char *s, const char *e, const char **te)
{
    while (s < e && (*s == ' ' || *s == '\t')) s++;
    while (e > s && (e[-1] == ' ' || e[-1] == '\t' || e[-1] == '\r')) e--;
    *te = e;
    return s;
}

static int same(const char *s, const char *e, const char *name)
{
    return (size_t)(e - s) == strlen(name) && strncasecmp(s, name, e - s) == 0;
}

/* Finds the key in the section. Sets *value to its trimmed value, and *insert to where a new key of
   the section goes (the end of its last line), or NULL when the section is missing. Returns the
   start of the key's line, or NULL. */
static const char *find(const char *text, const char *section, const char *key,
                        const char **value, const char **value_end, const char **insert)
{
    const char *p = text, *s, *e, *eol;
    int in_section = 0;
    *insert = NULL;
    for (; *p; p = *eol ? eol + 1 : eol) {
        eol = strchr(p, '\n');
        if (!eol) eol = p + strlen(p);
        s = trim(p, eol, &e);
        if (s < e && *s == '[') {
            const char *ns = s + 1, *ne = memchr(s, ']', e - s);
            if (!ne) ne = e;
            ns = trim(ns, ne, &ne);
            in_section = same(ns, ne, section);
            if (in_section) *insert = *eol ? eol + 1 : eol;
            continue;
        }
        if (!in_section || s == e) continue;
        *insert = *eol ? eol + 1 : eol;
        const char *eq = memchr(s, '=', e - s), *ke;
        if (!eq) continue;
        trim(s, eq, &ke);
        if (same(s, ke, key)) {
            *value = trim(eq + 1, e, value_end);
            return p;
        }
    }
    return NULL;
}

unsigned int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                      char *ret, unsigned int size, const char *file)
{
    char path[4096];
    const char *v = def ? def : "", *ve = v + strlen(v), *insert;
    char *text;
    size_t n;
    if (size == 0) return 0;
    unix_path(file, path, sizeof path);
    text = read_all(path);
    find(text, section, key, &v, &ve, &insert);
    n = ve - v;
    if (n > size - 1) n = size - 1;
    memcpy(ret, v, n);
    ret[n] = 0;
    free(text);
    return (unsigned int)n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    char path[4096];
    const char *v, *ve, *insert, *line, *rest;
    char *text;
    FILE *f;
    unix_path(file, path, sizeof path);
    text = read_all(path);
    line = find(text, section, key, &v, &ve, &insert);
    f = fopen(path, "wb");
    if (!f) { free(text); return 0; }
    if (line) {
        rest = strchr(line, '\n');
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(rest ? rest + 1 : "", f);
    } else if (insert) {
        fwrite(text, 1, insert - text, f);
        if (insert > text && insert[-1] != '\n') fputs("\r\n", f);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(insert, f);
    } else {
        fputs(text, f);
        if (*text && text[strlen(text) - 1] != '\n') fputs("\r\n", f);
        fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
    }
    fclose(f);
    free(text);
    return 1;
}
