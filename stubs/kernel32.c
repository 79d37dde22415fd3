/* Stand-in for kernel32 on Linux under Mono: the two profile (ini file) calls that Form1
   declares, GetPrivateProfileStringA and WritePrivateProfileStringA, on a real ini file of
   [section] and key=value lines. Built by the build into libkernel32.so beside the program. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* Reads the file named by a Windows-form path ('\' taken as '/'); returns NULL when absent. */
static char *load(const char *winpath, char *path)
{
    strncpy(path, winpath, 4095);
    path[4095] = 0;
    for (char *p = path; *p; p++)
        if (*p == '\\') *p = '/';
    FILE *f = fopen(path, "rb");
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *text = calloc(n + 1, 1);
    fread(text, 1, n, f);
    fclose(f);
    return text;
}

/* Length of the line at s without its end of line. */
static size_t linelen(const char *s) { return strcspn(s, "\r\n"); }

static const char *nextline(const char *s)
{
    s += linelen(s);
    if (*s == '\r') s++;
    if (*s == '\n') s++;
    return s;
}

/* Finds key in section. Sets *sect past the section's header line (NULL when the section is
   absent) and *end where the section's lines end; returns the key's line or NULL. */
static const char *find(const char *text, const char *section, const char *key,
                        const char **sect, const char **end)
{
    size_t sl = strlen(section), kl = strlen(key);
    *sect = NULL;
    *end = text + strlen(text);
    for (const char *s = text; *s; s = nextline(s)) {
        size_t n = linelen(s);
        if (n > 0 && s[0] == '[') {
            if (*sect) { *end = s; return NULL; }
            if (n >= sl + 2 && s[sl + 1] == ']' && strncasecmp(s + 1, section, sl) == 0)
                *sect = nextline(s);
        } else if (*sect && n > kl && s[kl] == '=' && strncasecmp(s, key, kl) == 0) {
            return s;
        }
    }
    return NULL;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buf, int size, const char *file)
{
    char path[4096];
    char *text = load(file, path);
    const char *sect, *end, *line = text ? find(text, section, key, &sect, &end) : NULL;
    const char *value = line ? line + strlen(key) + 1 : (def ? def : "");
    size_t n = line ? linelen(value) : strlen(value);
    if (size <= 0) {
        n = 0;
    } else {
        if (n > (size_t)size - 1) n = size - 1;
        memcpy(buf, value, n);
        buf[n] = 0;
    }
    free(text);
    return (int)n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char path[4096];
    char *text = load(file, path);
    if (!text) text = calloc(1, 1);
    const char *sect, *end, *line = find(text, section, key, &sect, &end);
    FILE *f = fopen(path, "wb");
    if (!f) { free(text); return 0; }
    if (line) {
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s", key, value);
        fputs(line + linelen(line), f);
    } else if (sect) {
        /* After the section's last non-empty line. */
        const char *at = end;
        while (at > sect && (at[-1] == '\n' || at[-1] == '\r')) at--;
        if (at > sect) at = nextline(at);
        fwrite(text, 1, at - text, f);
        if (at > text && at[-1] != '\n') fputs("\n", f);
        fprintf(f, "%s=%s\n", key, value);
        fputs(at, f);
    } else {
        fputs(text, f);
        if (*text && text[strlen(text) - 1] != '\n') fputs("\n", f);
        fprintf(f, "[%s]\n%s=%s\n", section, key, value);
    }
    fclose(f);
    free(text);
    return 1;
}
