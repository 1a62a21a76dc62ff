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

int EmptyWorkingSet(void *process) { (void)process; return 1; }
int UpdatePerUserSystemParameters(void) { return 1; }
