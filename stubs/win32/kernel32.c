/*
 * Stand-in for the Windows kernel32.dll entry points the program calls under Mono on Linux:
 * GetPrivateProfileString, GetPrivateProfileSection, WritePrivateProfileString (common.modIniFile)
 * and SetThreadExecutionState (MainteApp modBillion). Built as libkernel32.so by build.sh and
 * loaded with LD_PRELOAD: Mono's config sends "kernel32.dll" to its __Internal symbols, which then
 * include these. Mono marshals the Ansi and Auto strings of the Declares as UTF-8 on Linux, so
 * these are the "A" forms working on bytes; names compare case-insensitively as on Windows. The
 * Declares pass strings ByVal (VBByRefStr), which Mono refuses for Nothing before the call, so no
 * argument is ever NULL.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* The file as lines; sections and keys are found by scanning them. */
typedef struct { char *buf; char **line; int n; } ini_t;

static char *trim(char *s)
{
    char *e;
    while (*s == ' ' || *s == '\t') s++;
    e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t' || e[-1] == '\r' || e[-1] == '\n')) *--e = 0;
    return s;
}

/* Windows accepts both separators in a file name. */
static char *unix_path(const char *p)
{
    char *s = strdup(p), *c;
    for (c = s; *c; c++) if (*c == '\\') *c = '/';
    return s;
}

static void ini_load(ini_t *ini, const char *file)
{
    char *path = unix_path(file), *p;
    FILE *f = fopen(path, "rb");
    long len = 0;
    free(path);
    ini->n = 0;
    ini->line = NULL;
    if (f) { fseek(f, 0, SEEK_END); len = ftell(f); fseek(f, 0, SEEK_SET); }
    ini->buf = calloc(1, len + 1);
    if (f) { len = (long)fread(ini->buf, 1, len, f); fclose(f); }
    ini->buf[len] = 0;
    p = ini->buf;
    if ((unsigned char)p[0] == 0xEF && (unsigned char)p[1] == 0xBB && (unsigned char)p[2] == 0xBF) p += 3;
    while (*p) {
        char *nl = strchr(p, '\n');
        ini->line = realloc(ini->line, (ini->n + 1) * sizeof(char *));
        ini->line[ini->n++] = p;
        if (!nl) break;
        *nl = 0;
        p = nl + 1;
    }
    for (int i = 0; i < ini->n; i++) {
        size_t l = strlen(ini->line[i]);
        if (l && ini->line[i][l - 1] == '\r') ini->line[i][l - 1] = 0;
    }
}

static void ini_free(ini_t *ini)
{
    free(ini->line);
    free(ini->buf);
}

/* Section name of a "[name]" line (trimmed, written into out), or 0 when the line is not one. */
static int section_of(const char *line, char *out, size_t size)
{
    char tmp[1024], *s, *e;
    snprintf(tmp, sizeof tmp, "%s", line);
    s = trim(tmp);
    if (*s != '[' || !(e = strchr(s, ']'))) return 0;
    *e = 0;
    snprintf(out, size, "%s", trim(s + 1));
    return 1;
}

/* Index of the line after "[app]", or -1. */
static int find_section(ini_t *ini, const char *app)
{
    char name[1024];
    for (int i = 0; i < ini->n; i++)
        if (section_of(ini->line[i], name, sizeof name) && strcasecmp(name, app) == 0) return i + 1;
    return -1;
}

/* Splits a "key=value" line into trimmed parts (in place on a copy); 0 for blank, comment or no '='. */
static int key_value(const char *line, char *copy, size_t size, char **key, char **value)
{
    char *eq, *s;
    snprintf(copy, size, "%s", line);
    s = trim(copy);
    if (*s == 0 || *s == ';' || *s == '[' || !(eq = strchr(s, '='))) return 0;
    *eq = 0;
    *key = trim(s);
    *value = trim(eq + 1);
    return 1;
}

/* Copies the "\0"-separated list in src (total bytes len, list end not counted) into buf as
 * Windows does: each entry ends with NUL, the list with a second NUL; a list too long is cut at
 * size-2 and ends with two NULs. Returns the count of bytes copied less the final NUL. */
static unsigned copy_list(char *buf, unsigned size, const char *src, unsigned len)
{
    if (size == 0) return 0;
    if (size == 1) { buf[0] = 0; return 0; }
    if (len + 1 > size) {
        memcpy(buf, src, size - 2);
        buf[size - 2] = 0;
        buf[size - 1] = 0;
        return size - 2;
    }
    memcpy(buf, src, len);
    buf[len] = 0;
    if (len == 0 && size > 1) buf[1] = 0;
    return len;
}

static unsigned copy_string(char *buf, unsigned size, const char *s)
{
    size_t l = strlen(s);
    if (size == 0) return 0;
    if (l >= size) l = size - 1;
    memcpy(buf, s, l);
    buf[l] = 0;
    return (unsigned)l;
}

static void list_add(char **list, unsigned *len, const char *s)
{
    size_t l = strlen(s) + 1;
    *list = realloc(*list, *len + l);
    memcpy(*list + *len, s, l);
    *len += (unsigned)l;
}

unsigned GetPrivateProfileString(const char *app, const char *key, const char *def,
                                 char *buf, unsigned size, const char *file)
{
    ini_t ini;
    char copy[4096], name[1024], *k, *v, *d;
    unsigned ret;
    int start;

    ini_load(&ini, file);
    start = find_section(&ini, app);
    for (int i = start; start >= 0 && i < ini.n; i++) {
        if (section_of(ini.line[i], name, sizeof name)) break;
        if (key_value(ini.line[i], copy, sizeof copy, &k, &v) && strcasecmp(k, key) == 0) {
            size_t l = strlen(v);
            /* A value in matching quotes comes back without them. */
            if (l >= 2 && (v[0] == '"' || v[0] == '\'') && v[l - 1] == v[0]) { v[l - 1] = 0; v++; }
            ret = copy_string(buf, size, v);
            ini_free(&ini);
            return ret;
        }
    }
    ini_free(&ini);
    /* Missing section or key: the default, less its trailing blanks. */
    d = strdup(def ? def : "");
    for (size_t l = strlen(d); l && d[l - 1] == ' '; l--) d[l - 1] = 0;
    ret = copy_string(buf, size, d);
    free(d);
    return ret;
}

unsigned GetPrivateProfileSection(const char *app, char *buf, unsigned size, const char *file)
{
    ini_t ini;
    char copy[4096], name[1024], entry[4096], *k, *v, *list = NULL;
    unsigned len = 0, ret;
    int start;

    ini_load(&ini, file);
    start = find_section(&ini, app);
    for (int i = start; start >= 0 && i < ini.n; i++) {
        if (section_of(ini.line[i], name, sizeof name)) break;
        if (key_value(ini.line[i], copy, sizeof copy, &k, &v)) {
            snprintf(entry, sizeof entry, "%s=%s", k, v);
            list_add(&list, &len, entry);
        }
    }
    ret = copy_list(buf, size, list ? list : "", len);
    free(list);
    ini_free(&ini);
    return ret;
}

/* Sets the key, adding the section or key where missing (a key after the section's last line
 * that is not blank). The file is rewritten with CRLF line ends. Returns nonzero on success. */
int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    ini_t ini;
    char copy[4096], name[1024], *k, *v, *path;
    int start, end, found = -1, last;
    FILE *f;

    ini_load(&ini, file);
    start = find_section(&ini, app);
    end = start;
    last = start - 1;
    if (start >= 0) {
        while (end < ini.n && !section_of(ini.line[end], name, sizeof name)) end++;
        for (int i = start; i < end; i++) {
            snprintf(copy, sizeof copy, "%s", ini.line[i]);
            if (*trim(copy)) last = i;
            if (found < 0 && key_value(ini.line[i], copy, sizeof copy, &k, &v) && strcasecmp(k, key) == 0) found = i;
        }
    }
    path = unix_path(file);
    f = fopen(path, "wb");
    free(path);
    if (!f) { ini_free(&ini); return 0; }
    for (int i = 0; i < ini.n; i++) {
        if (i == found) fprintf(f, "%s=%s\r\n", key, value);
        else fprintf(f, "%s\r\n", ini.line[i]);
        if (found < 0 && i == last) fprintf(f, "%s=%s\r\n", key, value);
    }
    if (start < 0) fprintf(f, "[%s]\r\n%s=%s\r\n", app, key, value);
    ini_free(&ini);
    fclose(f);
    return 1;
}

/* ES_CONTINUOUS: the flags stay in force for the thread until changed. */
#define ES_CONTINUOUS 0x80000000u
static __thread unsigned thread_state = ES_CONTINUOUS;

/* Records the thread's execution state (Linux has no per-thread sleep veto to hand it to) and
 * returns the previous one, as the Windows call does. */
unsigned SetThreadExecutionState(unsigned flags)
{
    unsigned previous = thread_state;
    if (flags & ES_CONTINUOUS) thread_state = flags;
    return previous;
}
