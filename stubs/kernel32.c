/* Stand-in for kernel32's GetPrivateProfileStringA and WritePrivateProfileStringA on a machine
   without Windows: Mono looks up DllImport("kernel32") as libkernel32.so. It does the INI work:
   section and key names compared without regard to case, a "\" in the file's path read as "/". */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>
#include <limits.h>

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

static void unix_path(const char *file, char *out, size_t size)
{
    size_t i;
    for (i = 0; file[i] && i + 1 < size; i++) out[i] = file[i] == '\\' ? '/' : file[i];
    out[i] = 0;
}

/* Reads the whole file; NULL when it can't be opened. */
static char *load(const char *path)
{
    FILE *f = fopen(path, "rb");
    long n;
    char *text;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    text = n >= 0 && n < LONG_MAX ? malloc(n + 1) : NULL; /* a folder gives LONG_MAX */
    if (!text) { fclose(f); return NULL; }
    n = (long)fread(text, 1, n, f);
    text[n] = 0;
    fclose(f);
    return text;
}

/* Finds key in section: *pos and *len give the span of its whole line, *value points into line
   (copied to valbuf). Returns 1 when found; else *pos is where a new key of the section goes, or -1
   when the section is missing. */
static int find(const char *text, const char *section, const char *key, long *pos, long *len, char *valbuf, size_t valsize)
{
    const char *p = text;
    int in = 0;
    *pos = -1;
    while (*p) {
        const char *end = strchr(p, '\n');
        size_t n = end ? (size_t)(end - p) : strlen(p);
        char line[1024], *t, *eq;
        snprintf(line, sizeof line, "%.*s", (int)(n < sizeof line ? n : sizeof line - 1), p);
        t = trim(line);
        if (*t == '[') {
            char *close = strchr(t, ']');
            if (close) *close = 0;
            in = strcasecmp(trim(t + 1), section) == 0;
            if (in) *pos = (end ? end + 1 : p + n) - text;
        } else if (in) {
            eq = strchr(t, '=');
            if (*t) *pos = (end ? end + 1 : p + n) - text;
            if (eq) {
                *eq = 0;
                if (strcasecmp(trim(t), key) == 0) {
                    *pos = p - text;
                    *len = (end ? end + 1 : p + n) - p;
                    snprintf(valbuf, valsize, "%s", trim(eq + 1));
                    return 1;
                }
            }
        }
        p += n + (end ? 1 : 0);
    }
    return 0;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def, char *ret, int size, const char *file)
{
    char path[4096], value[1024];
    const char *found = def ? def : "";
    long pos, len;
    char *text;
    int n;
    if (size <= 0) return 0;
    unix_path(file, path, sizeof path);
    text = load(path);
    if (text && find(text, section, key, &pos, &len, value, sizeof value)) found = value;
    n = (int)strlen(found);
    if (n > size - 1) {
        n = size - 1; /* a value longer than the buffer is cut at a whole UTF-8 character */
        while (n > 0 && ((unsigned char)found[n] & 0xC0) == 0x80) n--;
    }
    memcpy(ret, found, n);
    ret[n] = 0;
    free(text);
    return n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    char path[4096], old[1024];
    long pos, len = 0;
    char *text = NULL;
    FILE *f;
    unix_path(file, path, sizeof path);
    text = load(path);
    if (!text) text = calloc(1, 1);
    if (!find(text, section, key, &pos, &len, old, sizeof old)) len = 0;
    f = fopen(path, "wb");
    if (!f) { free(text); return 0; }
    if (pos < 0) {
        size_t n = strlen(text);
        fputs(text, f);
        if (n && text[n - 1] != '\n') fputs("\r\n", f);
        fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
    } else {
        fwrite(text, 1, pos, f);
        if (pos && text[pos - 1] != '\n') fputs("\r\n", f);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(text + pos + len, f);
    }
    fclose(f);
    free(text);
    return 1;
}
