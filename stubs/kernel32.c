/* Stand-in for Windows' kernel32.dll profile calls, GetPrivateProfileString and
   WritePrivateProfileString, as INI.vb declares them: names, values and the file name arrive as
   UTF-8, and the value is returned into a UTF-16 buffer. Section and key names are compared
   without case, and values are trimmed, as Windows does. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define MAX_LINES 4096

typedef struct {
    char *lines[MAX_LINES];
    int count;
} Profile;

static char *trim(char *s)
{
    char *end;
    while (*s == ' ' || *s == '\t')
        s++;
    end = s + strlen(s);
    while (end > s && (end[-1] == ' ' || end[-1] == '\t' || end[-1] == '\r' || end[-1] == '\n'))
        *--end = 0;
    return s;
}

static int load(const char *file, Profile *p)
{
    char buf[4096];
    FILE *f = fopen(file, "r");
    p->count = 0;
    if (!f)
        return 0;
    while (p->count < MAX_LINES && fgets(buf, sizeof buf, f))
        p->lines[p->count++] = strdup(trim(buf));
    fclose(f);
    return 1;
}

static void unload(Profile *p)
{
    for (int i = 0; i < p->count; i++)
        free(p->lines[i]);
}

/* The line index of [section], or -1. */
static int find_section(Profile *p, const char *section)
{
    for (int i = 0; i < p->count; i++) {
        size_t n = strlen(p->lines[i]);
        if (p->lines[i][0] == '[' && p->lines[i][n - 1] == ']' && strlen(section) == n - 2 &&
            strncasecmp(p->lines[i] + 1, section, n - 2) == 0)
            return i;
    }
    return -1;
}

/* The index just past the section that starts at line start. */
static int section_end(Profile *p, int start)
{
    int i = start + 1;
    while (i < p->count && p->lines[i][0] != '[')
        i++;
    return i;
}

/* The line index of key inside the section at start, or -1; *value points at its trimmed value. */
static int find_key(Profile *p, int start, const char *key, char **value)
{
    int end = section_end(p, start);
    for (int i = start + 1; i < end; i++) {
        char *eq = strchr(p->lines[i], '=');
        if (eq) {
            size_t n = eq - p->lines[i];
            while (n > 0 && (p->lines[i][n - 1] == ' ' || p->lines[i][n - 1] == '\t'))
                n--;
            if (strlen(key) == n && strncasecmp(p->lines[i], key, n) == 0) {
                *value = eq + 1;
                return i;
            }
        }
    }
    return -1;
}

/* Copies UTF-8 text into a UTF-16 buffer of size units, always null-terminated; returns the units copied. */
static int copy_utf16(const char *s, uint16_t *out, int size)
{
    const unsigned char *u = (const unsigned char *)s;
    int n = 0;
    if (size <= 0)
        return 0;
    while (*u) {
        uint32_t c = *u++;
        int extra = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
        c &= extra ? 0x3F >> extra : 0x7F;
        while (extra-- && (*u & 0xC0) == 0x80)
            c = (c << 6) | (*u++ & 0x3F);
        if (c >= 0x10000) {
            if (n + 2 > size - 1)
                break;
            c -= 0x10000;
            out[n++] = 0xD800 | (c >> 10);
            out[n++] = 0xDC00 | (c & 0x3FF);
        } else {
            if (n + 1 > size - 1)
                break;
            out[n++] = (uint16_t)c;
        }
    }
    out[n] = 0;
    return n;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def, uint16_t *returned,
                            int size, const char *file)
{
    Profile p;
    char fallback[4096], *value, *found;
    int start, result, loaded = section && key && load(file, &p);

    snprintf(fallback, sizeof fallback, "%s", def ? def : "");
    value = trim(fallback);
    if (loaded && (start = find_section(&p, section)) >= 0 && find_key(&p, start, key, &found) >= 0)
        value = trim(found);
    result = copy_utf16(value, returned, size);
    if (loaded)
        unload(&p);
    return result;
}

int WritePrivateProfileString(const char *section, const char *key, const char *value, const char *file)
{
    Profile p;
    char *old, line[4096];
    int start, at, ok = 1;
    FILE *f;

    if (!section)
        return 0;
    load(file, &p);
    start = find_section(&p, section);
    if (!key) {
        /* A null key removes the whole section. */
        if (start >= 0) {
            int end = section_end(&p, start);
            for (int i = start; i < end; i++)
                free(p.lines[i]);
            memmove(p.lines + start, p.lines + end, (p.count - end) * sizeof(char *));
            p.count -= end - start;
        }
    } else if ((at = start >= 0 ? find_key(&p, start, key, &old) : -1) >= 0) {
        /* A null value removes the key; otherwise the line is rewritten in place. */
        free(p.lines[at]);
        if (value) {
            snprintf(line, sizeof line, "%s=%s", key, value);
            p.lines[at] = strdup(line);
        } else {
            memmove(p.lines + at, p.lines + at + 1, (p.count - at - 1) * sizeof(char *));
            p.count--;
        }
    } else if (value && p.count + 2 <= MAX_LINES) {
        if (start < 0) {
            snprintf(line, sizeof line, "[%s]", section);
            p.lines[p.count++] = strdup(line);
            start = p.count - 1;
        }
        /* A new key goes after the section's last non-blank line. */
        at = section_end(&p, start);
        while (at - 1 > start && p.lines[at - 1][0] == 0)
            at--;
        memmove(p.lines + at + 1, p.lines + at, (p.count - at) * sizeof(char *));
        snprintf(line, sizeof line, "%s=%s", key, value);
        p.lines[at] = strdup(line);
        p.count++;
    }

    f = fopen(file, "w");
    if (f) {
        for (int i = 0; i < p.count; i++)
            fprintf(f, "%s\r\n", p.lines[i]);
        ok = fclose(f) == 0;
    } else {
        ok = 0;
    }
    unload(&p);
    return ok;
}
