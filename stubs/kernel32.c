/*
 * Stand-in for KERNEL32.DLL (a Windows DLL, not to be had under Mono): the two INI-file
 * functions that CommonModule declares, reading and writing a real INI file. The exe's
 * .config maps KERNEL32.DLL to this library. Strings arrive as UTF-8; "\" in a file name is
 * taken as "/" (as MONO_IOMAP=all does for the program's own file access).
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define LINE_MAX_LEN 4096

static void unix_name(const char *name, char *out, size_t size)
{
    size_t i;
    for (i = 0; name[i] != '\0' && i + 1 < size; i++)
        out[i] = (name[i] == '\\') ? '/' : name[i];
    out[i] = '\0';
}

static char *trim(char *s)
{
    char *end;
    while (*s == ' ' || *s == '\t')
        s++;
    end = s + strlen(s);
    while (end > s && (end[-1] == ' ' || end[-1] == '\t' || end[-1] == '\r' || end[-1] == '\n'))
        *--end = '\0';
    return s;
}

/* Section name of a "[name]" line, or NULL when the line is no section header. */
static char *section_of(char *line)
{
    char *s = trim(line), *end;
    if (*s != '[' || (end = strchr(s, ']')) == NULL)
        return NULL;
    *end = '\0';
    return trim(s + 1);
}

/* Splits "key=value" in place; NULL when the line holds no "=". */
static char *value_of(char *line, char **key)
{
    char *eq = strchr(line, '=');
    if (eq == NULL)
        return NULL;
    *eq = '\0';
    *key = trim(line);
    return trim(eq + 1);
}

static int same(const char *a, const char *b)
{
    return strcasecmp(a, b) == 0;
}

/* Number of UTF-8 characters in the first n bytes of s. */
static int utf8_chars(const char *s, size_t n)
{
    int count = 0;
    size_t i;
    for (i = 0; i < n; i++)
        if (((unsigned char)s[i] & 0xC0) != 0x80)
            count++;
    return count;
}

/*
 * VB passes a Declare's ByVal String as a buffer that Mono copies back into the argument,
 * decoding as many bytes as the string had characters. For a string with non-ASCII
 * characters that stops inside a character and throws, so once read, such an input is
 * blanked to spaces: the callers pass these arguments as expressions, whose copies they drop.
 */
static void settle(char *s)
{
    size_t i, n;
    if (s == NULL)
        return;
    n = strlen(s);
    for (i = 0; i < n; i++)
        if ((unsigned char)s[i] >= 0x80) {
            memset(s, ' ', utf8_chars(s, n));
            return;
        }
}

int GetPrivateProfileStringA(char *app, char *key, char *def, char *buf, int size, char *file)
{
    char name[LINE_MAX_LEN], line[LINE_MAX_LEN], *k, *v, *sec;
    const char *found = def ? def : "";
    char value[LINE_MAX_LEN];
    int inside = 0;
    size_t n;
    FILE *fp;

    if (buf == NULL || size <= 0)
        return 0;
    unix_name(file, name, sizeof name);
    fp = fopen(name, "r");
    if (fp != NULL) {
        while (fgets(line, sizeof line, fp) != NULL) {
            char copy[LINE_MAX_LEN];
            strcpy(copy, line);
            if ((sec = section_of(copy)) != NULL) {
                inside = same(sec, app);
                continue;
            }
            if (inside && (v = value_of(line, &k)) != NULL && same(k, key)) {
                strncpy(value, v, sizeof value - 1);
                value[sizeof value - 1] = '\0';
                found = value;
                break;
            }
        }
        fclose(fp);
    }
    n = strlen(found);
    if (n > (size_t)size - 1) {
        n = size - 1;
        while (n > 0 && ((unsigned char)found[n] & 0xC0) == 0x80)
            n--;                                /* never cut a character in two */
    }
    memcpy(buf, found, n);
    buf[n] = '\0';
    settle(app);
    settle(key);
    settle(def);
    settle(file);
    return utf8_chars(buf, n);
}

int WritePrivateProfileStringA(char *app, char *key, char *value, char *file)
{
    char name[LINE_MAX_LEN], line[LINE_MAX_LEN], copy[LINE_MAX_LEN], *k, *sec;
    char *text = NULL;
    size_t len = 0, cap = 0;
    int inside = 0, done = 0;
    FILE *fp;

#define ADD(s) do { size_t l_ = strlen(s); \
        if (len + l_ + 1 > cap) { cap = (len + l_ + 1) * 2; text = realloc(text, cap); } \
        memcpy(text + len, s, l_ + 1); len += l_; } while (0)

    unix_name(file, name, sizeof name);
    fp = fopen(name, "r");
    if (fp != NULL) {
        while (fgets(line, sizeof line, fp) != NULL) {
            strcpy(copy, line);
            if ((sec = section_of(copy)) != NULL) {
                if (inside && !done) {          /* key not found: add it at the section's end */
                    snprintf(copy, sizeof copy, "%s=%s\n", key, value);
                    ADD(copy);
                    done = 1;
                }
                inside = same(sec, app);
                ADD(line);
                continue;
            }
            strcpy(copy, line);
            if (inside && !done && value_of(copy, &k) != NULL && same(k, key)) {
                snprintf(copy, sizeof copy, "%s=%s\n", key, value);
                ADD(copy);
                done = 1;
                continue;
            }
            ADD(line);
        }
        fclose(fp);
    }
    if (!done) {
        if (len > 0 && text[len - 1] != '\n')
            ADD("\n");
        if (!inside) {
            snprintf(copy, sizeof copy, "[%s]\n", app);
            ADD(copy);
        }
        snprintf(copy, sizeof copy, "%s=%s\n", key, value);
        ADD(copy);
    }
    fp = fopen(name, "w");
    if (fp != NULL) {
        fputs(text, fp);
        fclose(fp);
    }
    free(text);
    settle(app);
    settle(key);
    settle(value);
    settle(file);
    return fp != NULL;
}
