/* Stand-in for Windows' kernel32 (built as libkernel32.so): GetCurrentProcess and CloseHandle, as
   declared in 001 frmEditUser.vb/frmRestrictedSites.vb, 005 Installer1.vb and 007 frmUninstall.vb, and
   ProcessIdToSessionId, as declared in 002 FrmMain.UsageLog.vb. */
#include <stdio.h>
#include <sys/stat.h>

/* The pseudo-handle of the calling process, as on Windows: (HANDLE)-1. */
void *GetCurrentProcess(void)
{
    return (void *)-1;
}

/* The token handles of advapi32's OpenProcessToken hold nothing to release. */
int CloseHandle(void *handle)
{
    (void)handle;
    return 1;
}

/* The session of a process is the account that owns it (the uid of /proc/<pid>), so the
   processes of one account share one session; 0 (failure) when the process is gone. */
int ProcessIdToSessionId(unsigned int pid, unsigned int *session)
{
    char path[32];
    struct stat st;
    snprintf(path, sizeof path, "/proc/%u", pid);
    if (stat(path, &st) != 0)
        return 0;
    *session = st.st_uid;
    return 1;
}
