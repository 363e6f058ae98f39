/* Stand-in for the Windows DLL entry points the program P/Invokes:
 *   kernel32.dll  GetPrivateProfileStringA / WritePrivateProfileStringA (the INI file, Utiles.vb)
 *   hhctrl.ocx    HtmlHelpA (the help file, frmMain.vb htmlhelp)
 * Build: gcc -shared -fPIC -o libkernel32.so winapi.c  (put it next to the program; Mono finds
 * "kernel32" by name, hhctrl.ocx is mapped to the same library with a dllmap in the program's .config).
 * File names arrive with Windows backslashes ("/dir\ProgCallavia.INI"): '\' is read as '/'. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/wait.h>
#include <unistd.h>

static char *unix_path(const char *p)
{
    char *s = strdup(p), *c;
    for (c = s; *c; c++)
        if (*c == '\\') *c = '/';
    return s;
}

/* Trims s[0..n) in place; returns the start and sets *n to the trimmed length. */
static const char *trim(const char *s, size_t *n)
{
    while (*n && isspace((unsigned char)*s)) { s++; (*n)--; }
    while (*n && isspace((unsigned char)s[*n - 1])) (*n)--;
    return s;
}

static int same(const char *a, size_t n, const char *b)
{
    return strlen(b) == n && strncasecmp(a, b, n) == 0;
}

/* Section name if the line is "[name]", else NULL. */
static const char *section_of(const char *line, size_t *n)
{
    size_t len = strcspn(line, "\r\n");
    const char *s = trim(line, &len), *e;
    if (len < 2 || *s != '[' || !(e = memchr(s, ']', len))) return NULL;
    *n = e - s - 1;
    return trim(s + 1, n);
}

/* Key of a "key=value" line (trimmed), else NULL; *v gets the value start. */
static const char *key_of(const char *line, size_t *n, const char **v)
{
    const char *eq = strchr(line, '=');
    if (!eq) return NULL;
    *n = eq - line;
    *v = eq + 1;
    return trim(line, n);
}

static int copy_out(const char *s, size_t n, char *buf, int size)
{
    if (size <= 0) return 0;
    if (n > (size_t)size - 1) n = size - 1;
    memcpy(buf, s, n);
    buf[n] = 0;
    return (int)n;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buf, int size, const char *file)
{
    char *path = unix_path(file);
    FILE *f = fopen(path, "r");
    char line[4096];
    int in = 0;
    free(path);
    if (f && section && key) {
        while (fgets(line, sizeof line, f)) {
            size_t n, vn;
            const char *s = section_of(line, &n), *k, *v;
            if (s) { in = same(s, n, section); continue; }
            if (!in || !(k = key_of(line, &n, &v)) || !same(k, n, key)) continue;
            vn = strcspn(v, "\r\n");
            v = trim(v, &vn);
            if (vn >= 2 && (*v == '"' || *v == '\'') && v[vn - 1] == *v) { v++; vn -= 2; }
            fclose(f);
            return copy_out(v, vn, buf, size);
        }
    }
    if (f) fclose(f);
    if (!def) def = "";
    {
        size_t n = strlen(def);
        while (n && def[n - 1] == ' ') n--;
        return copy_out(def, n, buf, size);
    }
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char *path = unix_path(file), *old = NULL, *out, *p;
    size_t len = 0, o = 0, ins = 0, extra;
    int in = 0, found = 0, done = 0;
    FILE *f;

    if (!section || !key || !value) { free(path); return 0; }
    if ((f = fopen(path, "rb"))) {
        fseek(f, 0, SEEK_END);
        len = ftell(f);
        rewind(f);
        old = malloc(len + 2);
        len = fread(old, 1, len, f);
        fclose(f);
        if (len && old[len - 1] != '\n') { old[len++] = '\r'; old[len++] = '\n'; }
    }
    extra = strlen(section) + strlen(key) + strlen(value) + 16;
    out = malloc(len + extra);
#define EMIT(s, n) (memcpy(out + o, (s), (n)), o += (n))
#define INSERT_KEY() do { char kv[extra]; int m = snprintf(kv, extra, "%s=%s\r\n", key, value); \
        memmove(out + ins + m, out + ins, o - ins); memcpy(out + ins, kv, m); o += m; done = 1; } while (0)
    for (p = old; p && p < old + len;) {
        size_t ln = (char *)memchr(p, '\n', old + len - p) - p + 1, n;
        char line[4096];
        const char *s, *k, *v;
        snprintf(line, sizeof line, "%.*s", (int)ln, p);
        if ((s = section_of(line, &n))) {
            if (in && !done) INSERT_KEY();
            in = same(s, n, section);
            found |= in;
            EMIT(p, ln);
            if (in) ins = o;
        } else if (in && !done && (k = key_of(line, &n, &v)) && same(k, n, key)) {
            ins = o;
            INSERT_KEY();
        } else {
            EMIT(p, ln);
            n = ln;
            if (in && trim(line, &n) && n) ins = o;
        }
        p += ln;
    }
    if (in && !done) INSERT_KEY();
    if (!found) o += sprintf(out + o, "[%s]\r\n%s=%s\r\n", section, key, value);
    free(old);
    f = fopen(path, "wb");
    free(path);
    if (!f) { free(out); return 0; }
    done = fwrite(out, 1, o, f) == o;
    free(out);
    return fclose(f) == 0 && done;
}

/* Hands the help file ("dir\file.chm" or "dir\file.chm>window") to xdg-open in the background. */
int HtmlHelpA(int hwnd, const char *file, unsigned int command, unsigned long data)
{
    char *path;
    pid_t pid;
    (void)hwnd; (void)command; (void)data;
    if (!file) return 0;
    path = unix_path(file);
    path[strcspn(path, ">")] = 0;
    pid = fork();
    if (pid == 0) {
        if (fork() == 0) {
            setsid();
            execlp("xdg-open", "xdg-open", path, (char *)NULL);
        }
        _exit(0);
    }
    free(path);
    if (pid < 0) return 0;
    waitpid(pid, NULL, 0);
    return 1;
}
