/*
 * Stand-in for the two Windows kernel32 profile (INI file) calls that Checklan uses:
 * GetPrivateProfileStringA and WritePrivateProfileStringA. Built by gcc into libkernel32.so beside
 * Checklan.exe, where Mono finds it for Lib "kernel32". Not the Windows library: only what its
 * callers rely on. Section and key names compare case-insensitively, "\" in a path is a separator,
 * and a line with no '=' inside a section is a key with no value.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *unix_path(const char *name)
{
    char *p = strdup(name), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s))
        s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1]))
        *--e = '\0';
    return s;
}

/* Reads the whole file into a NUL-ended buffer; an absent file reads as empty. */
static char *read_file(const char *path)
{
    FILE *f = fopen(path, "rb");
    long n = 0;
    char *buf;
    if (f && fseek(f, 0, SEEK_END) == 0)
        n = ftell(f);
    buf = calloc(1, n + 1);
    if (f) {
        rewind(f);
        n = (long)fread(buf, 1, n, f);
        buf[n] = '\0';
        fclose(f);
    }
    return buf;
}

/* If line is "[name]", returns name (trimmed, in place), else NULL. */
static char *section_name(char *line)
{
    char *s = trim(line), *e;
    if (*s != '[' || !(e = strchr(s, ']')))
        return NULL;
    *e = '\0';
    return trim(s + 1);
}

/* Splits "key=value" in place; value is NULL for a line with no '='. */
static char *split_key(char *line, char **value)
{
    char *eq = strchr(line, '=');
    *value = NULL;
    if (eq) {
        *eq = '\0';
        *value = trim(eq + 1);
    }
    return trim(line);
}

static int copy_out(char *out, int size, const char *text)
{
    int n = (int)strlen(text);
    if (size <= 0)
        return 0;
    if (n > size - 1)
        n = size - 1;
    memcpy(out, text, n);
    out[n] = '\0';
    return n;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *out, int size, const char *file)
{
    char *path = unix_path(file), *buf = read_file(path), *line, *save = NULL, *name, *value;
    int in_section = 0, n = 0, found = 0;

    for (line = strtok_r(buf, "\r\n", &save); line && !found; line = strtok_r(NULL, "\r\n", &save)) {
        if ((name = section_name(line)) != NULL) {
            in_section = strcasecmp(name, app) == 0;
            continue;
        }
        if (!in_section || *(name = split_key(line, &value)) == '\0' || *name == ';')
            continue;
        if (key == NULL) {
            /* Every key name, each ended by a null; one more null ends the list. */
            int len = (int)strlen(name);
            if (n + len + 2 > size)
                break;
            memcpy(out + n, name, len + 1);
            n += len + 1;
        } else if (strcasecmp(name, key) == 0) {
            n = copy_out(out, size, value ? value : "");
            found = 1;
        }
    }
    if (key == NULL) {
        if (size > 0)
            out[n < size ? n : size - 1] = '\0';
    } else if (!found) {
        n = copy_out(out, size, def ? def : "");
    }
    free(buf);
    free(path);
    return n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *text, const char *file)
{
    char *path = unix_path(file), *buf = read_file(path), *line, *save = NULL, *name, *value, *copy;
    int in_section = 0, seen_section = 0, done = 0;
    FILE *f;

    if (!(f = fopen(path, "wb"))) {
        free(buf);
        free(path);
        return 0;
    }
    for (line = strtok_r(buf, "\r\n", &save); line; line = strtok_r(NULL, "\r\n", &save)) {
        copy = strdup(line);
        if ((name = section_name(copy)) != NULL) {
            if (in_section && !done) {
                fprintf(f, "%s=%s\n", key, text);
                done = 1;
            }
            in_section = strcasecmp(name, app) == 0;
            seen_section |= in_section;
        } else if (in_section && !done && strcasecmp(split_key(copy, &value), key) == 0) {
            fprintf(f, "%s=%s\n", key, text);
            done = 1;
            free(copy);
            continue;
        }
        fprintf(f, "%s\n", line);
        free(copy);
    }
    if (!done) {
        if (!seen_section)
            fprintf(f, "[%s]\n", app);
        fprintf(f, "%s=%s\n", key, text);
    }
    fclose(f);
    free(buf);
    free(path);
    return 1;
}
