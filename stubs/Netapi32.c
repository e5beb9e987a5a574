/* Stand-in for Windows' Netapi32.dll: NetWkstaGetInfo (level 100) and NetApiBufferFree, as
   Nbt.vb declares them. The remote call is handed on to Samba's rpcclient, which performs
   NetWkstaGetInfo over the network and prints the answer at debug level 10. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>

#define ERROR_BAD_NETPATH 53
#define ERROR_INVALID_LEVEL 124

typedef struct {
    int32_t platform_id;
    uint16_t *computername;
    uint16_t *langroup;
    int32_t ver_major;
    int32_t ver_minor;
} WKSTA_INFO_100;

/* Reads a line's quoted value ('NAME') or its last parenthesised number ((500)). */
static int quoted(const char *line, char *out, size_t size)
{
    const char *a = strchr(line, '\''), *b = a ? strrchr(line, '\'') : NULL;
    if (!a || b == a || (size_t)(b - a) > size)
        return 0;
    memcpy(out, a + 1, b - a - 1);
    out[b - a - 1] = 0;
    return 1;
}

static int number(const char *line)
{
    const char *p = strrchr(line, '(');
    return p ? atoi(p + 1) : 0;
}

static void widen(uint16_t *to, const char *from)
{
    while ((*to++ = (unsigned char)*from++))
        ;
}

/* Nbt.vb's Declare Unicode passes the name ByVal As String, which the VB compiler marks as
   VBByRefStr; Mono hands that over as 8-bit text, Windows as UTF-16. Both are read: UTF-16 ASCII
   has a zero second byte, while "\\\\" does not. */
int NetWkstaGetInfo(const unsigned char *serverName, int level, void **buffer)
{
    char server[256], line[1024], name[256] = "", group[256] = "";
    int platform = -1, major = 0, minor = 0, fds[2], status;
    size_t n = 0;
    FILE *out;
    pid_t pid;

    *buffer = NULL;
    if (level != 100)
        return ERROR_INVALID_LEVEL;
    int step = serverName && serverName[1] == 0 ? 2 : 1;
    while (serverName && serverName[n * step] && n < sizeof server - 1) {
        server[n] = (char)serverName[n * step];
        n++;
    }
    server[n] = 0;
    n = strspn(server, "\\");
    if (!server[n] || pipe(fds) != 0)
        return ERROR_BAD_NETPATH;

    pid = fork();
    if (pid == 0) {
        dup2(fds[1], 1);
        dup2(fds[1], 2);
        close(fds[0]);
        execlp("rpcclient", "rpcclient", "-U%", "-N", "-d", "10", "-c", "wkssvc_wkstagetinfo 100", server + n, (char *)NULL);
        _exit(127);
    }
    close(fds[1]);
    out = fdopen(fds[0], "r");
    /* The request echoes server_name too, so names are read only after platform_id. */
    while (fgets(line, sizeof line, out)) {
        if (strstr(line, "platform_id") && strchr(line, ':'))
            platform = number(line);
        else if (platform >= 0 && strstr(line, "server_name") && !name[0])
            quoted(line, name, sizeof name);
        else if (platform >= 0 && strstr(line, "domain_name") && !group[0])
            quoted(line, group, sizeof group);
        else if (platform >= 0 && strstr(line, "version_major"))
            major = number(line);
        else if (platform >= 0 && strstr(line, "version_minor"))
            minor = number(line);
    }
    fclose(out);
    waitpid(pid, &status, 0);
    if (platform < 0 || !WIFEXITED(status) || WEXITSTATUS(status) != 0)
        return ERROR_BAD_NETPATH;

    /* One allocation: the structure, then both names as UTF-16. */
    size_t nameLen = strlen(name) + 1, groupLen = strlen(group) + 1;
    WKSTA_INFO_100 *info = malloc(sizeof *info + 2 * (nameLen + groupLen));
    if (!info)
        return ERROR_BAD_NETPATH;
    info->platform_id = platform;
    info->computername = (uint16_t *)(info + 1);
    info->langroup = info->computername + nameLen;
    info->ver_major = major;
    info->ver_minor = minor;
    widen(info->computername, name);
    widen(info->langroup, group);
    *buffer = info;
    return 0;
}

int NetApiBufferFree(void *buffer)
{
    free(buffer);
    return 0;
}
