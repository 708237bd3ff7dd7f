/* Stand-in for the two INI profile functions of the Windows DLL kernel32, which is not to be had
 * here. Built as libkernel32.so beside Act7Counter.dll, so that Mono binds Config.vb's Declares
 * to it. Sections and keys are matched without regard to case, as in Windows. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* The whole file, or an empty text when there is none. */
static char *read_all(const char *file)
{
    FILE *f = fopen(file, "rb");
    long n = 0;
    char *text;
    if (f) {
        fseek(f, 0, SEEK_END);
        n = ftell(f);
        fseek(f, 0, SEEK_SET);
    }
    text = calloc(n + 1, 1);
    if (f) {
        n = fread(text, 1, n, f);
        text[n] = 0;
        fclose(f);
    }
    return text;
}

/* Does line (up to end) name section, as "[section]"? */
static int is_section(const char *line, const char *end, const char *section)
{
    size_t len = strlen(section);
    while (line < end && isspace((unsigned char)*line)) line++;
    return line + len + 2 <= end && line[0] == '[' && strncasecmp(line + 1, section, len) == 0 &&
           line[len + 1] == ']';
}

/* Is line (up to end) "key=..."? Then the value's start. */
static const char *key_value(const char *line, const char *end, const char *key)
{
    size_t len = strlen(key);
    const char *p;
    while (line < end && isspace((unsigned char)*line)) line++;
    if (line + len > end || strncasecmp(line, key, len) != 0) return NULL;
    for (p = line + len; p < end && (*p == ' ' || *p == '\t'); p++) ;
    return p < end && *p == '=' ? p + 1 : NULL;
}

/* Finds key in [section]: sets *line and *end to its line, or, when the key is missing, to
 * the place after the section's last line (*line == NULL when the section is missing). */
static const char *find(const char *text, const char *section, const char *key,
                        const char **line, const char **end)
{
    const char *p = text, *e, *value = NULL;
    int in_section = 0;
    *line = NULL;
    while (*p) {
        e = p + strcspn(p, "\r\n");
        if (p < e && *p != ';') {
            const char *q = p;
            while (q < e && isspace((unsigned char)*q)) q++;
            if (*q == '[') {
                if (in_section) return NULL;
                in_section = is_section(p, e, section);
            } else if (in_section && (value = key_value(p, e, key)) != NULL) {
                *line = p;
                *end = e;
                return value;
            }
        }
        p = e + strspn(e, "\r\n");
        if (in_section) *line = *end = p;
    }
    return NULL;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def, char *out,
                             int size, const char *file)
{
    char *text = read_all(file);
    const char *line, *end, *value = find(text, section, key, &line, &end);
    size_t n;
    if (value) {
        while (value < end && isspace((unsigned char)*value)) value++;
        while (end > value && isspace((unsigned char)end[-1])) end--;
        n = end - value;
    } else {
        value = def ? def : "";
        n = strlen(value);
    }
    if (size <= 0) n = 0;
    else if (n > (size_t)size - 1) n = size - 1;
    memcpy(out, value, n);
    if (size > 0) out[n] = 0;
    free(text);
    return (int)n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char *text = read_all(file);
    const char *line, *end, *rest;
    FILE *f;
    if (!value) value = "";
    find(text, section, key, &line, &end);
    f = fopen(file, "wb");
    if (!f) {
        free(text);
        return 0;
    }
    if (line == NULL) {
        /* No such section: add it at the end. */
        size_t n = strlen(text);
        fputs(text, f);
        if (n > 0 && text[n - 1] != '\n') fputs("\n", f);
        fprintf(f, "[%s]\n%s=%s\n", section, key, value);
    } else {
        /* Replace the key's line, or put the key after the section's last line. */
        rest = end;
        if (line != end && *rest == '\r') rest++;
        if (line != end && *rest == '\n') rest++;
        fwrite(text, 1, line - text, f);
        if (line > text && line[-1] != '\n') fputs("\n", f);
        fprintf(f, "%s=%s\n", key, value);
        fputs(rest, f);
    }
    fclose(f);
    free(text);
    return 1;
}
