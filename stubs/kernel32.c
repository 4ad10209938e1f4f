/* Stand-in for the Windows DLL kernel32: GetPrivateProfileStringA, the INI reader that clsMLng
 * declares. Built by dotnet build (gcc) into libkernel32.so beside the exe, where Mono looks for
 * Lib "kernel32". Strings come as UTF-8; the count returned is in characters, not bytes. */
#include <ctype.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

static char *trim(char *s)
{
    char *end = s + strlen(s);
    while (*s && isspace((unsigned char)*s)) s++;
    while (end > s && isspace((unsigned char)end[-1])) *--end = '\0';
    return s;
}

/* Copies at most size-1 bytes, never half a UTF-8 character; returns the characters copied. */
static int copy_value(const char *value, char *buffer, int size)
{
    int n = 0, chars = 0;
    if (size <= 0) return 0;
    while (value[n] && n < size - 1) n++;
    if (value[n]) while (n > 0 && ((unsigned char)value[n] & 0xC0) == 0x80) n--;
    memcpy(buffer, value, n);
    buffer[n] = '\0';
    for (int i = 0; i < n; i++)
        if (((unsigned char)value[i] & 0xC0) != 0x80) chars++;
    return chars;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buffer, int size, const char *file)
{
    char path[4096], line[4096];
    int in_section = 0;
    FILE *f;

    snprintf(path, sizeof path, "%s", file ? file : "");
    for (char *p = path; *p; p++)
        if (*p == '\\') *p = '/';
    f = fopen(path, "r");
    if (f && section && key) {
        while (fgets(line, sizeof line, f)) {
            char *s = trim(line), *eq;
            if (*s == '[') {
                char *close = strchr(s, ']');
                if (close) *close = '\0';
                in_section = strcasecmp(trim(s + 1), section) == 0;
            } else if (in_section && (eq = strchr(s, '=')) != NULL) {
                *eq = '\0';
                if (strcasecmp(trim(s), key) == 0) {
                    fclose(f);
                    return copy_value(trim(eq + 1), buffer, size);
                }
            }
        }
    }
    if (f) fclose(f);
    return copy_value(def ? def : "", buffer, size);
}
