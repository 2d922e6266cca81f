/* Stand-in for unlha32.dll, the LZH archive library the program declares (UnLha32Class.vb):
   UnlhaGetVersion, UnlhaGetRunning, UnlhaCheckArchive and Unlha. The unpacking is handed on to
   lhasa's `lha` command. Unlha takes the command line the program gives it,
   e [-c] [-m] "archive" "folder\", and unpacks every file of the archive, without its directory
   path, into the folder. Windows finds file names whatever their case, so a file that is already
   there under another case is written over under its own name; a new file gets its name in upper
   case when -c is given, as unlha32 does. */
#define _GNU_SOURCE
#include <ctype.h>
#include <dirent.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;

static int running;

unsigned short UnlhaGetVersion(void)
{
    return 100;
}

int UnlhaGetRunning(void)
{
    return running;
}

/* The program's paths use `\`; the file system here uses `/`. */
static void slashes(char *path)
{
    for (; *path; path++)
        if (*path == '\\')
            *path = '/';
}

/* Runs lha with the given arguments; its messages go to out (size bytes) when out is given. */
static int run_lha(char *const argv[], char *out, int size)
{
    int fds[2], status = -1, n, used = 0;
    pid_t pid;
    posix_spawn_file_actions_t fa;
    char sink[512];

    if (pipe(fds) != 0)
        return -1;
    posix_spawn_file_actions_init(&fa);
    posix_spawn_file_actions_adddup2(&fa, fds[1], 1);
    posix_spawn_file_actions_adddup2(&fa, fds[1], 2);
    posix_spawn_file_actions_addclose(&fa, fds[0]);
    if (posix_spawnp(&pid, "lha", &fa, NULL, argv, environ) != 0)
        pid = -1;
    posix_spawn_file_actions_destroy(&fa);
    close(fds[1]);
    while ((n = (int)read(fds[0], sink, sizeof sink)) > 0) {
        if (out != NULL && used + 1 < size) {
            if (n > size - 1 - used)
                n = size - 1 - used;
            memcpy(out + used, sink, (size_t)n);
            used += n;
        }
    }
    close(fds[0]);
    if (out != NULL && size > 0)
        out[used] = '\0';
    if (pid < 0 || waitpid(pid, &status, 0) < 0)
        return -1;
    return WIFEXITED(status) ? WEXITSTATUS(status) : -1;
}

/* lha passes over what is not an archive without a word, so a usable archive is one whose
   test finds at least one sound file. */
int UnlhaCheckArchive(const char *file, int mode)
{
    char path[4096], out[8192];
    char *argv[] = { "lha", "t", path, NULL };

    (void)mode;
    snprintf(path, sizeof path, "%s", file);
    slashes(path);
    return access(path, R_OK) == 0 && run_lha(argv, out, sizeof out) == 0
        && strstr(out, "- Tested") != NULL;
}

/* Takes the next argument of the command line, quoted or not, into arg. */
static const char *next_arg(const char *p, char *arg, size_t size)
{
    size_t n = 0;
    int quoted = 0;

    while (*p == ' ' || *p == '\t')
        p++;
    if (*p == '\0')
        return NULL;
    for (; *p && (quoted || (*p != ' ' && *p != '\t')); p++) {
        if (*p == '"')
            quoted = !quoted;
        else if (n + 1 < size)
            arg[n++] = *p;
    }
    arg[n] = '\0';
    return p;
}

int Unlha(int hwnd, const char *cmdline, char *output, int size)
{
    char arg[4096], archive[4096] = "", folder[4096] = "", tmp[4096], from[8192], to[8192];
    char wopt[4200];
    char *argv[] = { "lha", wopt, archive, NULL };
    const char *p = cmdline;
    int upper = 0, first = 1, rc;
    DIR *dir, *there;
    struct dirent *e, *o;
    size_t len;

    (void)hwnd;
    while ((p = next_arg(p, arg, sizeof arg)) != NULL) {
        if (first) {
            first = 0;
            if (strcmp(arg, "e") != 0 && strcmp(arg, "x") != 0)
                return 1;
        } else if (arg[0] == '-') {
            if (strchr(arg + 1, 'c') != NULL)
                upper = 1;
        } else if (archive[0] == '\0') {
            snprintf(archive, sizeof archive, "%s", arg);
        } else if (folder[0] == '\0') {
            snprintf(folder, sizeof folder, "%s", arg);
        }
    }
    if (archive[0] == '\0')
        return 1;
    if (folder[0] == '\0')
        strcpy(folder, ".");
    slashes(archive);
    slashes(folder);
    len = strlen(folder);
    while (len > 1 && folder[len - 1] == '/')
        folder[--len] = '\0';

    /* Unpack into a folder of its own inside the target, then move each file into place. */
    snprintf(tmp, sizeof tmp, "%s/.unlha32XXXXXX", folder);
    if (mkdtemp(tmp) == NULL)
        return 1;
    snprintf(wopt, sizeof wopt, "xqifw=%s", tmp);
    running = 1;
    rc = run_lha(argv, output, size);
    dir = opendir(tmp);
    while (dir != NULL && (e = readdir(dir)) != NULL) {
        if (e->d_name[0] == '.' && (e->d_name[1] == '\0' || strcmp(e->d_name, "..") == 0))
            continue;
        snprintf(from, sizeof from, "%s/%s", tmp, e->d_name);
        snprintf(arg, sizeof arg, "%s", e->d_name);
        if (upper)
            for (char *c = arg; *c; c++)
                *c = (char)toupper((unsigned char)*c);
        there = opendir(folder);
        while (there != NULL && (o = readdir(there)) != NULL)
            if (strcasecmp(o->d_name, e->d_name) == 0) {
                snprintf(arg, sizeof arg, "%s", o->d_name);
                break;
            }
        if (there != NULL)
            closedir(there);
        snprintf(to, sizeof to, "%s/%s", folder, arg);
        if (rename(from, to) != 0) {
            unlink(from);
            rc = 1;
        }
    }
    if (dir != NULL)
        closedir(dir);
    rmdir(tmp);
    running = 0;
    return rc == 0 ? 0 : 1;
}
