/* Stand-in for the Win32 calls that the programs make through kernel32.dll (the INI
 * profile functions on the .sreg settings files and prmClientInit.ini) and shell32.dll
 * (ShellExecuteA, which opens a file with xdg-open). Mono's dllmap in stubs/App.config sends
 * those calls here. Build: gcc -shared -fPIC -o libprmWin32.so -ldl
 *
 * Preloaded (LD_PRELOAD) it also stands in for Windows' process names: Mono names another
 * process after the file that /proc/<pid>/exe links to, which is the Mono runtime for every
 * program; here that link reads as the program's .exe, as Windows names it. Mono names the
 * programs that it starts itself after the runtime as long as they run, so a program that a
 * Mono program starts is started from a child that waits for it (execve below). The waiting
 * process is a copy of its starter: it names itself WAITER (its comm), and the lookup leaves
 * such a process the runtime's name, so it counts as no program.
 *
 * Windows refuses to overwrite (File.Copy) a file that another handle holds open, as Jet holds
 * the database; Mono does not. Here an open for overwrite (O_TRUNC) of a regular file that
 * another descriptor holds with flock (the OleDb stand-in holds its database so) fails with
 * EACCES, as a sharing violation; otherwise the file is truncated and held exclusively until
 * that descriptor is closed (open below). */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <signal.h>
#include <spawn.h>
#include <stdarg.h>
#include <sys/file.h>
#include <sys/prctl.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <unistd.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define LINE_MAX_LEN 4096
#define WAITER "prmWin32-wait"
#define STARTING "prmWin32-start"

/* The programs name files with '\', as Windows does; MONO_IOMAP=all maps them for managed
 * code only, so the same mapping is made here. */
static char *map_path(const char *file)
{
    char *path = strdup(file), *c;
    for (c = path; *c; c++)
        if (*c == '\\')
            *c = '/';
    return path;
}

static char *trim(char *s)
{
    char *end;
    while (*s == ' ' || *s == '\t')
        s++;
    end = s + strlen(s);
    while (end > s && (end[-1] == '\n' || end[-1] == '\r' || end[-1] == ' ' || end[-1] == '\t'))
        *--end = '\0';
    return s;
}

/* Is this line "[section]"? */
static int is_section(char *line, const char *section)
{
    char *s = trim(line), *close;
    if (*s != '[' || (close = strchr(s, ']')) == NULL)
        return 0;
    *close = '\0';
    return strcasecmp(trim(s + 1), section) == 0;
}

/* If this line is "key=value", returns the value. */
static char *key_value(char *line, const char *key)
{
    char *s = trim(line), *eq = strchr(s, '=');
    if (*s == '[' || eq == NULL)
        return NULL;
    *eq = '\0';
    return strcasecmp(trim(s), key) == 0 ? trim(eq + 1) : NULL;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buffer, int size, const char *file)
{
    char line[LINE_MAX_LEN], work[LINE_MAX_LEN];
    const char *value = def ? def : "";
    char *path = map_path(file), *found = NULL;
    FILE *f = fopen(path, "r");
    int in_section = 0, n;

    free(path);
    if (f != NULL) {
        while (found == NULL && fgets(line, sizeof line, f) != NULL) {
            strcpy(work, line);
            if (trim(work)[0] == '[')
                in_section = is_section(work, section);
            else if (in_section)
                found = key_value(work, key);
        }
        fclose(f);
        if (found != NULL)
            value = found;
    }
    if (size <= 0)
        return 0;
    n = (int)strlen(value);
    if (n > size - 1)
        n = size - 1;
    memcpy(buffer, value, n);
    buffer[n] = '\0';
    return n;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def,
                            char *buffer, int size, const char *file)
{
    return GetPrivateProfileStringA(section, key, def, buffer, size, file);
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char line[LINE_MAX_LEN], work[LINE_MAX_LEN];
    char *path = map_path(file), *out = NULL;
    size_t out_len = 0;
    FILE *f = fopen(path, "r"), *mem = open_memstream(&out, &out_len);
    int in_section = 0, section_seen = 0, done = 0;

    if (f != NULL) {
        while (fgets(line, sizeof line, f) != NULL) {
            strcpy(work, line);
            if (trim(work)[0] == '[') {
                if (in_section && !done) {
                    fprintf(mem, "%s=%s\n", key, value);
                    done = 1;
                }
                in_section = is_section(work, section);
                section_seen |= in_section;
            } else if (in_section && !done && key_value(work, key) != NULL) {
                fprintf(mem, "%s=%s\n", key, value);
                done = 1;
                continue;
            }
            fputs(line, mem);
            if (line[strlen(line) - 1] != '\n')
                fputc('\n', mem);
        }
        fclose(f);
    }
    if (!done) {
        if (!section_seen)
            fprintf(mem, "[%s]\n", section);
        fprintf(mem, "%s=%s\n", key, value);
    }
    fclose(mem);
    f = fopen(path, "w");
    free(path);
    if (f == NULL) {
        free(out);
        return 0;
    }
    fwrite(out, 1, out_len, f);
    fclose(f);
    free(out);
    return 1;
}

/* Opens the file with the desktop's program for it; over 32 when that started, as on Windows. */
int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int show)
{
    extern char **environ;
    char *path = map_path(file), *argv[] = {"xdg-open", path, NULL};
    pid_t pid;
    int failed = posix_spawnp(&pid, "xdg-open", NULL, NULL, argv, environ);

    free(path);
    return failed ? 2 : 33;
}

static int is_exe(const char *arg)
{
    size_t n = strlen(arg);
    return n > 4 && strcasecmp(arg + n - 4, ".exe") == 0;
}

static ssize_t real_readlink(const char *path, char *buffer, size_t size)
{
    static ssize_t (*next)(const char *, char *, size_t);
    if (next == NULL)
        next = (ssize_t (*)(const char *, char *, size_t))dlsym(RTLD_NEXT, "readlink");
    return next(path, buffer, size);
}

/* Reads /proc/<pid>/<name> into the buffer, NUL-terminated; its length, 0 when unreadable. */
static size_t read_proc(int pid, const char *name, char *buffer, size_t size)
{
    FILE *f;
    size_t len = 0;

    snprintf(buffer, size, "/proc/%d/%s", pid, name);
    if ((f = fopen(buffer, "r")) != NULL) {
        len = fread(buffer, 1, size - 1, f);
        fclose(f);
    }
    buffer[len] = '\0';
    return len;
}

ssize_t readlink(const char *path, char *buffer, size_t size)
{
    char comm[64], cmdline[LINE_MAX_LEN], *arg, *name;
    size_t n = strlen(path), len;
    int pid, tries;

    if (sscanf(path, "/proc/%d/exe", &pid) != 1 || pid == getpid() || strcmp(path + n - 4, "/exe") != 0)
        return real_readlink(path, buffer, size);
    /* Mono goes on naming a process after the first name that it read for it, so a program that
     * is being started (STARTING, until its execve) or is in its execve (no command line yet)
     * is read once it runs. */
    for (tries = 0; tries < 1000; tries++) {
        read_proc(pid, "comm", comm, sizeof comm);
        len = read_proc(pid, "cmdline", cmdline, sizeof cmdline);
        if ((len > 0 && strcmp(comm, STARTING "\n") != 0) || real_readlink(path, buffer, size) < 0)
            break;
        usleep(1000);
    }
    if (strcmp(comm, WAITER "\n") == 0)
        return real_readlink(path, buffer, size);
    /* The first argument that names an .exe is the program that the runtime runs. */
    for (arg = cmdline; arg < cmdline + len; arg += strlen(arg) + 1) {
        if (is_exe(arg)) {
            name = map_path(arg);
            n = strlen(name) < size ? strlen(name) : size;
            memcpy(buffer, name, n);
            free(name);
            return (ssize_t)n;
        }
    }
    return real_readlink(path, buffer, size);
}

static int names_exe(char *const argv[])
{
    for (; *argv != NULL; argv++)
        if (is_exe(*argv))
            return 1;
    return 0;
}

int execve(const char *file, char *const argv[], char *const envp[])
{
    static int (*real_execve)(const char *, char *const[], char *const[]);
    char self[LINE_MAX_LEN];
    ssize_t n;
    pid_t child;
    int status = 0;

    if (real_execve == NULL)
        real_execve = (int (*)(const char *, char *const[], char *const[]))dlsym(RTLD_NEXT, "execve");
    n = real_readlink("/proc/self/exe", self, sizeof self - 1);
    self[n > 0 ? n : 0] = '\0';
    if (strstr(self, "/mono") != NULL && names_exe(argv)) {
        signal(SIGCHLD, SIG_DFL);
        prctl(PR_SET_NAME, STARTING);
        if ((child = fork()) > 0) {
            prctl(PR_SET_NAME, WAITER);
            while (waitpid(child, &status, 0) < 0 && errno == EINTR)
                ;
            _exit(WIFEXITED(status) ? WEXITSTATUS(status) : 1);
        }
    }
    return real_execve(file, argv, envp);
}

int open(const char *path, int flags, ...)
{
    static int (*real_open)(const char *, int, ...);
    mode_t mode = 0;
    struct stat st;
    va_list args;
    int fd;

    if (real_open == NULL)
        real_open = (int (*)(const char *, int, ...))dlsym(RTLD_NEXT, "open");
    if ((flags & O_CREAT) || (flags & O_TMPFILE) == O_TMPFILE) {
        va_start(args, flags);
        mode = va_arg(args, mode_t);
        va_end(args);
    }
    if (!(flags & O_TRUNC))
        return real_open(path, flags, mode);
    if ((fd = real_open(path, flags & ~O_TRUNC, mode)) < 0 || fstat(fd, &st) < 0 || !S_ISREG(st.st_mode))
        return fd;
    if (flock(fd, LOCK_EX | LOCK_NB) < 0 && errno == EWOULDBLOCK) {
        close(fd);
        errno = EACCES;
        return -1;
    }
    if (ftruncate(fd, 0) < 0) {
        close(fd);
        return -1;
    }
    return fd;
}
