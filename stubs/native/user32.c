/* Stand-in for Windows' user32.dll (built as libuser32.so): ExitWindowsEx, as declared in
   002 FrmMain.vb. Ending the session of this machine is not done here: the request is recorded
   in the stand-ins' log (see hostlog.h) and reported as accepted. */
#include "hostlog.h"

int ExitWindowsEx(int uFlags, int dwReason)
{
    host_log("ExitWindowsEx uFlags=%d dwReason=%d", uFlags, dwReason);
    return 1;
}
