/*
 * Stand-in for KERNEL32.DLL's GetPrivateProfileStringA, which INICntrol.GetIni declares; the
 * Windows DLL is not to be had here. It reads the INI file itself. Mono maps kernel32.dll to
 * __Internal, so the start and test commands preload this library (LD_PRELOAD).
 */
#include <ctype.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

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

/* Copies the value of key in section app of file, or def where the file, section or key is
 * missing, as at most size - 1 characters and a NUL; returns the count copied. */
int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *ret, unsigned int size, const char *file)
{
    char path[4096], line[4096], *p, *mark;
    const char *value = def ? def : "";
    int in_section = 0;
    size_t n;
    FILE *f;

    /* The caller joins the folder and the file name with a backslash. */
    snprintf(path, sizeof path, "%s", file);
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';

    f = fopen(path, "r");
    while (f && fgets(line, sizeof line, f)) {
        p = trim(line);
        if (*p == '[') {
            if ((mark = strchr(p, ']')) != NULL)
                *mark = '\0';
            in_section = strcasecmp(trim(p + 1), app) == 0;
        } else if (in_section && (mark = strchr(p, '=')) != NULL) {
            *mark = '\0';
            if (strcasecmp(trim(p), key) == 0) {
                value = trim(mark + 1);
                break;
            }
        }
    }

    n = 0;
    if (size > 0) {
        n = strlen(value);
        if (n > size - 1)
            n = size - 1;
        memcpy(ret, value, n);
        ret[n] = '\0';
    }
    if (f)
        fclose(f);
    return (int)n;
}
