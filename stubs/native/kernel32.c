/*
 * Stand-in for the Windows kernel32 functions that the upgrade wizard (005) declares and its jobs
 * call, built as libkernel32.so so that Mono finds it for `Declare ... Lib "kernel32"`:
 *  - GetPrivateProfileStringW / WritePrivateProfileStringW: INI files. For `Declare Unicode`
 *    Mono passes the ByVal String arguments (marshalled as VBByRefStr) as UTF-8 and only the
 *    StringBuilder buffer as UTF-16; the file is read and written as UTF-8 and its path is taken
 *    as Windows does, with backslashes and in any case;
 *  - CreateProcessA (command line run through /bin/sh), WaitForSingleObject, GetExitCodeProcess,
 *    TerminateProcess, CloseHandle: the process handle is the child's pid;
 *  - LoadLibraryA, GetProcAddress, FreeLibrary: dlopen/dlsym, so a Windows DLL, which cannot
 *    load here, gives 0 as any file that cannot be loaded.
 */
#include <dirent.h>
#include <dlfcn.h>
#include <errno.h>
#include <signal.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/wait.h>
#include <time.h>
#include <unistd.h>

typedef uint16_t wchar16;

/* ---------- UTF-8 -> UTF-16 ---------- */

/* Copies UTF-8 text into a UTF-16 buffer of size units; returns the units written (no null). */
static size_t put_utf16(wchar16 *buf, size_t size, size_t at, const char *s, size_t len)
{
    const unsigned char *p = (const unsigned char *)s, *end = p + len;
    while (p < end && at + 1 < size) {
        uint32_t c = *p++;
        if (c >= 0xF0 && p + 2 < end + 1) { c = (c & 7) << 18 | (p[0] & 0x3F) << 12 | (p[1] & 0x3F) << 6 | (p[2] & 0x3F); p += 3; }
        else if (c >= 0xE0) { c = (c & 15) << 12 | (p[0] & 0x3F) << 6 | (p[1] & 0x3F); p += 2; }
        else if (c >= 0xC0) { c = (c & 31) << 6 | (p[0] & 0x3F); p += 1; }
        if (c >= 0x10000) {
            if (at + 2 >= size) break;
            c -= 0x10000; buf[at++] = 0xD800 + (c >> 10); buf[at++] = 0xDC00 + (c & 0x3FF);
        } else buf[at++] = c;
    }
    return at;
}

/* A Windows path on this file system: backslashes become slashes and each part that does not
 * exist as written is looked up without regard to case. Returns a new string. */
static char *winpath(const char *path)
{
    if (!path) return NULL;
    char *p = strdup(path), *out = calloc(strlen(path) + 2, 1);
    for (char *c = p; *c; c++) if (*c == '\\') *c = '/';
    if (*p == '/') strcpy(out, "/");
    for (char *part = strtok(p, "/"); part; part = strtok(NULL, "/")) {
        size_t len = strlen(out);
        char *dir = strdup(*out ? out : ".");
        if (len && out[len - 1] != '/') strcat(out, "/");
        strcat(out, part);
        if (access(out, F_OK) != 0) {
            DIR *d = opendir(dir);
            struct dirent *e;
            while (d && (e = readdir(d)))
                if (strcasecmp(e->d_name, part) == 0 && strlen(e->d_name) == strlen(part)) { strcpy(out + strlen(out) - strlen(part), e->d_name); break; }
            if (d) closedir(d);
        }
        free(dir);
    }
    free(p);
    return out;
}

/* ---------- INI files ---------- */

typedef struct { char **lines; int count; } ini_t;

static ini_t ini_read(const char *file)
{
    ini_t ini = { NULL, 0 };
    FILE *f = fopen(file, "rb");
    if (!f) return ini;
    char buf[4096];
    while (fgets(buf, sizeof buf, f)) {
        char *s = buf;
        if (ini.count == 0 && (unsigned char)s[0] == 0xEF && (unsigned char)s[1] == 0xBB && (unsigned char)s[2] == 0xBF) s += 3;
        s[strcspn(s, "\r\n")] = 0;
        ini.lines = realloc(ini.lines, sizeof(char *) * (ini.count + 1));
        ini.lines[ini.count++] = strdup(s);
    }
    fclose(f);
    return ini;
}

static void ini_free(ini_t *ini)
{
    for (int i = 0; i < ini->count; i++) free(ini->lines[i]);
    free(ini->lines);
}

/* Trimmed copy of [s, s+len). */
static char *trim(const char *s, size_t len)
{
    while (len && (*s == ' ' || *s == '\t')) { s++; len--; }
    while (len && (s[len - 1] == ' ' || s[len - 1] == '\t')) len--;
    char *r = malloc(len + 1);
    memcpy(r, s, len);
    r[len] = 0;
    return r;
}

/* Section name of a "[name]" line, or NULL. */
static char *section_of(const char *line)
{
    while (*line == ' ' || *line == '\t') line++;
    const char *end = strchr(line, ']');
    return *line == '[' && end ? trim(line + 1, end - line - 1) : NULL;
}

/* Key of a "key=value" line (and where its value starts), or NULL. */
static char *key_of(const char *line, const char **value)
{
    const char *eq = strchr(line, '=');
    char *first = trim(line, strlen(line));
    int comment = first[0] == ';' || first[0] == '#' || first[0] == 0;
    free(first);
    if (!eq || comment) return NULL;
    *value = eq + 1;
    return trim(line, eq - line);
}

/* Index of the line of [section], or -1. */
static int find_section(ini_t *ini, const char *section)
{
    for (int i = 0; i < ini->count; i++) {
        char *name = section_of(ini->lines[i]);
        int same = name && strcasecmp(name, section) == 0;
        free(name);
        if (same) return i;
    }
    return -1;
}

/* Index of the key's line inside the section starting at sec, or -1; *end gets the section end. */
static int find_key(ini_t *ini, int sec, const char *key, int *end)
{
    int found = -1, i;
    for (i = sec + 1; i < ini->count; i++) {
        char *name = section_of(ini->lines[i]);
        if (name) { free(name); break; }
        const char *v;
        char *k = key_of(ini->lines[i], &v);
        if (k && found < 0 && strcasecmp(k, key) == 0) found = i;
        free(k);
    }
    if (end) *end = i;
    return found;
}

int64_t GetPrivateProfileStringW(const char *section, const char *key, const char *def,
                                 wchar16 *buffer, int32_t size, const char *name)
{
    if (!buffer || size <= 0) return 0;
    char *file = winpath(name);
    ini_t ini = ini_read(file);
    size_t at = 0;
    if (!section || !key) {
        /* the names of all sections, or of all keys of one section, each ended by a null */
        int sec = section ? find_section(&ini, section) : -1;
        for (int i = section ? (sec < 0 ? ini.count : sec + 1) : 0; i < ini.count; i++) {
            const char *v;
            char *name = section_of(ini.lines[i]);
            if (section) {
                if (name) { free(name); break; }
                name = key_of(ini.lines[i], &v);
            }
            if (name && at + 2 < (size_t)size) { at = put_utf16(buffer, size - 1, at, name, strlen(name)); buffer[at++] = 0; }
            free(name);
        }
        buffer[at] = 0;
    } else {
        int sec = find_section(&ini, section), line = sec < 0 ? -1 : find_key(&ini, sec, key, NULL);
        const char *v = NULL;
        char *value;
        if (line >= 0) { free(key_of(ini.lines[line], &v)); value = trim(v, strlen(v)); }
        else value = trim(def ? def : "", def ? strlen(def) : 0);
        size_t len = strlen(value);
        if (len >= 2 && (value[0] == '"' || value[0] == '\'') && value[len - 1] == value[0]) { memmove(value, value + 1, len - 2); len -= 2; }
        at = put_utf16(buffer, size, 0, value, len);
        buffer[at] = 0;
        free(value);
    }
    ini_free(&ini);
    free(file);
    return at;
}

int64_t WritePrivateProfileStringW(const char *section, const char *key, const char *value, const char *name)
{
    char *file = winpath(name);
    if (!file || !section) { free(file); return 0; }
    ini_t ini = ini_read(file);
    int sec = find_section(&ini, section), end = ini.count, from = -1, to = -1;
    char *insert = NULL;
    if (!key) { if (sec >= 0) { find_key(&ini, sec, "", &end); from = sec; to = end; } }   /* delete the section */
    else {
        int line = sec < 0 ? -1 : find_key(&ini, sec, key, &end);
        if (!value) { if (line >= 0) { from = line; to = line + 1; } }               /* delete the key */
        else {
            insert = malloc(strlen(key) + strlen(value) + 2);
            sprintf(insert, "%s=%s", key, value);
            if (line >= 0) { from = line; to = line + 1; }
            else if (sec >= 0) {                                                   /* after the section's last key */
                while (end > sec + 1 && ini.lines[end - 1][0] == 0) end--;
                from = to = end;
            }
        }
    }
    FILE *f = fopen(file, "wb");
    if (!f) { ini_free(&ini); free(file); free(insert); return 0; }
    for (int i = 0; i <= ini.count; i++) {
        if (i == from && insert) fprintf(f, "%s\r\n", insert);
        if (i == ini.count) break;
        if (from >= 0 && i >= from && i < to) continue;
        fprintf(f, "%s\r\n", ini.lines[i]);
    }
    if (insert && sec < 0) fprintf(f, "[%s]\r\n%s\r\n", section, insert);             /* a new section */
    fclose(f);
    ini_free(&ini);
    free(file); free(insert);
    return 1;
}

/* ---------- processes ---------- */

typedef struct { int32_t hProcess, hThread, dwProcessId, dwThreadId; } PROCESS_INFORMATION;

#define MAXPROC 256
static struct { pid_t pid; int ended, code; } procs[MAXPROC];

int32_t CreateProcessA(const char *app, const char *cmd, int32_t pa, int32_t ta, int32_t inherit, int32_t flags,
                       int32_t env, int32_t dir, void *startup, PROCESS_INFORMATION *pi)
{
    size_t len = (app ? strlen(app) + 3 : 0) + (cmd ? strlen(cmd) : 0) + 2;
    char *line = malloc(len);
    snprintf(line, len, "%s%s%s%s", app && *app ? "\"" : "", app && *app ? app : "", app && *app ? "\" " : "", cmd ? cmd : "");
    pid_t pid = fork();
    if (pid == 0) {
        execl("/bin/sh", "sh", "-c", line, (char *)NULL);
        _exit(127);
    }
    free(line);
    if (pid < 0) return 0;
    for (int i = 0; i < MAXPROC; i++)
        if (procs[i].pid == 0) { procs[i].pid = pid; procs[i].ended = 0; break; }
    if (pi) { pi->hProcess = pid; pi->hThread = pid; pi->dwProcessId = pid; pi->dwThreadId = pid; }
    return 1;
}

static int slot(int32_t h)
{
    for (int i = 0; i < MAXPROC; i++) if (procs[i].pid == h && h != 0) return i;
    return -1;
}

static int reap(int i, int options)
{
    int status;
    if (procs[i].ended) return 1;
    pid_t r = waitpid(procs[i].pid, &status, options);
    if (r == procs[i].pid) {
        procs[i].ended = 1;
        procs[i].code = WIFEXITED(status) ? WEXITSTATUS(status) : 1;
    } else if (r < 0 && errno == ECHILD) {
        procs[i].ended = 1;
        procs[i].code = 0;
    }
    return procs[i].ended;
}

/* 0 once the process ended, 0x102 (WAIT_TIMEOUT) when ms run out first; -1 waits for ever. */
int32_t WaitForSingleObject(int32_t handle, int32_t ms)
{
    int i = slot(handle);
    if (i < 0) return 0;
    if (ms < 0) { reap(i, 0); return 0; }
    struct timespec tick = { 0, 10 * 1000000 };
    for (int waited = 0;; waited += 10) {
        if (reap(i, WNOHANG)) return 0;
        if (waited >= ms) return 0x102;
        nanosleep(&tick, NULL);
    }
}

int32_t GetExitCodeProcess(int32_t handle, int32_t *code)
{
    int i = slot(handle);
    if (i < 0) return 0;
    if (code) *code = reap(i, WNOHANG) ? procs[i].code : 259; /* STILL_ACTIVE */
    return 1;
}

int32_t TerminateProcess(int32_t handle, int32_t code)
{
    int i = slot(handle);
    if (i < 0 || reap(i, WNOHANG)) return 0;
    kill(procs[i].pid, SIGKILL);
    reap(i, 0);
    procs[i].code = code;
    return 1;
}

int32_t CloseHandle(int32_t handle)
{
    int i = slot(handle);
    if (i < 0) return 0;
    if (procs[i].ended) procs[i].pid = 0;
    return 1;
}

/* ---------- libraries ---------- */

#define MAXLIB 64
static void *libs[MAXLIB];

int32_t LoadLibraryA(const char *file)
{
    void *h = file ? dlopen(file, RTLD_LAZY) : NULL;
    if (!h) return 0;
    for (int i = 0; i < MAXLIB; i++)
        if (!libs[i]) { libs[i] = h; return 0x10000 + i; }
    dlclose(h);
    return 0;
}

int32_t GetProcAddress(int32_t module, const char *name)
{
    int i = module - 0x10000;
    return i >= 0 && i < MAXLIB && libs[i] && name && dlsym(libs[i], name) ? 0x20000 + i : 0;
}

int32_t FreeLibrary(int32_t module)
{
    int i = module - 0x10000;
    if (i < 0 || i >= MAXLIB || !libs[i]) return 0;
    dlclose(libs[i]);
    libs[i] = NULL;
    return 1;
}
