/* Stand-in for Windows' wininet.dll, which Mono lacks: only InternetGetConnectedState, as PelreRex's URLHelper calls
   it. It answers this machine's real state: connected through a LAN (0x2) while a network interface other than
   loopback is up and running with an address, else offline (0x20). Built by PelreRex.csproj into libwininet.so. */
#include <ifaddrs.h>
#include <net/if.h>

int InternetGetConnectedState(int *flags, int reserved)
{
    struct ifaddrs *list, *i;
    int connected = 0;
    if (getifaddrs(&list) == 0)
    {
        for (i = list; i; i = i->ifa_next)
            if (i->ifa_addr && (i->ifa_flags & IFF_UP) && (i->ifa_flags & IFF_RUNNING) && !(i->ifa_flags & IFF_LOOPBACK))
                connected = 1;
        freeifaddrs(list);
    }
    *flags = connected ? 0x2 : 0x20;
    return connected;
}
