/*
 * Stand-in for the two INI calls of Windows' kernel32.dll that INIReadWrite imports
 * (GetPrivateProfileString, WritePrivateProfileString), for running the program under Mono.
 * ANSI strings; sections and keys are matched case-insensitively; "\" in a path is a folder
 * separator. Mapped by a dllmap in ~/.mono/config (stubs/setup.sh).
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *unix_path(const char *path) {
    char *p = strdup(path), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

/* the whole file as text, "" when it can't be read */
static char *read_file(const char *path) {
    char *p = unix_path(path), *text;
    FILE *f = fopen(p, "rb");
    long n = 0;
    free(p);
    if (f && fseek(f, 0, SEEK_END) == 0) n = ftell(f);
    text = calloc(1, n + 1);
    if (f) { rewind(f); n = fread(text, 1, n, f); text[n] = 0; fclose(f); }
    return text;
}

/* s without surrounding blanks, written into buf */
static void trim(const char *s, size_t len, char *buf) {
    while (len && isspace((unsigned char)*s)) { s++; len--; }
    while (len && isspace((unsigned char)s[len - 1])) len--;
    memcpy(buf, s, len);
    buf[len] = 0;
}

/* The lines of the file are walked; for the key in the section, *line_at and *line_end
 * give its line's place in the text. *insert_at is where a new key of the section goes
 * (after its last line), or -1 when the section is missing. Returns 1 when the key was found. */
static int find(const char *text, const char *section, const char *key,
                long *line_at, long *line_end, long *insert_at) {
    const char *line = text;
    int in_section = 0;
    char *buf = malloc(strlen(text) + 1);
    *insert_at = -1;
    while (*line) {
        const char *end = strchr(line, '\n');
        size_t len = end ? (size_t)(end - line) : strlen(line);
        trim(line, len, buf);
        if (buf[0] == '[') {
            char *close = strchr(buf, ']');
            if (close) *close = 0;
            trim(buf + 1, strlen(buf + 1), buf);
            in_section = strcasecmp(buf, section) == 0;
        } else if (in_section) {
            char *eq = strchr(buf, '=');
            if (eq) {
                *eq = 0;
                trim(buf, strlen(buf), buf);
                if (strcasecmp(buf, key) == 0) {
                    *line_at = line - text;
                    *line_end = line - text + len;
                    free(buf);
                    return 1;
                }
            }
        }
        if (in_section && buf[0] != 0) *insert_at = line - text + len + (end ? 1 : 0);
        line += len + (end ? 1 : 0);
    }
    free(buf);
    return 0;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def,
                            char *result, int size, const char *file) {
    char *text = read_file(file), *value;
    long at, end, insert_at;
    int n;
    if (size <= 0) { free(text); return 0; }
    if (find(text, section, key, &at, &end, &insert_at)) {
        const char *eq = strchr(text + at, '=');
        value = malloc(end - at + 1);
        trim(eq + 1, text + end - eq - 1, value);
    } else {
        value = strdup(def ? def : "");
    }
    n = (int)strlen(value);
    if (n > size - 1) n = size - 1;
    memcpy(result, value, n);
    result[n] = 0;
    free(value);
    free(text);
    return n;
}

int WritePrivateProfileString(const char *section, const char *key, const char *value,
                              const char *file) {
    char *text = read_file(file), *path = unix_path(file);
    long at, end, insert_at;
    FILE *f;
    if (!value) value = "";
    f = fopen(path, "wb");
    free(path);
    if (!f) { free(text); return 0; }
    if (find(text, section, key, &at, &end, &insert_at)) {
        fwrite(text, 1, at, f);
        fprintf(f, "%s=%s%s", key, value, end > at && text[end - 1] == '\r' ? "\r" : "");
        fputs(text + end, f);
    } else if (insert_at >= 0) {
        fwrite(text, 1, insert_at, f);
        if (insert_at > 0 && text[insert_at - 1] != '\n') fputs("\r\n", f);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(text + insert_at, f);
    } else {
        fputs(text, f);
        if (text[0] && text[strlen(text) - 1] != '\n') fputs("\r\n", f);
        fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
    }
    free(text);
    return fclose(f) == 0;
}
