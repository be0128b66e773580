/*
 * Stand-in for the INI functions of Windows' KERNEL32.DLL (GetPrivateProfileStringA,
 * GetPrivateProfileIntA, WritePrivateProfileStringA), which these machines can't have. Module1's
 * Declares reach it through the <dllmap dll="KERNEL32.DLL"> in App.config. It reads and writes
 * INI files as Windows does: sections and keys match without regard to case, values are trimmed,
 * and writing creates the file, the section or the key, or replaces the value.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define LINE_MAX_LEN 4096

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s))
        s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

/* Opens a file named with Windows' backslashes, as the program's paths are. */
static FILE *open_file(const char *file, const char *mode)
{
    char path[LINE_MAX_LEN], *p;
    snprintf(path, sizeof path, "%s", file);
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    return fopen(path, mode);
}

/*
 * Mono hands each string of a VB Declare in as a UTF-8 copy and reads it back after the call with
 * as many bytes as the string has characters, which fails on a partial character. Once a string
 * has been used, its first bytes are made whole characters, padded with spaces, so that reading
 * back succeeds; the caller's copies are not used again.
 */
static void fit_for_copy_back(const char *str)
{
    char *s = (char *)str;
    size_t chars = 0, len, keep = 0, i;
    if (s == NULL)
        return;
    len = strlen(s);
    for (i = 0; i < len; i++) {
        unsigned char c = (unsigned char)s[i];
        if ((c & 0xC0) != 0x80)
            chars += c >= 0xF0 ? 2 : 1;
    }
    for (i = 0; i < len && i < chars; ) {
        unsigned char c = (unsigned char)s[i];
        size_t n = c < 0x80 ? 1 : c < 0xE0 ? 2 : c < 0xF0 ? 3 : 4;
        if (i + n > chars)
            break;
        i += n;
        keep = i;
    }
    memset(s + keep, ' ', chars - keep);
}

/* Is this line "[section]"? Returns the trimmed section name in place, or NULL. */
static char *section_of(char *line)
{
    char *s = trim(line), *close;
    if (*s != '[' || (close = strchr(s, ']')) == NULL)
        return NULL;
    *close = '\0';
    return trim(s + 1);
}

/* Is this line "key=value" for the given key? Returns the value, or NULL. */
static char *value_of(char *line, const char *key)
{
    char *eq = strchr(line, '=');
    if (eq == NULL)
        return NULL;
    *eq = '\0';
    if (strcasecmp(trim(line), key) != 0)
        return NULL;
    return trim(eq + 1);
}

/* Copies the value of [app] key into out (size outSize); returns 1 when found. */
static int find_value(const char *app, const char *key, const char *file, char *out, size_t outSize)
{
    char line[LINE_MAX_LEN], *name, *value;
    int inSection = 0, found = 0;
    FILE *fp = open_file(file, "r");
    if (fp == NULL)
        return 0;
    while (!found && fgets(line, sizeof line, fp) != NULL) {
        line[strcspn(line, "\r\n")] = '\0';
        if ((name = section_of(line)) != NULL) {
            inSection = strcasecmp(name, app) == 0;
        } else if (inSection && (value = value_of(line, key)) != NULL) {
            size_t len = strlen(value);
            if (len >= 2 && (value[0] == '"' || value[0] == '\'') && value[len - 1] == value[0]) {
                value[len - 1] = '\0';
                value++;
            }
            snprintf(out, outSize, "%s", value);
            found = 1;
        }
    }
    fclose(fp);
    return found;
}

unsigned int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                                      char *buf, unsigned int size, const char *file)
{
    char value[LINE_MAX_LEN];
    size_t len;
    if (buf == NULL || size == 0)
        return 0;
    if (!find_value(app, key, file, value, sizeof value)) {
        snprintf(value, sizeof value, "%s", def ? def : "");
        snprintf(value, sizeof value, "%s", trim(value));
    }
    len = strlen(value);
    if (len > size - 1)
        len = size - 1;
    memcpy(buf, value, len);
    buf[len] = '\0';
    fit_for_copy_back(app);
    fit_for_copy_back(key);
    fit_for_copy_back(def);
    fit_for_copy_back(file);
    return (unsigned int)len;
}

unsigned int GetPrivateProfileIntA(const char *app, const char *key, int def, const char *file)
{
    char value[LINE_MAX_LEN];
    unsigned int ret = (unsigned int)def;
    if (find_value(app, key, file, value, sizeof value))
        ret = (unsigned int)strtol(value, NULL, 10);
    fit_for_copy_back(app);
    fit_for_copy_back(key);
    fit_for_copy_back(file);
    return ret;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *str, const char *file)
{
    char line[LINE_MAX_LEN], copy[LINE_MAX_LEN], *name, *text = NULL;
    size_t textLen = 0, cap = 0;
    int inSection = 0, sectionSeen = 0, done = 0;
    FILE *fp = open_file(file, "r");
    FILE *out;

    /* Each line of the old file goes to the new text, the key line replaced or inserted. */
#define EMIT(s) do { size_t n = strlen(s); \
        if (textLen + n + 1 > cap) { cap = (textLen + n + 1) * 2; text = realloc(text, cap); } \
        memcpy(text + textLen, s, n + 1); textLen += n; } while (0)
    EMIT("");
    if (fp != NULL) {
        while (fgets(line, sizeof line, fp) != NULL) {
            line[strcspn(line, "\r\n")] = '\0';
            strcpy(copy, line);
            if ((name = section_of(copy)) != NULL) {
                if (inSection && !done) {
                    EMIT(key); EMIT("="); EMIT(str); EMIT("\r\n");
                    done = 1;
                }
                inSection = strcasecmp(name, app) == 0;
                sectionSeen |= inSection;
            } else if (inSection && !done && value_of(copy, key) != NULL) {
                EMIT(key); EMIT("="); EMIT(str); EMIT("\r\n");
                done = 1;
                continue;
            }
            EMIT(line); EMIT("\r\n");
        }
        fclose(fp);
    }
    if (!done) {
        if (!sectionSeen) {
            EMIT("["); EMIT(app); EMIT("]\r\n");
        }
        EMIT(key); EMIT("="); EMIT(str); EMIT("\r\n");
    }
    out = open_file(file, "w");
    if (out != NULL) {
        fputs(text, out);
        fclose(out);
    }
    free(text);
    fit_for_copy_back(app);
    fit_for_copy_back(key);
    fit_for_copy_back(str);
    fit_for_copy_back(file);
    return out != NULL;
}
