/*
 * Stand-in written for this project (not Microsoft's code) for the Windows kernel32 function the dome
 * driver declares (003_ASCOMSolraVex/src/Weather.vb:
 *   Declare Ansi Function GetPrivateProfileStringA Lib "kernel32" (lpApplicationName, lpKeyName,
 *     lpDefault As String, lpReturnedString As StringBuilder, nSize As Integer, lpFileName) As Integer).
 * Built as libkernel32.so, which Mono loads for Lib "kernel32". It reads Windows INI files for real:
 *  - section and key names match case-insensitively (ASCII); the first matching key wins;
 *  - "key = value": blanks around key and value are dropped, and one pair of matching quotes ('' or "")
 *    around the value; lines starting with ';' are comments; CR LF or LF line ends; a UTF-8 BOM is skipped;
 *  - key absent (or file missing): lpDefault is returned (NULL = ""), without its trailing blanks;
 *  - the driver always names a section and a key;
 *  - the result is copied into lpReturnedString (nSize bytes, always NUL-terminated); the return value
 *    is the number of characters copied without the terminating NUL, or nSize-1 when the value was cut short;
 *  - the file is opened as given; if it is not found there, backslashes are turned into '/', then a
 *    drive letter ("C:") is dropped, then each path component is matched case-insensitively.
 */
#include <ctype.h>
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

#define EXPORT __attribute__((visibility("default")))

static int is_file(const char *path)
{
    struct stat st;
    return stat(path, &st) == 0 && S_ISREG(st.st_mode);
}

/* Resolve each '/'-separated component of path case-insensitively; result in out (malloc'd) or NULL. */
static char *resolve_case(const char *path)
{
    size_t cap = strlen(path) + 2;
    char *out = malloc(cap), *work = strdup(path);
    if (!out || !work) { free(out); free(work); return NULL; }
    out[0] = '\0';
    if (path[0] == '/') strcpy(out, "/");
    char *save = NULL;
    for (char *part = strtok_r(work, "/", &save); part; part = strtok_r(NULL, "/", &save)) {
        size_t base = strlen(out);
        const char *dir = base ? out : ".";
        char *found = NULL;
        char probe[4096];
        snprintf(probe, sizeof probe, "%s%s%s", out, (base && out[base - 1] != '/') ? "/" : "", part);
        struct stat st;
        if (stat(probe, &st) == 0) found = strdup(part);
        else {
            DIR *d = opendir(dir);
            struct dirent *e;
            while (d && (e = readdir(d)) != NULL)
                if (strcasecmp(e->d_name, part) == 0) { found = strdup(e->d_name); break; }
            if (d) closedir(d);
        }
        if (!found) { free(out); free(work); return NULL; }
        if (base && out[base - 1] != '/') strcat(out, "/");
        strcat(out, found);
        free(found);
    }
    free(work);
    return out;
}

/* Open the INI file, trying the fallbacks described above. Returns the file contents (malloc'd) or NULL. */
static char *load_ini(const char *name, size_t *len)
{
    if (!name || !*name) return NULL;
    char *slashed = strdup(name);
    if (!slashed) return NULL;
    for (char *p = slashed; *p; p++) if (*p == '\\') *p = '/';
    const char *nodrive = (isalpha((unsigned char)slashed[0]) && slashed[1] == ':') ? slashed + 2 : slashed;

    char *path = NULL;
    if (is_file(name)) path = strdup(name);
    else if (is_file(slashed)) path = strdup(slashed);
    else if (nodrive != slashed && is_file(nodrive)) path = strdup(nodrive);
    else if ((path = resolve_case(slashed)) == NULL && nodrive != slashed) path = resolve_case(nodrive);
    free(slashed);
    if (!path || !is_file(path)) { free(path); return NULL; }

    FILE *f = fopen(path, "rb");
    free(path);
    if (!f) return NULL;
    size_t cap = 4096, n = 0, r;
    char *buf = malloc(cap + 1);
    while (buf && (r = fread(buf + n, 1, cap - n, f)) > 0) {
        n += r;
        if (n == cap) { char *nb = realloc(buf, cap * 2 + 1); if (!nb) { free(buf); buf = NULL; break; } buf = nb; cap *= 2; }
    }
    fclose(f);
    if (!buf) return NULL;
    buf[n] = '\0';
    *len = n;
    return buf;
}

static char *trim(char *s, char *end)   /* trims [s, end) in place, returns start; *end set to NUL */
{
    while (s < end && (*s == ' ' || *s == '\t')) s++;
    while (end > s && (end[-1] == ' ' || end[-1] == '\t' || end[-1] == '\r')) end--;
    *end = '\0';
    return s;
}

static unsigned copy_value(char *buf, unsigned size, const char *value)
{
    size_t len = strlen(value);
    if (len > size - 1) len = size - 1;
    memcpy(buf, value, len);
    buf[len] = '\0';
    return (unsigned)len;
}

EXPORT unsigned int GetPrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpDefault,
                                             char *lpReturnedString, unsigned int nSize, const char *lpFileName)
{
    if (!lpReturnedString || nSize == 0) return 0;

    size_t len = 0;
    char *text = load_ini(lpFileName, &len);
    const char *found = NULL;
    int in_section = 0;

    char *p = text;
    if (p && (unsigned char)p[0] == 0xEF && (unsigned char)p[1] == 0xBB && (unsigned char)p[2] == 0xBF) p += 3;
    while (p && *p && !found) {
        char *eol = strchr(p, '\n');
        char *next = eol ? eol + 1 : p + strlen(p);
        char *line = trim(p, eol ? eol : next);
        p = next;
        if (*line == '\0' || *line == ';') continue;
        if (*line == '[') {
            char *close = strchr(line, ']');
            char *name = trim(line + 1, close ? close : line + strlen(line));
            in_section = strcasecmp(name, lpAppName) == 0;
            continue;
        }
        if (!in_section) continue;
        char *eq = strchr(line, '=');
        char *key = trim(line, eq ? eq : line + strlen(line));
        if (strcasecmp(key, lpKeyName) != 0) continue;
        char *value = eq ? trim(eq + 1, eq + 1 + strlen(eq + 1)) : key + strlen(key);
        size_t vlen = strlen(value);
        if (vlen >= 2 && (value[0] == '"' || value[0] == '\'') && value[vlen - 1] == value[0]) {
            value[vlen - 1] = '\0';
            value++;
        }
        found = value;
    }

    unsigned result;
    if (found) result = copy_value(lpReturnedString, nSize, found);
    else {
        /* Default without its trailing blanks. */
        const char *def = lpDefault ? lpDefault : "";
        size_t dlen = strlen(def);
        while (dlen > 0 && def[dlen - 1] == ' ') dlen--;
        if (dlen > nSize - 1) dlen = nSize - 1;
        memcpy(lpReturnedString, def, dlen);
        lpReturnedString[dlen] = '\0';
        result = (unsigned)dlen;
    }
    free(text);
    return result;
}
