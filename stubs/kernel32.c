/* Stand-in for KERNEL32.DLL, which can't be had off Windows: the three profile functions that
   ClassIniFile calls, reading and writing [section] and key=value lines of an INI file in UTF-8.
   Built as a shared library and preloaded (LD_PRELOAD), where Mono finds them in the process. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *text, *line, *value;
static long len, ins, beg, end;

static char *trim(char *s)
{
    char *e = s + strlen(s);
    while (isspace((unsigned char)*s)) s++;
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Loads FILE into text and finds KEY in section APP: 2 with its line at beg..end and its value,
   1 with ins just after the section's last line, 0 when the section is missing (ins: the end). */
static int find(const char *app, const char *key, const char *file)
{
    FILE *f = fopen(file, "rb");
    long i = 0, n = 0;
    int r = 0;
    if (f) { fseek(f, 0, SEEK_END); n = ftell(f); rewind(f); }
    free(text);
    text = malloc(n + 1);
    len = ins = f ? fread(text, 1, n, f) : 0;
    text[len] = 0;
    if (f) fclose(f);
    for (; i < len; i = n + 1) {
        char *nl = strchr(text + i, '\n'), *s, *e;
        n = nl ? nl - text : len;
        free(line);
        line = strndup(text + i, n - i);
        s = trim(line);
        if (*s == '[') {
            if (r) break;
            if ((e = strchr(s, ']'))) *e = 0;
            if (!strcasecmp(trim(s + 1), app)) r = 1, ins = nl ? n + 1 : n;
        } else if (r && *s) {
            ins = nl ? n + 1 : n;
            if ((e = strchr(s, '=')) && (*e = 0, !strcasecmp(trim(s), key))) {
                beg = i, end = n, value = trim(e + 1);
                return 2;
            }
        }
    }
    return r;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def, char *buf, int size,
                            const char *file)
{
    const char *v = find(app, key, file) == 2 ? value : def;
    int n = strlen(v);
    if (size <= 0) return 0;
    if (n > size - 1) n = size - 1;
    memcpy(buf, v, n);
    buf[n] = 0;
    return n;
}

int GetPrivateProfileInt(const char *app, const char *key, int def, const char *file)
{
    return find(app, key, file) == 2 ? (int)strtol(value, NULL, 10) : def;
}

int WritePrivateProfileString(const char *app, const char *key, const char *str, const char *file)
{
    int r = find(app, key, file);
    FILE *f = fopen(file, "wb");
    if (!f) return 0;
    if (r < 2) beg = end = ins;
    fwrite(text, 1, beg, f);
    if (beg && text[beg - 1] != '\n') fputc('\n', f);
    if (!r) fprintf(f, "[%s]\n", app);
    fprintf(f, "%s=%s%s", key, str, r < 2 ? "\n" : "");
    fwrite(text + end, 1, len - end, f);
    return fclose(f) == 0;
}
