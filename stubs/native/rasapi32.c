/* Stand-in for Windows' rasapi32.dll / RASAPI32 (built as librasapi32.so and libRASAPI32.so):
   RasEnumConnections, RasHangUp, RasGetConnectStatus, as declared in 002 RAS.vb. This machine has
   no dial-up (RAS) connections, so the list is empty and no connection handle is valid. */

#define ERROR_INVALID_HANDLE 6

int RasEnumConnections(void *lprasconn, int *lpcb, int *lpcConnections)
{
    (void)lprasconn;
    (void)lpcb;
    *lpcConnections = 0;
    return 0;
}

unsigned int RasHangUp(void *hrasconn)
{
    (void)hrasconn;
    return ERROR_INVALID_HANDLE;
}

int RasGetConnectStatus(void *hrasconn, void *lprasconnstatus)
{
    (void)hrasconn;
    (void)lprasconnstatus;
    return ERROR_INVALID_HANDLE;
}
