/* Stand-in for the two Windows kernel32 ini functions that Form1 declares
   (GetPrivateProfileStringA, WritePrivateProfileStringA). Built into libkernel32.so beside the
   program; it reads and writes the [section] key=value lines of a plain ini file. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

/* Copies the value of key in section into value (at most size bytes); 1 when found. */
static int find_value(FILE *f, const char *section, const char *key, char *value, size_t size)
{
    char line[1024], *eq;
    int in_section = 0;
    size_t n;

    while (fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        if (line[0] == '[') {
            n = strlen(section);
            in_section = strncasecmp(line + 1, section, n) == 0 && line[n + 1] == ']';
        } else if (in_section && (eq = strchr(line, '=')) != NULL) {
            *eq = 0;
            if (strcasecmp(line, key) == 0) {
                snprintf(value, size, "%s", eq + 1);
                return 1;
            }
        }
    }
    return 0;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *returned, int size, const char *file)
{
    FILE *f = fopen(file, "r");

    if (size <= 0)
        return 0;
    if (f == NULL || !find_value(f, section, key, returned, (size_t)size))
        snprintf(returned, (size_t)size, "%s", def ? def : "");
    if (f != NULL)
        fclose(f);
    return (int)strlen(returned);
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char line[1024], *out = NULL, *eq;
    size_t len = 0;
    int in_section = 0, found_section = 0, written = 0;
    FILE *f = fopen(file, "r"), *mem = open_memstream(&out, &len);

    while (f != NULL && fgets(line, sizeof line, f)) {
        if (line[0] == '[') {
            if (in_section && !written) {
                fprintf(mem, "%s=%s\n", key, value);
                written = 1;
            }
            in_section = strncasecmp(line + 1, section, strlen(section)) == 0 &&
                         line[strlen(section) + 1] == ']';
            found_section |= in_section;
        } else if (in_section && (eq = strchr(line, '=')) != NULL &&
                   (size_t)(eq - line) == strlen(key) && strncasecmp(line, key, strlen(key)) == 0) {
            if (!written)
                fprintf(mem, "%s=%s\n", key, value);
            written = 1;
            continue;
        }
        fputs(line, mem);
    }
    if (!found_section)
        fprintf(mem, "[%s]\n", section);
    if (!written)
        fprintf(mem, "%s=%s\n", key, value);
    fclose(mem);
    if (f != NULL)
        fclose(f);
    f = fopen(file, "w");
    if (f == NULL) {
        free(out);
        return 0;
    }
    fputs(out, f);
    fclose(f);
    free(out);
    return 1;
}
