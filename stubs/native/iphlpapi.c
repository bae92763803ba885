/* Stand-in for Windows' iphlpapi.dll (built as libiphlpapi.so): IcmpCreateFile, IcmpSendEcho,
   IcmpCloseHandle, as declared in 008 Ping.vb. IcmpSendEcho sends a real ICMP echo request
   (a datagram ICMP socket where the system allows one, otherwise a raw socket, which needs root)
   and waits for the reply, filling the ICMP_ECHO_REPLY as Windows does. */
#include <arpa/inet.h>
#include <netinet/in.h>
#include <netinet/ip.h>
#include <netinet/ip_icmp.h>
#include <poll.h>
#include <stdint.h>
#include <string.h>
#include <sys/socket.h>
#include <sys/time.h>
#include <unistd.h>

typedef struct {
    uint8_t Ttl, Tos, Flags, OptionsSize;
    void *OptionsData;
} IP_OPTION_INFORMATION;

typedef struct {
    uint32_t Address;
    uint32_t Status;
    uint32_t RoundTripTime;
    uint16_t DataSize;
    uint16_t Reserved;
    void *Data;
    IP_OPTION_INFORMATION Options;
} ICMP_ECHO_REPLY;

/* A handle is the socket descriptor plus one, so that no valid handle is 0; -1 is
   INVALID_HANDLE_VALUE. raw_socket[descriptor] says whether that socket is a raw one. */
static int raw_socket[1024];

intptr_t IcmpCreateFile(void)
{
    int s = socket(AF_INET, SOCK_DGRAM, IPPROTO_ICMP), raw = 0;
    if (s < 0) {
        s = socket(AF_INET, SOCK_RAW, IPPROTO_ICMP);
        raw = 1;
    }
    if (s < 0 || s >= 1024)
        return -1;
    raw_socket[s] = raw;
    return s + 1;
}

int IcmpCloseHandle(intptr_t handle)
{
    return handle > 0 && close((int)handle - 1) == 0;
}

static uint16_t checksum(const void *data, size_t len)
{
    const uint8_t *p = data;
    uint32_t sum = 0;
    for (; len > 1; p += 2, len -= 2)
        sum += (uint32_t)(p[0] << 8 | p[1]);
    if (len)
        sum += (uint32_t)(p[0] << 8);
    while (sum >> 16)
        sum = (sum & 0xffff) + (sum >> 16);
    return htons((uint16_t)~sum);
}

static long elapsed_ms(const struct timeval *since)
{
    struct timeval now;
    gettimeofday(&now, NULL);
    return (now.tv_sec - since->tv_sec) * 1000 + (now.tv_usec - since->tv_usec) / 1000;
}

/* Returns the number of replies (1), or 0 when none came within timeout milliseconds. */
int IcmpSendEcho(intptr_t handle, uint32_t destination, const char *requestData, int requestSize,
                 IP_OPTION_INFORMATION *options, ICMP_ECHO_REPLY *reply, int replySize, int timeout)
{
    static uint16_t sequence;
    uint8_t packet[65536];
    struct icmphdr *icmp = (struct icmphdr *)packet;
    struct sockaddr_in to = {0}, from;
    socklen_t fromlen = sizeof from;
    struct timeval start;
    int s = (int)handle - 1, ttl, raw;
    uint16_t id = (uint16_t)getpid(), seq = ++sequence;

    if (handle <= 0 || requestSize < 0 || requestSize > 65000 ||
        replySize < (int)sizeof *reply + requestSize)
        return 0;
    raw = raw_socket[s];
    if (options && options->Ttl) {
        ttl = options->Ttl;
        setsockopt(s, IPPROTO_IP, IP_TTL, &ttl, sizeof ttl);
    }
    memset(icmp, 0, sizeof *icmp);
    icmp->type = ICMP_ECHO;
    icmp->un.echo.id = htons(id);
    icmp->un.echo.sequence = htons(seq);
    memcpy(packet + sizeof *icmp, requestData, (size_t)requestSize);
    icmp->checksum = checksum(packet, sizeof *icmp + (size_t)requestSize);
    to.sin_family = AF_INET;
    to.sin_addr.s_addr = destination; /* already in network byte order */
    gettimeofday(&start, NULL);
    if (sendto(s, packet, sizeof *icmp + (size_t)requestSize, 0, (struct sockaddr *)&to, sizeof to) < 0)
        return 0;

    for (;;) {
        struct pollfd pfd = {s, POLLIN, 0};
        long left = timeout - elapsed_ms(&start);
        ssize_t n;
        size_t header = 0;
        if (left < 0 || poll(&pfd, 1, (int)left) <= 0)
            return 0;
        n = recvfrom(s, packet, sizeof packet, 0, (struct sockaddr *)&from, &fromlen);
        if (n <= 0)
            continue;
        if (raw) /* a raw socket hands over the IP header too */
            header = (size_t)((packet[0] & 0x0f) * 4);
        if ((size_t)n < header + sizeof *icmp)
            continue;
        icmp = (struct icmphdr *)(packet + header);
        /* a datagram socket sets the identifier itself and passes on only its own replies */
        if (icmp->type != ICMP_ECHOREPLY || ntohs(icmp->un.echo.sequence) != seq ||
            (raw && ntohs(icmp->un.echo.id) != id))
            continue;
        memset(reply, 0, sizeof *reply);
        reply->Address = from.sin_addr.s_addr;
        reply->Status = 0; /* IP_SUCCESS */
        reply->RoundTripTime = (uint32_t)elapsed_ms(&start);
        n -= (ssize_t)(header + sizeof *icmp);
        if (n > replySize - (ssize_t)sizeof *reply)
            n = replySize - (ssize_t)sizeof *reply;
        reply->DataSize = (uint16_t)n;
        reply->Data = (char *)reply + sizeof *reply;
        memcpy(reply->Data, (char *)icmp + sizeof *icmp, reply->DataSize);
        reply->Options.Ttl = raw ? packet[8] : 0;
        return 1;
    }
}
