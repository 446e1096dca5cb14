/* Stand-in for the three KERNEL32 INI-file calls that src/IniFile.vb declares, built as
 * libKERNEL32.so for Mono. It reads and writes the INI file itself: names are matched without
 * regard to case, backslashes in the file name are read as slashes, a value longer than the
 * buffer is cut to fit, and lists come back as names each ended by a null with one more null at
 * the end, the count returned without that last one. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct { char **line; int n; } ini_t;

static char *fix_path(const char *fn) {
    char *p = strdup(fn), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

static char *trim(char *s) {
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

static int is_blank(const char *s) {
    while (isspace((unsigned char)*s)) s++;
    return *s == 0;
}

static void load(ini_t *ini, const char *fn) {
    char buf[4096], *path = fix_path(fn);
    FILE *f = fopen(path, "r");
    ini->line = NULL; ini->n = 0;
    free(path);
    if (!f) return;
    while (fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        ini->line = realloc(ini->line, (ini->n + 1) * sizeof(char *));
        ini->line[ini->n++] = strdup(buf);
    }
    fclose(f);
}

static int save(ini_t *ini, const char *fn) {
    char *path = fix_path(fn);
    FILE *f = fopen(path, "w");
    int i;
    free(path);
    if (!f) return 0;
    for (i = 0; i < ini->n; i++) fprintf(f, "%s\r\n", ini->line[i]);
    fclose(f);
    return 1;
}

static void drop(ini_t *ini) {
    int i;
    for (i = 0; i < ini->n; i++) free(ini->line[i]);
    free(ini->line);
}

/* The section name of a "[name]" line copied to out, or 0 when the line is not a section. */
static int section_of(const char *line, char *out) {
    char tmp[4096], *s, *e;
    strncpy(tmp, line, sizeof tmp - 1); tmp[sizeof tmp - 1] = 0;
    s = trim(tmp);
    if (*s != '[' || !(e = strchr(s, ']'))) return 0;
    *e = 0;
    strcpy(out, trim(s + 1));
    return 1;
}

/* The key of a "key=value" line copied to out, with a pointer to the value, or NULL. */
static char *key_of(const char *line, char *out) {
    char tmp[4096], *eq;
    strncpy(tmp, line, sizeof tmp - 1); tmp[sizeof tmp - 1] = 0;
    if (*trim(tmp) == ';' || !(eq = strchr(tmp, '='))) return NULL;
    *eq = 0;
    strcpy(out, trim(tmp));
    return strchr(line, '=') + 1;
}

/* Index of the section's header line, or -1; *end gets the index after its last line. */
static int find_section(ini_t *ini, const char *sec, int *end) {
    char name[4096];
    int i, start = -1;
    for (i = 0; i < ini->n; i++) {
        if (!section_of(ini->line[i], name)) continue;
        if (start >= 0) break;
        if (!strcasecmp(name, sec)) start = i;
    }
    *end = i;
    return start;
}

static int find_key(ini_t *ini, int start, int end, const char *key) {
    char name[4096];
    int i;
    for (i = start + 1; i < end; i++)
        if (key_of(ini->line[i], name) && !strcasecmp(name, key)) return i;
    return -1;
}

/* Appends name and its null to the list in buf, cut to fit; returns the new length. */
static int list_add(char *buf, int size, int len, const char *name) {
    int n = strlen(name);
    if (len + n + 2 > size) n = size - len - 2;
    if (n < 0) return len;
    memcpy(buf + len, name, n);
    buf[len + n] = 0;
    buf[len + n + 1] = 0;
    return len + n + 1;
}

int GetPrivateProfileStringA(const char *sec, const char *key, const char *def, char *buf, int size, const char *fn) {
    ini_t ini;
    char name[4096], value[4096];
    int i, start, end, len = 0;
    if (size <= 0) return 0;
    buf[0] = 0;
    if (size > 1) buf[1] = 0;
    load(&ini, fn);
    start = sec ? find_section(&ini, sec, &end) : -1;
    if (!key) {
        for (i = start + 1; start >= 0 && i < end; i++)
            if (key_of(ini.line[i], name)) len = list_add(buf, size, len, name);
    } else {
        i = start >= 0 ? find_key(&ini, start, end, key) : -1;
        strcpy(value, i >= 0 ? trim(key_of(ini.line[i], name)) : (def ? def : ""));
        len = strlen(value);
        if (len > size - 1) len = size - 1;
        memcpy(buf, value, len);
        buf[len] = 0;
    }
    drop(&ini);
    return len;
}

int GetPrivateProfileSectionNamesA(char *buf, int size, const char *fn) {
    ini_t ini;
    char name[4096];
    int i, len = 0;
    if (size <= 0) return 0;
    buf[0] = 0;
    if (size > 1) buf[1] = 0;
    load(&ini, fn);
    for (i = 0; i < ini.n; i++)
        if (section_of(ini.line[i], name)) len = list_add(buf, size, len, name);
    drop(&ini);
    return len;
}

int WritePrivateProfileStringA(const char *sec, const char *key, const char *str, const char *fn) {
    ini_t ini;
    char line[4096];
    int i, start, end, ok;
    if (!sec) return 0;
    load(&ini, fn);
    start = find_section(&ini, sec, &end);
    if (!key) {
        /* A null key removes the whole section. */
        if (start >= 0) {
            for (i = start; i < end; i++) free(ini.line[i]);
            memmove(ini.line + start, ini.line + end, (ini.n - end) * sizeof(char *));
            ini.n -= end - start;
        }
    } else {
        i = start >= 0 ? find_key(&ini, start, end, key) : -1;
        if (!str) {
            /* A null value removes the key. */
            if (i >= 0) {
                free(ini.line[i]);
                memmove(ini.line + i, ini.line + i + 1, (ini.n - i - 1) * sizeof(char *));
                ini.n--;
            }
        } else {
            snprintf(line, sizeof line, "%s=%s", key, str);
            if (i >= 0) {
                free(ini.line[i]);
                ini.line[i] = strdup(line);
            } else {
                ini.line = realloc(ini.line, (ini.n + 2) * sizeof(char *));
                if (start < 0) {
                    snprintf(line, sizeof line, "[%s]", sec);
                    ini.line[ini.n++] = strdup(line);
                    end = ini.n;
                    snprintf(line, sizeof line, "%s=%s", key, str);
                }
                /* The new key goes after the section's last key, before any blank lines. */
                while (end > start + 1 && is_blank(ini.line[end - 1])) end--;
                memmove(ini.line + end + 1, ini.line + end, (ini.n - end) * sizeof(char *));
                ini.line[end] = strdup(line);
                ini.n++;
            }
        }
    }
    ok = save(&ini, fn);
    drop(&ini);
    return ok;
}
