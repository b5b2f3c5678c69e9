/* Stand-in for the Windows DLL functions that the kit's parts declare (kernel32, shell32, user32): not Windows.
 * Mono maps the DLL names here through each assembly's .dll.config (dllmap.config beside this file).
 * Strings come from Mono as UTF-8 (its "ANSI"); INI files are kept in Shift-JIS (CP932), as Windows ANSI does on a
 * Japanese system, so names and values are converted at the border. Paths may be Windows-style: "\" becomes "/",
 * a drive letter is dropped, and a name is matched ignoring case when it does not stand as written.
 * ShellExecuteA opens nothing: it records the verb and file (a line on standard error, or appended to the file that
 * the environment variable SWNATIVE_SHELL_LOG names) and answers as Windows does: 42 when the file exists, 2 when not.
 * The window functions of user32 have no windows to act on here: they answer as for a window not found. */
#include <ctype.h>
#include <dirent.h>
#include <iconv.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <unistd.h>

/* ---- paths */
static void local_path(const char *in, char *out, size_t n) {
    char tmp[4096];
    size_t i, j = 0;
    if (!in) { out[0] = 0; return; }
    if (isalpha((unsigned char)in[0]) && in[1] == ':') in += 2;
    for (i = 0; in[i] && j + 1 < sizeof tmp; i++) tmp[j++] = in[i] == '\\' ? '/' : in[i];
    tmp[j] = 0;
    /* collapse repeated slashes */
    for (i = 0, j = 0; tmp[i] && j + 1 < n; i++) {
        if (tmp[i] == '/' && j > 0 && out[j - 1] == '/') continue;
        out[j++] = tmp[i];
    }
    out[j] = 0;
    struct stat st;
    if (stat(out, &st) == 0) return;
    /* walk the components, matching each ignoring case */
    char built[4096] = "";
    char *save, *copy = strdup(out), *part = strtok_r(copy, "/", &save);
    int absolute = out[0] == '/';
    if (absolute) strcpy(built, "/");
    while (part) {
        char cand[4096];
        snprintf(cand, sizeof cand, "%s%s%s", built, (built[0] && built[strlen(built) - 1] != '/') ? "/" : "", part);
        if (stat(cand, &st) != 0) {
            DIR *d = opendir(built[0] ? built : ".");
            if (d) {
                struct dirent *e;
                while ((e = readdir(d)))
                    if (strcasecmp(e->d_name, part) == 0) {
                        snprintf(cand, sizeof cand, "%s%s%s", built, (built[0] && built[strlen(built) - 1] != '/') ? "/" : "", e->d_name);
                        break;
                    }
                closedir(d);
            }
        }
        strncpy(built, cand, sizeof built - 1);
        part = strtok_r(NULL, "/", &save);
    }
    free(copy);
    strncpy(out, built, n - 1);
    out[n - 1] = 0;
}

/* ---- UTF-8 <-> CP932 */
static char *conv(const char *s, const char *to, const char *from) {
    if (!s) return NULL;
    size_t inl = strlen(s), outl = inl * 4 + 4;
    char *out = calloc(1, outl), *op = out, *ip = (char *)s;
    iconv_t cd = iconv_open(to, from);
    if (cd == (iconv_t)-1) { strcpy(out, s); return out; }
    if (iconv(cd, &ip, &inl, &op, &outl) == (size_t)-1) { strncpy(out, s, strlen(s) * 4); }
    iconv_close(cd);
    return out;
}
static char *to_file(const char *s) { return conv(s, "CP932", "UTF-8"); }
static char *from_file(const char *s) { return conv(s, "UTF-8", "CP932"); }

/* ---- INI files: read whole, edit lines, write whole */
typedef struct { char **lines; int n; } ini_t;

static void ini_load(const char *file, ini_t *ini) {
    char p[4096], buf[8192];
    ini->lines = NULL; ini->n = 0;
    local_path(file, p, sizeof p);
    FILE *f = fopen(p, "rb");
    if (!f) return;
    while (fgets(buf, sizeof buf, f)) {
        size_t l = strlen(buf);
        while (l && (buf[l - 1] == '\n' || buf[l - 1] == '\r')) buf[--l] = 0;
        ini->lines = realloc(ini->lines, sizeof(char *) * (ini->n + 1));
        ini->lines[ini->n++] = strdup(buf);
    }
    fclose(f);
}
static int ini_save(const char *file, ini_t *ini) {
    char p[4096];
    local_path(file, p, sizeof p);
    FILE *f = fopen(p, "wb");
    if (!f) return 0;
    for (int i = 0; i < ini->n; i++) fprintf(f, "%s\r\n", ini->lines[i]);
    fclose(f);
    return 1;
}
static void ini_free(ini_t *ini) {
    for (int i = 0; i < ini->n; i++) free(ini->lines[i]);
    free(ini->lines);
}
static char *trim(char *s) {
    while (*s == ' ' || *s == '\t') s++;
    size_t l = strlen(s);
    while (l && (s[l - 1] == ' ' || s[l - 1] == '\t')) s[--l] = 0;
    return s;
}
/* section header name of line i, or NULL */
static int is_section(const char *line, char *name, size_t n) {
    char tmp[8192];
    strncpy(tmp, line, sizeof tmp - 1); tmp[sizeof tmp - 1] = 0;
    char *t = trim(tmp);
    if (*t != '[') return 0;
    char *e = strchr(t, ']');
    if (!e) return 0;
    *e = 0;
    strncpy(name, trim(t + 1), n - 1); name[n - 1] = 0;
    return 1;
}
/* key of a "key=value" line: returns pointer to value, key copied to k */
static char *split_kv(const char *line, char *k, size_t n) {
    const char *eq = strchr(line, '=');
    char tmp[8192];
    if (!eq || line[0] == ';') return NULL;
    size_t l = eq - line < (long)sizeof tmp - 1 ? (size_t)(eq - line) : sizeof tmp - 1;
    memcpy(tmp, line, l); tmp[l] = 0;
    strncpy(k, trim(tmp), n - 1); k[n - 1] = 0;
    return (char *)eq + 1;
}
static int find_section(ini_t *ini, const char *sec) {
    char name[4096];
    for (int i = 0; i < ini->n; i++)
        if (is_section(ini->lines[i], name, sizeof name) && strcasecmp(name, sec) == 0) return i;
    return -1;
}
static int section_end(ini_t *ini, int start) {
    char name[4096];
    int i = start + 1;
    while (i < ini->n && !is_section(ini->lines[i], name, sizeof name)) i++;
    return i;
}
/* characters (UTF-16 units) in the first n bytes of UTF-8 text: what a caller's Left(buffer, result) counts */
static int chars(const char *u, int n) {
    int c = 0;
    for (int i = 0; i < n; i++) {
        unsigned char b = (unsigned char)u[i];
        if ((b & 0xC0) != 0x80) c += b >= 0xF0 ? 2 : 1;
    }
    return c;
}
/* copy a list of strings (each NUL-terminated, list ends with an extra NUL) into buf of size n */
static int put_list(char *buf, int n, char **items, int count) {
    int pos = 0;
    if (n < 2) { if (n > 0) buf[0] = 0; return 0; }
    for (int i = 0; i < count; i++) {
        char *u = from_file(items[i]);
        int l = strlen(u);
        if (pos + l + 2 > n) { l = n - pos - 2; if (l < 0) l = 0; memcpy(buf + pos, u, l); pos += l; buf[pos] = 0; buf[pos + 1] = 0; free(u); return chars(buf, n - 2); }
        memcpy(buf + pos, u, l); pos += l; buf[pos++] = 0;
        free(u);
    }
    buf[pos] = 0;
    return chars(buf, pos);
}
static int put_string(char *buf, int n, const char *file_bytes, int convert) {
    char *u = convert ? from_file(file_bytes) : strdup(file_bytes);
    int l = strlen(u);
    if (n <= 0) { free(u); return 0; }
    if (l > n - 1) l = n - 1;
    memcpy(buf, u, l); buf[l] = 0;
    free(u);
    return chars(buf, l);
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, int n, const char *file) {
    ini_t ini; ini_load(file, &ini);
    char *sec = to_file(app), *k = to_file(key);
    int r = -1;
    char name[4096];
    if (!app) { /* all section names */
        char **items = NULL; int c = 0;
        for (int i = 0; i < ini.n; i++)
            if (is_section(ini.lines[i], name, sizeof name)) { items = realloc(items, sizeof(char *) * (c + 1)); items[c++] = strdup(name); }
        r = put_list(buf, n, items, c);
        for (int i = 0; i < c; i++) free(items[i]);
        free(items);
    } else {
        int s = find_section(&ini, sec);
        if (s >= 0 && !key) { /* all key names of the section */
            char **items = NULL; int c = 0;
            for (int i = s + 1; i < section_end(&ini, s); i++)
                if (split_kv(ini.lines[i], name, sizeof name)) { items = realloc(items, sizeof(char *) * (c + 1)); items[c++] = strdup(name); }
            r = put_list(buf, n, items, c);
            for (int i = 0; i < c; i++) free(items[i]);
            free(items);
        } else if (s >= 0) {
            for (int i = s + 1; i < section_end(&ini, s); i++) {
                char *v = split_kv(ini.lines[i], name, sizeof name);
                if (v && strcasecmp(name, k) == 0) {
                    char tmp[8192]; strncpy(tmp, v, sizeof tmp - 1); tmp[sizeof tmp - 1] = 0;
                    char *t = trim(tmp);
                    size_t l = strlen(t);
                    if (l >= 2 && ((t[0] == '"' && t[l - 1] == '"') || (t[0] == '\'' && t[l - 1] == '\''))) { t[l - 1] = 0; t++; }
                    r = put_string(buf, n, t, 1);
                    break;
                }
            }
        }
        if (r < 0) {
            if (!key && s < 0) r = put_list(buf, n, NULL, 0);
            else r = put_string(buf, n, def ? def : "", 0);
        }
    }
    free(sec); free(k); ini_free(&ini);
    return r;
}

unsigned int GetPrivateProfileIntA(const char *app, const char *key, int def, const char *file) {
    char buf[256];
    GetPrivateProfileStringA(app, key, "", buf, sizeof buf, file);
    if (!buf[0]) return def;
    return (unsigned int)atoi(buf);
}

int GetPrivateProfileSectionA(const char *app, char *buf, int n, const char *file) {
    ini_t ini; ini_load(file, &ini);
    char *sec = to_file(app);
    char **items = NULL; int c = 0;
    int s = find_section(&ini, sec);
    if (s >= 0)
        for (int i = s + 1; i < section_end(&ini, s); i++) {
            char tmp[8192]; strncpy(tmp, ini.lines[i], sizeof tmp - 1); tmp[sizeof tmp - 1] = 0;
            char *t = trim(tmp);
            if (!*t || *t == ';') continue;
            items = realloc(items, sizeof(char *) * (c + 1)); items[c++] = strdup(t);
        }
    int r = put_list(buf, n, items, c);
    for (int i = 0; i < c; i++) free(items[i]);
    free(items); free(sec); ini_free(&ini);
    return r;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *val, const char *file) {
    if (!app) return 0;
    ini_t ini; ini_load(file, &ini);
    char *sec = to_file(app), *k = to_file(key), *v = to_file(val);
    char name[4096];
    int s = find_section(&ini, sec);
    if (!key) { /* delete the section */
        if (s >= 0) {
            int e = section_end(&ini, s);
            for (int i = s; i < e; i++) free(ini.lines[i]);
            memmove(ini.lines + s, ini.lines + e, sizeof(char *) * (ini.n - e));
            ini.n -= e - s;
        }
    } else {
        if (s < 0 && val) {
            ini.lines = realloc(ini.lines, sizeof(char *) * (ini.n + 1));
            char *h = malloc(strlen(sec) + 3); sprintf(h, "[%s]", sec);
            ini.lines[ini.n++] = h;
            s = ini.n - 1;
        }
        if (s >= 0) {
            int e = section_end(&ini, s), found = -1;
            for (int i = s + 1; i < e; i++)
                if (split_kv(ini.lines[i], name, sizeof name) && strcasecmp(name, k) == 0) { found = i; break; }
            if (!val) {
                if (found >= 0) { free(ini.lines[found]); memmove(ini.lines + found, ini.lines + found + 1, sizeof(char *) * (ini.n - found - 1)); ini.n--; }
            } else {
                char *line = malloc(strlen(k) + strlen(v) + 2); sprintf(line, "%s=%s", k, v);
                if (found >= 0) { free(ini.lines[found]); ini.lines[found] = line; }
                else {
                    /* after the last non-blank line of the section */
                    int at = e;
                    while (at > s + 1 && trim(ini.lines[at - 1])[0] == 0) at--;
                    ini.lines = realloc(ini.lines, sizeof(char *) * (ini.n + 1));
                    memmove(ini.lines + at + 1, ini.lines + at, sizeof(char *) * (ini.n - at));
                    ini.lines[at] = line; ini.n++;
                }
            }
        }
    }
    int r = ini_save(file, &ini);
    free(sec); free(k); free(v); ini_free(&ini);
    return r;
}

/* ---- files */
int CopyFileA(const char *src, const char *dst, int failIfExists) {
    char s[4096], d[4096], buf[65536];
    struct stat st;
    local_path(src, s, sizeof s); local_path(dst, d, sizeof d);
    if (failIfExists && stat(d, &st) == 0) return 0;
    FILE *in = fopen(s, "rb");
    if (!in) return 0;
    FILE *out = fopen(d, "wb");
    if (!out) { fclose(in); return 0; }
    size_t r;
    while ((r = fread(buf, 1, sizeof buf, in)) > 0) fwrite(buf, 1, r, out);
    fclose(in); fclose(out);
    return 1;
}

int DeleteFileA(const char *path) {
    char p[4096];
    local_path(path, p, sizeof p);
    return unlink(p) == 0;
}

/* ---- shell32 */
long ShellExecuteA(long hwnd, const char *verb, const char *file, const char *params, const char *dir, int show) {
    char p[4096];
    struct stat st;
    local_path(file, p, sizeof p);
    int exists = file && file[0] && stat(p, &st) == 0;
    const char *logname = getenv("SWNATIVE_SHELL_LOG");
    FILE *log = logname && *logname ? fopen(logname, "a") : stderr;
    if (log) {
        fprintf(log, "ShellExecute\t%s\t%s\t%s\n", verb ? verb : "", file ? file : "", params ? params : "");
        if (log != stderr) fclose(log);
    }
    return exists ? 42 : 2;
}

/* ---- user32: no windows here */
long FindWindowA(const char *cls, const char *title) { return 0; }
int MoveWindow(long hwnd, int x, int y, int w, int h, int repaint) { return 0; }
int CloseWindow(long hwnd) { return 0; }
int SetWindowPos(long hwnd, long after, int x, int y, int cx, int cy, unsigned int flags) { return 0; }
int SetForegroundWindow(long hwnd) { return 0; }
int ShowWindow(long hwnd, int cmd) { return 0; }
