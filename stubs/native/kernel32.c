/* Stand-in for Windows' kernel32 (built as libkernel32.so): GetCurrentProcess, as declared in
   001 frmEditUser.vb/frmRestrictedSites.vb, 005 Installer1.vb and 007 frmUninstall.vb. */

/* The pseudo-handle of the calling process, as on Windows: (HANDLE)-1. */
void *GetCurrentProcess(void)
{
    return (void *)-1;
}
