/* Stand-in for Windows' wtsapi32.dll / Wtsapi32.dll (built as libwtsapi32.so and
   libWtsapi32.so): WTSOpenServer, WTSCloseServer, WTSEnumerateSessions, WTSFreeMemory,
   WTSQuerySessionInformation, as declared in 004 USERSESSION.vb. The sessions are this machine's
   logins as utmp lists them (`who`); with none there (a container, a CI runner), the running
   user's session is the one console session. Whatever server is named, this machine answers. */
#include <pwd.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <utmpx.h>

typedef struct {
    int SessionId;
    char *pWinStationName;
    int State; /* WTS_CONNECTSTATE_CLASS; WTSActive = 0 */
} WTS_SESSION_INFO;

enum { WTSUserName = 5, WTSWinStationName = 6, WTSDomainName = 7 };

void WTSFreeMemory(void *memory)
{
    free(memory);
}

void *WTSOpenServer(const char *name)
{
    (void)name;
    return (void *)1;
}

void WTSCloseServer(void *server)
{
    (void)server;
}

/* The n-th session (from 1): its user and terminal line; 0 when there is no such session. */
static int session(int n, char *user, char *line)
{
    struct utmpx *u;
    int i = 0, found = 0;
    setutxent();
    while (!found && (u = getutxent()))
        if (u->ut_type == USER_PROCESS && ++i == n) {
            strncpy(user, u->ut_user, sizeof u->ut_user);
            user[sizeof u->ut_user] = 0;
            strncpy(line, u->ut_line, sizeof u->ut_line);
            line[sizeof u->ut_line] = 0;
            found = 1;
        }
    endutxent();
    if (!found && i == 0 && n == 1) { /* no logins recorded: the console session */
        struct passwd *pw = getpwuid(geteuid());
        strcpy(user, pw ? pw->pw_name : "");
        strcpy(line, "Console");
        found = 1;
    }
    return found;
}

int WTSEnumerateSessions(void *server, unsigned int reserved, unsigned int version,
                         WTS_SESSION_INFO **sessions, unsigned int *count)
{
    char user[64], line[64];
    int n = 0, i;
    WTS_SESSION_INFO *list;
    char *names;
    (void)server;
    if (reserved != 0 || version != 1)
        return 0;
    while (session(n + 1, user, line))
        n++;
    list = malloc((size_t)n * (sizeof *list + sizeof line));
    if (!list)
        return 0;
    names = (char *)(list + n);
    for (i = 0; i < n; i++, names += sizeof line) {
        session(i + 1, user, line);
        strcpy(names, line);
        list[i].SessionId = i + 1;
        list[i].pWinStationName = names;
        list[i].State = 0;
    }
    *sessions = list;
    *count = (unsigned int)n;
    return 1;
}

int WTSQuerySessionInformation(void *server, int sessionId, int infoClass, char **buffer,
                               unsigned int *bytes)
{
    char user[64], line[64], host[256] = "";
    const char *value;
    (void)server;
    if (!session(sessionId, user, line))
        return 0;
    gethostname(host, sizeof host - 1);
    if (infoClass == WTSUserName)
        value = user;
    else if (infoClass == WTSWinStationName)
        value = line;
    else if (infoClass == WTSDomainName)
        value = host;
    else
        return 0;
    *buffer = malloc(strlen(value) + 1);
    if (!*buffer)
        return 0;
    strcpy(*buffer, value);
    *bytes = (unsigned int)strlen(value) + 1;
    return 1;
}
