/*
 * Stand-in for the Windows profile API: kernel32's GetPrivateProfileStringA, which the program
 * reads ccitestapi.ini with (src/IniFile.vb). Windows DLLs are not to be had here, and Mono's
 * Declare loads only native code, so this is built into libkernel32.so beside the program.
 * Section and key are matched without case, the value is trimmed, ';' starts a comment line,
 * and a backslash in the file name is a path separator.
 */
#include <ctype.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

static char *trim(char *s)
{
    char *end = s + strlen(s);
    while (isspace((unsigned char)*s))
        s++;
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

static unsigned int copy_out(const char *value, char *buffer, int size)
{
    size_t n = strlen(value);
    if (size <= 0)
        return 0;
    if (n > (size_t)size - 1)
        n = (size_t)size - 1;
    memcpy(buffer, value, n);
    buffer[n] = '\0';
    return (unsigned int)n;
}

unsigned int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                      char *buffer, int size, const char *file_name)
{
    char path[4096], line[4096];
    char *p, *text, *eq;
    int in_section = 0;
    FILE *f;

    if (def == NULL)
        def = "";
    if (section == NULL || key == NULL || file_name == NULL)
        return copy_out(def, buffer, size);
    snprintf(path, sizeof path, "%s", file_name);
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    f = fopen(path, "r");
    if (f == NULL)
        return copy_out(def, buffer, size);
    while (fgets(line, sizeof line, f) != NULL) {
        text = trim(line);
        if (*text == '[') {
            p = strchr(text, ']');
            if (p != NULL)
                *p = '\0';
            in_section = strcasecmp(trim(text + 1), section) == 0;
        } else if (in_section && *text != ';' && (eq = strchr(text, '=')) != NULL) {
            *eq = '\0';
            if (strcasecmp(trim(text), key) == 0) {
                fclose(f);
                return copy_out(trim(eq + 1), buffer, size);
            }
        }
    }
    fclose(f);
    return copy_out(def, buffer, size);
}
