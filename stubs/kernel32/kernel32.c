/*
 * Stand-in for Windows' kernel32 profile functions (GetPrivateProfileStringA,
 * GetPrivateProfileSectionA, WritePrivateProfileStringA, WritePrivateProfileSectionA), which
 * IniReader declares and which Mono does not have. Built as libkernel32.so by the project's build
 * on non-Windows hosts and mapped in by the dllmap in the program's .exe.config.
 *
 * Like Windows: ANSI strings, section and key names match without regard to case, values are
 * trimmed of surrounding blanks. Backslashes in the file name are read as '/'.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct {
    char **lines;
    int count;
    const char *eol;
} ini_file;

static char *unix_path(const char *file)
{
    char *path = strdup(file);
    for (char *p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    return path;
}

/* Copies s without its surrounding blanks, or its first n characters when n >= 0. */
static char *trimmed_copy(const char *s, int n)
{
    if (n < 0)
        n = (int)strlen(s);
    while (n > 0 && isspace((unsigned char)*s)) {
        s++;
        n--;
    }
    while (n > 0 && isspace((unsigned char)s[n - 1]))
        n--;
    char *copy = malloc(n + 1);
    memcpy(copy, s, n);
    copy[n] = 0;
    return copy;
}

static void insert_line(ini_file *ini, int at, char *line)
{
    ini->lines = realloc(ini->lines, (ini->count + 1) * sizeof(char *));
    memmove(ini->lines + at + 1, ini->lines + at, (ini->count - at) * sizeof(char *));
    ini->lines[at] = line;
    ini->count++;
}

static void remove_lines(ini_file *ini, int from, int to)
{
    for (int i = from; i < to; i++)
        free(ini->lines[i]);
    memmove(ini->lines + from, ini->lines + to, (ini->count - to) * sizeof(char *));
    ini->count -= to - from;
}

/* Reads the file into lines; returns 0 when it can't be read. New files get Windows line ends. */
static int load(const char *file, ini_file *ini)
{
    ini->lines = NULL;
    ini->count = 0;
    ini->eol = "\r\n";
    char *path = unix_path(file);
    FILE *f = fopen(path, "rb");
    free(path);
    if (!f)
        return 0;
    fseek(f, 0, SEEK_END);
    long size = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *text = malloc(size + 1);
    size = (long)fread(text, 1, size, f);
    fclose(f);
    text[size] = 0;
    if (size > 0 && !strstr(text, "\r\n"))
        ini->eol = "\n";
    char *start = text;
    while (*start) {
        char *end = strchr(start, '\n');
        int n = end ? (int)(end - start) : (int)strlen(start);
        int keep = n;
        if (keep > 0 && start[keep - 1] == '\r')
            keep--;
        char *line = malloc(keep + 1);
        memcpy(line, start, keep);
        line[keep] = 0;
        insert_line(ini, ini->count, line);
        start += end ? n + 1 : n;
    }
    free(text);
    return 1;
}

static int save(const char *file, ini_file *ini)
{
    char *path = unix_path(file);
    FILE *f = fopen(path, "wb");
    free(path);
    if (!f)
        return 0;
    for (int i = 0; i < ini->count; i++)
        fprintf(f, "%s%s", ini->lines[i], ini->eol);
    return fclose(f) == 0;
}

static void unload(ini_file *ini)
{
    remove_lines(ini, 0, ini->count);
    free(ini->lines);
}

/* Whether the line is a section header, and for a name, whether it names that section. */
static int is_section(const char *line, const char *name)
{
    while (isspace((unsigned char)*line))
        line++;
    const char *close = strchr(line, ']');
    if (*line != '[' || !close)
        return 0;
    if (!name)
        return 1;
    char *found = trimmed_copy(line + 1, (int)(close - line - 1));
    int same = strcasecmp(found, name) == 0;
    free(found);
    return same;
}

static int find_section(ini_file *ini, const char *name)
{
    for (int i = 0; i < ini->count; i++)
        if (is_section(ini->lines[i], name))
            return i;
    return -1;
}

/* The line after the section's last line: the next header, or the end of the file. */
static int section_end(ini_file *ini, int header)
{
    int i = header + 1;
    while (i < ini->count && !is_section(ini->lines[i], NULL))
        i++;
    return i;
}

/* The line in the section that sets the key, or -1; value points past its '='. */
static int find_key(ini_file *ini, int header, const char *key, const char **value)
{
    int end = section_end(ini, header);
    for (int i = header + 1; i < end; i++) {
        const char *eq = strchr(ini->lines[i], '=');
        if (!eq)
            continue;
        char *name = trimmed_copy(ini->lines[i], (int)(eq - ini->lines[i]));
        int same = strcasecmp(name, key) == 0;
        free(name);
        if (same) {
            if (value)
                *value = eq + 1;
            return i;
        }
    }
    return -1;
}

static char *entry(const char *key, const char *value)
{
    char *line = malloc(strlen(key) + strlen(value) + 2);
    sprintf(line, "%s=%s", key, value);
    return line;
}

/* Where a new entry goes: after the section's last line that isn't blank. */
static int append_point(ini_file *ini, int header)
{
    int at = section_end(ini, header);
    while (at > header + 1 && ini->lines[at - 1][strspn(ini->lines[at - 1], " \t")] == 0)
        at--;
    return at;
}

static int add_section(ini_file *ini, const char *name)
{
    char *header = malloc(strlen(name) + 3);
    sprintf(header, "[%s]", name);
    insert_line(ini, ini->count, header);
    return ini->count - 1;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *fallback,
                             char *buffer, int size, const char *file)
{
    ini_file ini;
    const char *value = NULL;
    if (size <= 0)
        return 0;
    int loaded = load(file, &ini);
    if (loaded && section && key) {
        int header = find_section(&ini, section);
        if (header >= 0)
            find_key(&ini, header, key, &value);
    }
    char *result = trimmed_copy(value ? value : fallback ? fallback : "", -1);
    int n = (int)strlen(result);
    if (n > size - 1)
        n = size - 1;
    memcpy(buffer, result, n);
    buffer[n] = 0;
    free(result);
    if (loaded)
        unload(&ini);
    return n;
}

int GetPrivateProfileSectionA(const char *section, char *buffer, int size, const char *file)
{
    ini_file ini;
    int n = 0;
    if (size <= 0)
        return 0;
    if (size >= 2 && load(file, &ini)) {
        int header = find_section(&ini, section);
        if (header >= 0) {
            int end = section_end(&ini, header);
            for (int i = header + 1; i < end; i++) {
                const char *eq = strchr(ini.lines[i], '=');
                char *line = trimmed_copy(ini.lines[i], -1);
                if (eq) {
                    char *key = trimmed_copy(ini.lines[i], (int)(eq - ini.lines[i]));
                    char *value = trimmed_copy(eq + 1, -1);
                    free(line);
                    line = entry(key, value);
                    free(key);
                    free(value);
                }
                int len = (int)strlen(line);
                /* Each line needs room for its own NUL and the closing one. */
                int fits = n + len + 2 <= size;
                if (len > 0 && fits) {
                    memcpy(buffer + n, line, len + 1);
                    n += len + 1;
                }
                free(line);
                if (!fits)
                    break;
            }
        }
        unload(&ini);
    }
    buffer[n] = 0;
    return n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    ini_file ini;
    if (!section)
        return 0;
    if (!load(file, &ini) && (!key || !value))
        return 1;
    int header = find_section(&ini, section);
    if (!key) {
        if (header >= 0)
            remove_lines(&ini, header, section_end(&ini, header));
    } else if (!value) {
        int line = header >= 0 ? find_key(&ini, header, key, NULL) : -1;
        if (line >= 0)
            remove_lines(&ini, line, line + 1);
    } else {
        char *trimmed = trimmed_copy(value, -1);
        char *line = entry(key, trimmed);
        free(trimmed);
        if (header < 0)
            header = add_section(&ini, section);
        int at = find_key(&ini, header, key, NULL);
        if (at >= 0) {
            free(ini.lines[at]);
            ini.lines[at] = line;
        } else {
            insert_line(&ini, append_point(&ini, header), line);
        }
    }
    int ok = save(file, &ini);
    unload(&ini);
    return ok;
}

/* The entries are NUL-separated and end with an empty one, as on Windows. */
int WritePrivateProfileSectionA(const char *section, const char *entries, const char *file)
{
    ini_file ini;
    if (!section)
        return 0;
    load(file, &ini);
    int header = find_section(&ini, section);
    if (header < 0)
        header = add_section(&ini, section);
    else
        remove_lines(&ini, header + 1, append_point(&ini, header));
    int at = header + 1;
    for (const char *p = entries; p && *p; p += strlen(p) + 1)
        insert_line(&ini, at++, strdup(p));
    int ok = save(file, &ini);
    unload(&ini);
    return ok;
}
