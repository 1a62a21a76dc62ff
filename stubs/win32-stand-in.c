/*
 * Windows API stand-in: the functions WindowsTweaker imports from kernel32, psapi, user32,
 * advapi32 and ntdll, for running it under Mono on Linux (stubs/windows-host.sh maps those DLLs
 * here). Each does what it really can on Linux (memory figures from sysinfo and /proc/meminfo)
 * and otherwise reports success plainly.
 */
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/sysinfo.h>
#include <unistd.h>

typedef struct {
    uint32_t dwLength, dwMemoryLoad;
    uint64_t ullTotalPhys, ullAvailPhys, ullTotalPageFile, ullAvailPageFile;
    uint64_t ullTotalVirtual, ullAvailVirtual, ullAvailExtendedVirtual;
} MEMORYSTATUSEX;

/* A /proc/meminfo figure in bytes, or 0 when it is missing. */
static uint64_t meminfo(const char *name)
{
    char line[256];
    unsigned long long kb = 0;
    size_t n = strlen(name);
    FILE *f = fopen("/proc/meminfo", "r");
    if (!f) return 0;
    while (fgets(line, sizeof line, f))
        if (strncmp(line, name, n) == 0 && line[n] == ':') { sscanf(line + n + 1, "%llu", &kb); break; }
    fclose(f);
    return (uint64_t)kb * 1024;
}

int GlobalMemoryStatusEx(MEMORYSTATUSEX *m)
{
    struct sysinfo si;
    if (!m || m->dwLength != sizeof *m || sysinfo(&si) != 0) return 0;
    m->ullTotalPhys = meminfo("MemTotal");
    m->ullAvailPhys = meminfo("MemAvailable");
    m->ullTotalPageFile = m->ullTotalPhys + (uint64_t)si.totalswap * si.mem_unit;
    m->ullAvailPageFile = m->ullAvailPhys + (uint64_t)si.freeswap * si.mem_unit;
    m->ullTotalVirtual = m->ullAvailVirtual = (uint64_t)1 << 47;
    m->ullAvailExtendedVirtual = 0;
    m->dwMemoryLoad = m->ullTotalPhys ? (uint32_t)(100 - m->ullAvailPhys * 100 / m->ullTotalPhys) : 0;
    return 1;
}

typedef struct {
    uint32_t cb;
    size_t CommitTotal, CommitLimit, CommitPeak, PhysicalTotal, PhysicalAvailable;
    size_t SystemCache, KernelTotal, KernelPaged, KernelNonpaged, PageSize;
    uint32_t HandleCount, ProcessCount, ThreadCount;
} PERFORMANCE_INFORMATION;

/* Page counts from /proc/meminfo; the system cache is the page cache and buffers. */
int GetPerformanceInfo(PERFORMANCE_INFORMATION *p, uint32_t cb)
{
    size_t page = (size_t)sysconf(_SC_PAGESIZE);
    if (!p || cb < sizeof *p) return 0;
    memset(p, 0, sizeof *p);
    p->cb = sizeof *p;
    p->PageSize = page;
    p->CommitTotal = meminfo("Committed_AS") / page;
    p->CommitLimit = p->CommitPeak = meminfo("CommitLimit") / page;
    p->PhysicalTotal = meminfo("MemTotal") / page;
    p->PhysicalAvailable = meminfo("MemAvailable") / page;
    p->SystemCache = (meminfo("Cached") + meminfo("Buffers")) / page;
    p->KernelNonpaged = meminfo("Slab") / page;
    p->KernelTotal = p->KernelNonpaged;
    return 1;
}

/* Nothing to trim, no privilege to enable, no standby list to purge: success, plainly. */
int EmptyWorkingSet(void *process) { (void)process; return 1; }
int RtlAdjustPrivilege(uint32_t privilege, unsigned char enable, unsigned char thread, unsigned char *was)
{
    (void)privilege; (void)enable; (void)thread;
    if (was) *was = 0;
    return 0;
}
int NtSetSystemInformation(int cls, void *info, uint32_t length) { (void)cls; (void)info; (void)length; return 0; }
int UpdatePerUserSystemParameters(void) { return 1; }
