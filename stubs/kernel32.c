/* Stand-in for kernel32.dll on this machine: the INI calls that MiviRio's clsSettings makes,
 * GetPrivateProfileStringA and WritePrivateProfileStringA, reading and writing the INI file for
 * real. Sections and keys match without regard to case. Lengths returned are in characters,
 * because Mono copies the buffer back to the caller as UTF-8. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

#define MAX_LINES 4096
#define LINE_LEN 4096

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = '\0';
    return s;
}

/* Section name of a "[name]" line, or NULL for any other line. */
static char *section_of(char *line)
{
    char *s = trim(line), *e;
    if (*s != '[' || (e = strchr(s, ']')) == NULL) return NULL;
    *e = '\0';
    return trim(s + 1);
}

/* Splits a "key=value" line; returns the key, or NULL for any other line. */
static char *key_of(char *line, char **value)
{
    char *eq = strchr(line, '=');
    if (eq == NULL) return NULL;
    *eq = '\0';
    *value = trim(eq + 1);
    return trim(line);
}

static int utf8_chars(const char *s)
{
    int n = 0;
    for (; *s; s++)
        if (((unsigned char)*s & 0xC0) != 0x80) n++;
    return n;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *ret, int size, const char *file)
{
    char line[LINE_LEN], *value = NULL, *name;
    const char *found = def ? def : "";
    int in_section = 0;
    size_t n;
    FILE *f = fopen(file, "r");

    if (f != NULL) {
        while (fgets(line, sizeof line, f) != NULL) {
            char *v;
            line[strcspn(line, "\r\n")] = '\0';
            if ((name = section_of(line)) != NULL) {
                in_section = strcasecmp(name, app) == 0;
            } else if (in_section && (name = key_of(line, &v)) != NULL && strcasecmp(name, key) == 0) {
                value = strdup(v);
                break;
            }
        }
        fclose(f);
    }
    if (value != NULL) found = value;
    if (size <= 0) { free(value); return 0; }
    n = strlen(found);
    if (n > (size_t)size - 1) {
        n = size - 1;
        while (n > 0 && ((unsigned char)found[n] & 0xC0) == 0x80) n--; /* no half characters */
    }
    memcpy(ret, found, n);
    ret[n] = '\0';
    free(value);
    return utf8_chars(ret);
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    static char lines[MAX_LINES][LINE_LEN];
    char copy[LINE_LEN], *name, *v;
    int count = 0, i, section_end = -1, at = -1, in_section = 0;
    FILE *f = fopen(file, "r");

    if (f != NULL) {
        while (count < MAX_LINES && fgets(lines[count], LINE_LEN, f) != NULL) {
            lines[count][strcspn(lines[count], "\r\n")] = '\0';
            strcpy(copy, lines[count]);
            if ((name = section_of(copy)) != NULL) {
                in_section = strcasecmp(name, app) == 0;
                if (in_section) section_end = count;
            } else if (in_section) {
                if (*trim(copy) != '\0') section_end = count;
                if (at < 0 && (name = key_of(copy, &v)) != NULL && strcasecmp(name, key) == 0) at = count;
            }
            count++;
        }
        fclose(f);
    }
    if ((f = fopen(file, "w")) == NULL) return 0;
    for (i = 0; i < count; i++) {
        if (i == at)
            fprintf(f, "%s=%s\r\n", key, value);
        else
            fprintf(f, "%s\r\n", lines[i]);
        if (i == section_end && at < 0)
            fprintf(f, "%s=%s\r\n", key, value);
    }
    if (section_end < 0)
        fprintf(f, "[%s]\r\n%s=%s\r\n", app, key, value);
    return fclose(f) == 0;
}
