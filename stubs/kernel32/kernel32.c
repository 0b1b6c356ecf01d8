/*
 * Stand-in for the INI file calls of KERNEL32.DLL, which this machine lacks:
 * GetPrivateProfileString and WritePrivateProfileString on INI text files (UTF-8).
 * The plain names take UTF-8 strings (Declare Auto under Mono), the W names UTF-16
 * (DllImport with CharSet.Unicode). Backslashes in a file name are read as slashes.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

typedef struct { char **v; int n; } lines_t;

static char *path_of(const char *file) {
    char *p = strdup(file), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

static lines_t read_lines(const char *file) {
    lines_t l = {NULL, 0};
    char *p = path_of(file), buf[4096];
    FILE *f = fopen(p, "r");
    free(p);
    if (!f) return l;
    while (fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        l.v = realloc(l.v, sizeof(char *) * (l.n + 1));
        l.v[l.n++] = strdup(buf);
    }
    fclose(f);
    return l;
}

static void free_lines(lines_t *l) {
    for (int i = 0; i < l->n; i++) free(l->v[i]);
    free(l->v);
}

/* Copies s trimmed of surrounding blanks into a new string. */
static char *trimmed(const char *s, size_t len) {
    while (len && isspace((unsigned char)*s)) { s++; len--; }
    while (len && isspace((unsigned char)s[len - 1])) len--;
    char *r = malloc(len + 1);
    memcpy(r, s, len);
    r[len] = 0;
    return r;
}

/* The section a line opens, or NULL. */
static char *section_of(const char *line) {
    char *t = trimmed(line, strlen(line));
    size_t n = strlen(t);
    if (n >= 2 && t[0] == '[' && t[n - 1] == ']') {
        char *r = trimmed(t + 1, n - 2);
        free(t);
        return r;
    }
    free(t);
    return NULL;
}

/* Whether the line sets key; the value goes to *value when asked for. */
static int key_is(const char *line, const char *key, char **value) {
    const char *eq = strchr(line, '=');
    if (!eq) return 0;
    char *k = trimmed(line, eq - line);
    int same = strcasecmp(k, key) == 0;
    free(k);
    if (same && value) *value = trimmed(eq + 1, strlen(eq + 1));
    return same;
}

/* First line of the section and the line after its last, or -1. */
static int find_section(lines_t *l, const char *app, int *end) {
    int start = -1;
    for (int i = 0; i < l->n; i++) {
        char *s = section_of(l->v[i]);
        if (s) {
            if (start >= 0) { free(s); *end = i; return start; }
            if (strcasecmp(s, app) == 0) start = i;
            free(s);
        }
    }
    *end = l->n;
    return start;
}

static char *get_value(const char *app, const char *key, const char *def, const char *file) {
    char *value = NULL;
    if (app && key && file) {
        lines_t l = read_lines(file);
        int end, start = find_section(&l, app, &end);
        for (int i = start + 1; start >= 0 && i < end && !value; i++) key_is(l.v[i], key, &value);
        free_lines(&l);
    }
    return value ? value : strdup(def ? def : "");
}

static int write_value(const char *app, const char *key, const char *val, const char *file) {
    if (!app || !file) return 0;
    lines_t l = read_lines(file);
    int end, start = find_section(&l, app, &end), at = -1, drop_from = -1, drop_to = -1;
    char *entry = NULL;
    if (key && val) {
        entry = malloc(strlen(key) + strlen(val) + 2);
        sprintf(entry, "%s=%s", key, val);
    }
    if (start >= 0 && !key) { drop_from = start; drop_to = end; }
    for (int i = start + 1; start >= 0 && key && i < end; i++)
        if (key_is(l.v[i], key, NULL)) { at = i; break; }
    if (at >= 0 && !val) { drop_from = at; drop_to = at + 1; }

    char *p = path_of(file);
    FILE *f = fopen(p, "w");
    free(p);
    if (!f) { free(entry); free_lines(&l); return 0; }
    int last = end; /* the new key goes after the section's last line that is not blank */
    while (start >= 0 && last > start + 1 && l.v[last - 1][strspn(l.v[last - 1], " \t")] == 0) last--;
    for (int i = 0; i < l.n; i++) {
        if (entry && at < 0 && start >= 0 && i == last) fprintf(f, "%s\n", entry);
        if (i >= drop_from && i < drop_to) continue;
        fprintf(f, "%s\n", i == at && entry ? entry : l.v[i]);
    }
    if (entry && at < 0 && start >= 0 && last == l.n) fprintf(f, "%s\n", entry);
    if (entry && start < 0) fprintf(f, "[%s]\n%s\n", app, entry);
    fclose(f);
    free(entry);
    free_lines(&l);
    return 1;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def, char *buf, int size, const char *file) {
    if (!buf || size <= 0) return 0;
    char *v = get_value(app, key, def, file);
    int bytes = 0, chars = 0;
    while (v[bytes]) { /* whole UTF-8 characters that fit before the terminating null */
        int n = 1;
        while ((v[bytes + n] & 0xC0) == 0x80) n++;
        if (bytes + n > size - 1) break;
        bytes += n;
        chars++;
    }
    memcpy(buf, v, bytes);
    buf[bytes] = 0;
    free(v);
    return chars;
}

int WritePrivateProfileString(const char *app, const char *key, const char *val, const char *file) {
    return write_value(app, key, val, file);
}

static char *utf8_of(const uint16_t *w) {
    if (!w) return NULL;
    size_t n = 0;
    while (w[n]) n++;
    char *r = malloc(n * 3 + 1), *o = r;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = w[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n) c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
        if (c < 0x80) *o++ = c;
        else if (c < 0x800) { *o++ = 0xC0 | c >> 6; *o++ = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { *o++ = 0xE0 | c >> 12; *o++ = 0x80 | (c >> 6 & 0x3F); *o++ = 0x80 | (c & 0x3F); }
        else { *o++ = 0xF0 | c >> 18; *o++ = 0x80 | (c >> 12 & 0x3F); *o++ = 0x80 | (c >> 6 & 0x3F); *o++ = 0x80 | (c & 0x3F); }
    }
    *o = 0;
    return r;
}

int GetPrivateProfileStringW(const uint16_t *app, const uint16_t *key, const uint16_t *def, uint16_t *buf, int size, const uint16_t *file) {
    if (!buf || size <= 0) return 0;
    char *a = utf8_of(app), *k = utf8_of(key), *d = utf8_of(def), *f = utf8_of(file);
    char *v = get_value(a, k, d, f);
    const unsigned char *s = (const unsigned char *)v;
    int n = 0;
    while (*s) {
        uint32_t c = *s++;
        if (c >= 0xF0) { c = (c & 7) << 18 | (s[0] & 0x3F) << 12 | (s[1] & 0x3F) << 6 | (s[2] & 0x3F); s += 3; }
        else if (c >= 0xE0) { c = (c & 15) << 12 | (s[0] & 0x3F) << 6 | (s[1] & 0x3F); s += 2; }
        else if (c >= 0xC0) { c = (c & 31) << 6 | (s[0] & 0x3F); s += 1; }
        if (c >= 0x10000) {
            if (n + 2 > size - 1) break;
            c -= 0x10000;
            buf[n++] = 0xD800 + (c >> 10);
            buf[n++] = 0xDC00 + (c & 0x3FF);
        } else {
            if (n + 1 > size - 1) break;
            buf[n++] = c;
        }
    }
    buf[n] = 0;
    free(a); free(k); free(d); free(f); free(v);
    return n;
}

int WritePrivateProfileStringW(const uint16_t *app, const uint16_t *key, const uint16_t *val, const uint16_t *file) {
    char *a = utf8_of(app), *k = utf8_of(key), *v = utf8_of(val), *f = utf8_of(file);
    int r = write_value(a, k, v, f);
    free(a); free(k); free(v); free(f);
    return r;
}
