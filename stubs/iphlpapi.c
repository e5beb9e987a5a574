/* Stand-in for Windows' iphlpapi.dll: SendARP only, as Mac.vb declares it. The MAC comes from
   the Linux kernel's neighbour table (/proc/net/arp); a UDP datagram to the address makes the
   kernel resolve it first. */
#include <arpa/inet.h>
#include <netinet/in.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/socket.h>
#include <unistd.h>

#define ERROR_BAD_NET_NAME 67
#define ERROR_BUFFER_OVERFLOW 111
#define ATF_COM 0x02

/* Looks the address up in /proc/net/arp; 1 and the six bytes in mac when a complete entry is there. */
static int lookup(const char *ip, unsigned char *mac)
{
    char line[256], addr[64], hw[64];
    unsigned int type, flags, m[6];
    int found = 0;
    FILE *f = fopen("/proc/net/arp", "r");
    if (!f)
        return 0;
    fgets(line, sizeof line, f); /* header */
    while (!found && fgets(line, sizeof line, f)) {
        if (sscanf(line, "%63s 0x%x 0x%x %63s", addr, &type, &flags, hw) == 4 && strcmp(addr, ip) == 0 &&
            (flags & ATF_COM) &&
            sscanf(hw, "%x:%x:%x:%x:%x:%x", &m[0], &m[1], &m[2], &m[3], &m[4], &m[5]) == 6) {
            for (int i = 0; i < 6; i++)
                mac[i] = (unsigned char)m[i];
            found = 1;
        }
    }
    fclose(f);
    return found;
}

/* DestIP holds the IPv4 address in network byte order; SrcIP is ignored, as Windows allows 0. */
int SendARP(uint32_t DestIP, int32_t SrcIP, unsigned char *pMacAddr, int32_t *PhyAddrLen)
{
    struct sockaddr_in to = { .sin_family = AF_INET, .sin_port = htons(9) };
    char ip[INET_ADDRSTRLEN];
    unsigned char mac[6];
    int found;
    (void)SrcIP;

    to.sin_addr.s_addr = DestIP;
    inet_ntop(AF_INET, &to.sin_addr, ip, sizeof ip);
    found = lookup(ip, mac);
    if (!found) {
        int s = socket(AF_INET, SOCK_DGRAM, 0);
        if (s >= 0) {
            sendto(s, "", 0, 0, (struct sockaddr *)&to, sizeof to);
            close(s);
        }
        /* Wait up to a second for the kernel to complete the entry. */
        for (int i = 0; i < 20 && !(found = lookup(ip, mac)); i++)
            usleep(50000);
    }
    if (!found)
        return ERROR_BAD_NET_NAME;
    if (*PhyAddrLen < 6)
        return ERROR_BUFFER_OVERFLOW;
    memcpy(pMacAddr, mac, 6);
    *PhyAddrLen = 6;
    return 0;
}
