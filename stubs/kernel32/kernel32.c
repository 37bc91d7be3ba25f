/*
 * Stand-in for the four Windows kernel32 profile (INI file) functions that clsIniFile declares,
 * for running the program under Mono on Linux, where no Windows DLL can be had.
 * Build: gcc -shared -fPIC -o stubs/kernel32/libkernel32.so stubs/kernel32/kernel32.c
 * Use:   LD_PRELOAD=.../libkernel32.so mono ...   (Mono looks kernel32.dll up in its own process)
 * Sections and keys match without case; '\' in a path is taken as '/'; strings are char*.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct {
    char **lines;
    int count;
} ini_t;

static void unix_path(const char *path, char *out, size_t size)
{
    size_t i;
    for (i = 0; path[i] && i + 1 < size; i++)
        out[i] = path[i] == '\\' ? '/' : path[i];
    out[i] = '\0';
}

/* Trims blanks at both ends of s in place and returns its first non-blank character. */
static char *trim(char *s)
{
    size_t n;
    while (isspace((unsigned char)*s))
        s++;
    n = strlen(s);
    while (n > 0 && isspace((unsigned char)s[n - 1]))
        s[--n] = '\0';
    return s;
}

static void insert_line(ini_t *ini, int at, const char *text)
{
    ini->lines = realloc(ini->lines, (ini->count + 1) * sizeof(char *));
    memmove(ini->lines + at + 1, ini->lines + at, (ini->count - at) * sizeof(char *));
    ini->lines[at] = strdup(text);
    ini->count++;
}

static void delete_lines(ini_t *ini, int from, int to)
{
    int i;
    for (i = from; i < to; i++)
        free(ini->lines[i]);
    memmove(ini->lines + from, ini->lines + to, (ini->count - to) * sizeof(char *));
    ini->count -= to - from;
}

/* A missing file loads as no lines. */
static void load(const char *file, ini_t *ini)
{
    char path[4096], buf[65536];
    FILE *f;
    unix_path(file, path, sizeof path);
    ini->lines = NULL;
    ini->count = 0;
    f = fopen(path, "r");
    if (!f)
        return;
    while (fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = '\0';
        insert_line(ini, ini->count, buf);
    }
    fclose(f);
}

static int save(const char *file, ini_t *ini)
{
    char path[4096];
    FILE *f;
    int i;
    unix_path(file, path, sizeof path);
    f = fopen(path, "w");
    if (!f)
        return 0;
    for (i = 0; i < ini->count; i++)
        fprintf(f, "%s\r\n", ini->lines[i]);
    return fclose(f) == 0;
}

static void release(ini_t *ini)
{
    delete_lines(ini, 0, ini->count);
    free(ini->lines);
}

/* Copies the section name of a "[name]" line into name; returns 0 for any other line. */
static int section_name(const char *line, char *name, size_t size)
{
    char buf[4096], *s;
    size_t n;
    snprintf(buf, sizeof buf, "%s", line);
    s = trim(buf);
    n = strlen(s);
    if (n < 2 || s[0] != '[' || s[n - 1] != ']')
        return 0;
    s[n - 1] = '\0';
    snprintf(name, size, "%s", trim(s + 1));
    return 1;
}

/* Index of the section's header line, or -1. */
static int find_section(ini_t *ini, const char *section)
{
    char name[4096];
    int i;
    for (i = 0; i < ini->count; i++)
        if (section_name(ini->lines[i], name, sizeof name) && strcasecmp(name, section) == 0)
            return i;
    return -1;
}

/* Index of the line after the section that starts at header. */
static int section_end(ini_t *ini, int header)
{
    char name[4096];
    int i;
    for (i = header + 1; i < ini->count; i++)
        if (section_name(ini->lines[i], name, sizeof name))
            break;
    return i;
}

/* Index of the key's line within the section that starts at header, or -1. */
static int find_key(ini_t *ini, int header, const char *key)
{
    char buf[65536], *eq;
    int i, end = section_end(ini, header);
    for (i = header + 1; i < end; i++) {
        snprintf(buf, sizeof buf, "%s", ini->lines[i]);
        eq = strchr(buf, '=');
        if (!eq)
            continue;
        *eq = '\0';
        if (strcasecmp(trim(buf), key) == 0)
            return i;
    }
    return -1;
}

/* Copies the key's trimmed value, or the default, and returns the characters copied. */
int GetPrivateProfileString(const char *section, const char *key, const char *def,
                            char *buffer, int size, const char *file)
{
    char value[65536], *v;
    ini_t ini;
    int header, line;
    size_t n;
    snprintf(value, sizeof value, "%s", def ? def : "");
    load(file, &ini);
    header = find_section(&ini, section);
    line = header < 0 ? -1 : find_key(&ini, header, key);
    if (line >= 0)
        snprintf(value, sizeof value, "%s", strchr(ini.lines[line], '=') + 1);
    release(&ini);
    if (size <= 0)
        return 0;
    v = trim(value);
    n = strlen(v);
    if (n > (size_t)size - 1)
        n = size - 1;
    memcpy(buffer, v, n);
    buffer[n] = '\0';
    return (int)n;
}

/* Fills buffer with the section's key=value entries, each ended by a NUL, then a final NUL;
 * returns the characters copied without the final NUL (size - 2 when the buffer is too small). */
int GetPrivateProfileSection(const char *section, char *buffer, int size, const char *file)
{
    char buf[65536], *entry;
    ini_t ini;
    int header, end, i, n = 0;
    size_t len;
    if (size < 2)
        return 0;
    load(file, &ini);
    header = find_section(&ini, section);
    end = header < 0 ? header : section_end(&ini, header);
    for (i = header + 1; i < end; i++) {
        snprintf(buf, sizeof buf, "%s", ini.lines[i]);
        entry = trim(buf);
        if (*entry == '\0' || *entry == ';')
            continue;
        len = strlen(entry) + 1;
        if (n + len > (size_t)size - 1) {
            memcpy(buffer + n, entry, size - 2 - n);
            n = size - 2;
            buffer[n] = '\0';
            break;
        }
        memcpy(buffer + n, entry, len);
        n += len;
    }
    buffer[n] = '\0';
    release(&ini);
    return n;
}

/* Sets the key's value, adding the key, its section or the file where they are missing. */
int WritePrivateProfileString(const char *section, const char *key, const char *value,
                              const char *file)
{
    char text[65536];
    ini_t ini;
    int header, line, ok;
    snprintf(text, sizeof text, "%s=%s", key, value);
    load(file, &ini);
    header = find_section(&ini, section);
    if (header < 0) {
        snprintf(text, sizeof text, "[%s]", section);
        insert_line(&ini, ini.count, text);
        snprintf(text, sizeof text, "%s=%s", key, value);
        insert_line(&ini, ini.count, text);
    } else if ((line = find_key(&ini, header, key)) >= 0) {
        free(ini.lines[line]);
        ini.lines[line] = strdup(text);
    } else {
        line = section_end(&ini, header);
        while (line > header + 1 && ini.lines[line - 1][strspn(ini.lines[line - 1], " \t")] == '\0')
            line--;
        insert_line(&ini, line, text);
    }
    ok = save(file, &ini);
    release(&ini);
    return ok;
}

/* Replaces every entry of the section with the NUL-separated key=value entries of data,
 * which end with an empty one; adds the section where it is missing. */
int WritePrivateProfileSection(const char *section, const char *data, const char *file)
{
    char text[4096];
    ini_t ini;
    int header, at, ok;
    const char *p;
    load(file, &ini);
    header = find_section(&ini, section);
    if (header < 0) {
        snprintf(text, sizeof text, "[%s]", section);
        insert_line(&ini, ini.count, text);
        header = ini.count - 1;
    }
    at = header + 1;
    delete_lines(&ini, at, section_end(&ini, header));
    for (p = data; *p; p += strlen(p) + 1)
        insert_line(&ini, at++, p);
    ok = save(file, &ini);
    release(&ini);
    return ok;
}
