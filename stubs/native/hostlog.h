/* Shared by the Win32 DLL stand-ins: appends one line to the stand-ins' log, the file named by
   WINDOWS_HOST_LOG or else /tmp/windows-host.log (the tools in stubs/bin write there too). */
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <time.h>

static void host_log(const char *fmt, ...)
{
    const char *name = getenv("WINDOWS_HOST_LOG");
    FILE *f = fopen(name && *name ? name : "/tmp/windows-host.log", "a");
    time_t now = time(NULL);
    char stamp[32];
    va_list ap;
    if (!f)
        return;
    strftime(stamp, sizeof stamp, "%Y-%m-%d %H:%M:%S", localtime(&now));
    fprintf(f, "%s ", stamp);
    va_start(ap, fmt);
    vfprintf(f, fmt, ap);
    va_end(ap);
    fputc('\n', f);
    fclose(f);
}
