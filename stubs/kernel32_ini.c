/*
 * Stand-in for the two KERNEL32.DLL functions that src/FM_inifile.vb declares,
 * GetPrivateProfileStringA and WritePrivateProfileStringA, which Linux lacks.
 * It reads and writes real ini files ([section], key=value); section and key
 * names match without regard to case, and a '\' in the path is read as '/'.
 * Built with the program (src/SimpleSQLite.vbproj) and mapped from App.config.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/*
 * Mono hands a VB "ByVal s As String" argument over as a byte buffer and, after the call,
 * reads back as many bytes as the string had characters, which splits a UTF-8 character
 * (an error). The program never reads those arguments back, so each one is blanked
 * before returning; the return buffer of GetPrivateProfileStringA is cut on a
 * character boundary.
 */
static void blank(const char *s)
{
    if (s)
        memset((char *)s, 0, strlen(s));
}

static char *unix_path(const char *path)
{
    char *p = strdup(path);
    for (char *c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

/* The whole file, or NULL when it cannot be read. */
static char *read_file(const char *path)
{
    char *p = unix_path(path);
    FILE *f = fopen(p, "rb");
    free(p);
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    rewind(f);
    char *text = malloc(n + 1);
    n = (long)fread(text, 1, n, f);
    text[n] = '\0';
    fclose(f);
    return text;
}

/* Cuts the next line out of *rest (without its line end). */
static char *next_line(char **rest)
{
    char *line = *rest;
    if (*line == '\0')
        return NULL;
    char *end = strchr(line, '\n');
    if (end) {
        *end = '\0';
        *rest = end + 1;
    } else {
        *rest = line + strlen(line);
    }
    size_t n = strlen(line);
    if (n && line[n - 1] == '\r')
        line[n - 1] = '\0';
    return line;
}

static char *trim(char *s)
{
    while (*s == ' ' || *s == '\t')
        s++;
    char *e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t'))
        *--e = '\0';
    return s;
}

/* The section name when the line is "[name]", else NULL. */
static char *section_of(char *line)
{
    char *s = trim(line);
    char *e = strchr(s, ']');
    if (*s != '[' || !e)
        return NULL;
    *e = '\0';
    return trim(s + 1);
}

/* True when the line is "key=..." for this key; *value then points at the value. */
static int is_key(char *line, const char *key, char **value)
{
    char *eq = strchr(line, '=');
    if (!eq)
        return 0;
    *eq = '\0';
    int same = strcasecmp(trim(line), key) == 0;
    *eq = '=';
    *value = trim(eq + 1);
    return same;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *buf, int size, const char *file)
{
    const char *found = def ? def : "";
    char *text = read_file(file);
    char *rest = text, *line, *value, *name;
    int in_app = 0;
    while (text && (line = next_line(&rest))) {
        char copy[4096];
        snprintf(copy, sizeof copy, "%s", line);
        if ((name = section_of(copy)))
            in_app = strcasecmp(name, app) == 0;
        else if (in_app && is_key(line, key, &value)) {
            found = value;
            break;
        }
    }
    int n = 0;
    if (size > 0) {
        n = (int)strlen(found);
        if (n > size - 1)
            n = size - 1;
        while (n > 0 && (found[n] & 0xC0) == 0x80)
            n--;
        memcpy(buf, found, n);
        buf[n] = '\0';
    }
    free(text);
    blank(app);
    blank(key);
    blank(def);
    blank(file);
    return n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value,
                               const char *file)
{
    char *text = read_file(file);
    char *rest = text ? text : "", *line, *old, *name;
    size_t cap = (text ? 2 * strlen(text) : 0) + strlen(app) + strlen(key) + (value ? strlen(value) : 0) + 16;
    char *out = malloc(cap);
    size_t len = 0;
    int in_app = 0, seen_app = 0, done = 0;
    out[0] = '\0';
#define PUT(...) (len += sprintf(out + len, __VA_ARGS__))
    while ((line = next_line(&rest))) {
        char copy[4096];
        snprintf(copy, sizeof copy, "%s", line);
        if ((name = section_of(copy))) {
            if (in_app && !done && value) {
                PUT("%s=%s\r\n", key, value);
                done = 1;
            }
            in_app = strcasecmp(name, app) == 0;
            seen_app |= in_app;
        } else if (in_app && is_key(line, key, &old)) {
            if (!done && value)
                PUT("%s=%s\r\n", key, value);
            done = 1;
            continue;
        }
        PUT("%s\r\n", line);
    }
    if (!done && value) {
        if (!seen_app)
            PUT("[%s]\r\n", app);
        PUT("%s=%s\r\n", key, value);
    }
#undef PUT
    char *p = unix_path(file);
    FILE *f = fopen(p, "wb");
    free(p);
    int ok = f != NULL;
    if (f) {
        fwrite(out, 1, len, f);
        fclose(f);
    }
    free(out);
    free(text);
    blank(app);
    blank(key);
    blank(value);
    blank(file);
    return ok;
}
