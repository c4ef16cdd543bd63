/* Stand-in for InternetGetConnectedState of wininet.dll, a Windows DLL that is not to be had here.
   Built as libwininet.so beside the program, where Mono finds it for "wininet.dll". It reports a LAN
   connection (flag 2) while a network interface other than loopback is up, and none otherwise. */
#include <ifaddrs.h>
#include <net/if.h>

int InternetGetConnectedState(int *flags, int reserved)
{
    struct ifaddrs *list, *entry;
    *flags = 0;
    if (getifaddrs(&list) != 0)
        return 0;
    for (entry = list; entry; entry = entry->ifa_next)
        if ((entry->ifa_flags & IFF_UP) && !(entry->ifa_flags & IFF_LOOPBACK))
            *flags = 2;
    freeifaddrs(list);
    return *flags != 0;
}
