/* Stand-in for Windows' wininet.dll (built as libwininet.so): InternetGetConnectedState, as
   declared in 002 RAS.vb. Connected over the LAN when a network interface other than loopback
   is up; there is never a modem or proxy connection. */
#include <ifaddrs.h>
#include <net/if.h>

#define INTERNET_CONNECTION_LAN 0x02

int InternetGetConnectedState(int *lpdwFlags, int dwReserved)
{
    struct ifaddrs *list, *i;
    int up = 0;
    (void)dwReserved;
    if (getifaddrs(&list) == 0) {
        for (i = list; i; i = i->ifa_next)
            if ((i->ifa_flags & IFF_UP) && !(i->ifa_flags & IFF_LOOPBACK))
                up = 1;
        freeifaddrs(list);
    }
    *lpdwFlags = up ? INTERNET_CONNECTION_LAN : 0;
    return up;
}
