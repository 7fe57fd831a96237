/* Stand-in for KERNEL32.DLL, which does not exist off Windows: the two private-profile (INI file)
   calls that src/IniFileIO.vb declares, doing the real work on the file. The dllmap in
   src/App.config sends the Declare calls here. Sections and keys match ignoring case, and
   backslashes in the file's path are taken as slashes. */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static void unix_path(const char *file, char *path, size_t size)
{
    size_t i;
    for (i = 0; file[i] && i < size - 1; i++)
        path[i] = file[i] == '\\' ? '/' : file[i];
    path[i] = '\0';
}

static char *trim(char *s)
{
    char *end = s + strlen(s);
    while (isspace((unsigned char)*s)) s++;
    while (end > s && isspace((unsigned char)end[-1])) *--end = '\0';
    return s;
}

/* A trimmed line "[name]": the name, else NULL. */
static char *section_of(char *line)
{
    size_t n = strlen(line);
    if (n < 2 || line[0] != '[' || line[n - 1] != ']') return NULL;
    line[n - 1] = '\0';
    return trim(line + 1);
}

/* A trimmed line "key=value": 1, with both trimmed. */
static int key_of(char *line, char **key, char **value)
{
    char *eq = strchr(line, '=');
    if (!eq) return 0;
    *eq = '\0';
    *key = trim(line);
    *value = trim(eq + 1);
    return 1;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *ret, int size,
                             const char *file)
{
    char path[4096], line[4096], value[4096], *name, *k, *v;
    const char *found = def ? def : "";
    int insec = 0, n;
    FILE *f;

    unix_path(file, path, sizeof path);
    if ((f = fopen(path, "r")) != NULL) {
        while (fgets(line, sizeof line, f)) {
            char *t = trim(line);
            if ((name = section_of(t)) != NULL)
                insec = strcasecmp(name, app) == 0;
            else if (insec && key_of(t, &k, &v) && strcasecmp(k, key) == 0) {
                strcpy(value, v);
                found = value;
                break;
            }
        }
        fclose(f);
    }
    if (size <= 0) return 0;
    n = (int)strlen(found);
    if (n > size - 1) n = size - 1;
    memcpy(ret, found, n);
    ret[n] = '\0';
    return n;
}

/* Replaces the key's line in the section, or adds the key at the section's end, or adds the
   section at the file's end. 1 on success, 0 when the file can't be written. */
int WritePrivateProfileStringA(const char *app, const char *key, const char *str, const char *file)
{
    char path[4096], line[4096], copy[4096], *name, *k, *v, *out = NULL;
    size_t outlen = 0;
    int insec = 0, done = 0;
    FILE *f, *o = open_memstream(&out, &outlen);

    unix_path(file, path, sizeof path);
    if ((f = fopen(path, "r")) != NULL) {
        while (fgets(line, sizeof line, f)) {
            strcpy(copy, line);
            char *t = trim(copy);
            if ((name = section_of(t)) != NULL) {
                if (insec && !done) {
                    fprintf(o, "%s=%s\n", key, str);
                    done = 1;
                }
                insec = strcasecmp(name, app) == 0;
            } else if (insec && !done && key_of(t, &k, &v) && strcasecmp(k, key) == 0) {
                fprintf(o, "%s=%s\n", key, str);
                done = 1;
                continue;
            }
            fputs(line, o);
            if (line[strlen(line) - 1] != '\n') fputc('\n', o);
        }
        fclose(f);
    }
    if (!done) {
        if (!insec) fprintf(o, "[%s]\n", app);
        fprintf(o, "%s=%s\n", key, str);
    }
    fclose(o);
    if ((f = fopen(path, "w")) == NULL) {
        free(out);
        return 0;
    }
    fwrite(out, 1, outlen, f);
    free(out);
    return fclose(f) == 0;
}
