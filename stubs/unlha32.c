/* Stand-in for UNLHA32.DLL: UnlhaGetVersion, UnlhaGetRunning, UnlhaCheckArchive and Unlha, as
   UnLHA.vb declares them. Unlha reads UNLHA32's command line (command, '-' switches, the archive,
   an optional base directory ending in '\', then the files) and hands the work on to Debian's
   tools: extraction to lhasa, adding to jlha. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>

#define MAX_ARGS 64
#define ERROR_COMMAND_NAME 0x8022 /* an unknown command */
#define ERROR_NOT_ARCHIVE 0x8023  /* no archive named, or the tool failed */

static volatile int running;

unsigned short UnlhaGetVersion(void)
{
    return 0x100;
}

int UnlhaGetRunning(void)
{
    return running;
}

/* An LZH archive has a method id such as -lh5- at offset 2 of its first header. */
int UnlhaCheckArchive(const char *fileName, int mode)
{
    unsigned char h[7];
    FILE *f = fopen(fileName, "rb");
    int ok;
    (void)mode;
    if (!f)
        return 0;
    ok = fread(h, 1, 7, f) == 7 && h[2] == '-' && h[3] == 'l' && (h[4] == 'h' || h[4] == 'z') && h[6] == '-';
    fclose(f);
    return ok;
}

/* Splits the command line into words; quotes group a name with spaces, and '\' becomes '/'. */
static int split(char *s, char **words)
{
    int n = 0;
    while (*s && n < MAX_ARGS) {
        while (*s == ' ' || *s == '\t')
            s++;
        if (!*s)
            break;
        char *w = s, *out = s;
        int quoted = 0;
        while (*s && (quoted || (*s != ' ' && *s != '\t'))) {
            if (*s == '"')
                quoted = !quoted;
            else
                *out++ = *s == '\\' ? '/' : *s;
            s++;
        }
        if (*s)
            s++;
        *out = 0;
        words[n++] = w;
    }
    return n;
}

/* Runs argv in dir (or the current folder); 0 when the tool exits with 0. */
static int run(char **argv, const char *dir)
{
    int status;
    pid_t pid = fork();
    if (pid == 0) {
        freopen("/dev/null", "w", stdout);
        if (dir && chdir(dir) != 0)
            _exit(127);
        execvp(argv[0], argv);
        _exit(127);
    }
    if (pid < 0 || waitpid(pid, &status, 0) < 0)
        return -1;
    return WIFEXITED(status) ? WEXITSTATUS(status) : -1;
}

int Unlha(int hwnd, const char *cmdLine, char *output, int size)
{
    char *line = strdup(cmdLine ? cmdLine : ""), *words[MAX_ARGS], *names[MAX_ARGS], *argv[MAX_ARGS + 4];
    char *archive = NULL, *base = NULL, cmd;
    int count = split(line, words), files = 0, result = 0;
    (void)hwnd;

    if (output && size > 0)
        output[0] = 0;
    for (int i = 1; i < count; i++) {
        if (words[i][0] == '-')
            continue; /* switches such as -d1 are accepted */
        if (!archive)
            archive = words[i];
        else if (!base && !files && words[i][0] && words[i][strlen(words[i]) - 1] == '/')
            base = words[i];
        else
            names[files++] = words[i];
    }
    cmd = count > 0 ? words[0][0] : 0;
    if (!archive) {
        free(line);
        return ERROR_NOT_ARCHIVE;
    }

    running = 1;
    if (cmd == 'x') {
        /* lhasa xqfw=<dir> archive [files]; '*' means every file. */
        char mode[4096];
        int n = 0;
        snprintf(mode, sizeof mode, "xqf%s%s", base ? "w=" : "", base ? base : "");
        argv[n++] = "lhasa";
        argv[n++] = mode;
        argv[n++] = archive;
        for (int i = 0; i < files; i++)
            if (strcmp(names[i], "*") != 0)
                argv[n++] = names[i];
        argv[n] = NULL;
        result = run(argv, NULL);
    } else if (cmd == 'a') {
        /* jlha a archive file, run in the base directory or in the file's own folder, so that
           only the file's name is stored. */
        char cwd[4096], full[8192], path[8192];
        if (archive[0] == '/' || !getcwd(cwd, sizeof cwd))
            snprintf(full, sizeof full, "%s", archive);
        else
            snprintf(full, sizeof full, "%s/%s", cwd, archive);
        for (int i = 0; i < files && result == 0; i++) {
            char *slash = strrchr(names[i], '/');
            char *dir = base;
            char *name = names[i];
            if (!base && slash) {
                *slash = 0;
                dir = slash == names[i] ? "/" : names[i];
                name = slash + 1;
            }
            /* jlha skips a file it cannot read and still succeeds; UNLHA32 reports it. */
            snprintf(path, sizeof path, "%s/%s", dir ? dir : ".", name);
            if (access(path, R_OK) != 0) {
                result = -1;
                break;
            }
            argv[0] = "jlha";
            argv[1] = "a";
            argv[2] = full;
            argv[3] = name;
            argv[4] = NULL;
            result = run(argv, dir);
        }
        result = files ? result : -1;
    } else {
        running = 0;
        free(line);
        return ERROR_COMMAND_NAME;
    }
    running = 0;
    free(line);
    return result == 0 ? 0 : ERROR_NOT_ARCHIVE;
}
