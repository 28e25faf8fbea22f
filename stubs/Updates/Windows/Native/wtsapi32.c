/* Stand-in for wtsapi32.dll (built as libwtsapi32.so): WTSEnumerateProcesses over /proc, one entry per
   running process with its session (0), id, name and the owner's SID (see advapi32.c for the SID form),
   and WTSFreeMemory. The entries are WTS_PROCESS_INFO records: SessionId, ProcessId, pProcessName,
   pUserSid. */
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

typedef struct {
    unsigned char Revision, SubAuthorityCount, IdentifierAuthority[6];
    unsigned int SubAuthority[2];
} UNIX_SID;

typedef struct {
    unsigned int SessionId;
    unsigned int ProcessId;
    char *pProcessName;
    void *pUserSid;
} WTS_PROCESS_INFO;

typedef struct {
    WTS_PROCESS_INFO info;
    UNIX_SID sid;
    char name[64];
} ENTRY;

void *WTSOpenServer(const char *name) { (void)name; return (void *)0; }
void WTSCloseServer(void *server) { (void)server; }

/* The whole result is one block: the WTS_PROCESS_INFO array first, then each entry's SID and name. */
int WTSEnumerateProcesses(void *server, unsigned int reserved, unsigned int version, WTS_PROCESS_INFO **info, unsigned int *count)
{
    DIR *proc;
    struct dirent *d;
    unsigned int n = 0, capacity = 64, i;
    ENTRY *entries;
    char *block;
    (void)server; (void)reserved;
    if (version != 1 || info == NULL || count == NULL) return 0;
    proc = opendir("/proc");
    if (proc == NULL) return 0;
    entries = malloc(capacity * sizeof(ENTRY));
    while (entries && (d = readdir(proc)) != NULL) {
        char path[300];
        struct stat st;
        FILE *f;
        char *end;
        unsigned long pid = strtoul(d->d_name, &end, 10);
        if (*end != 0 || pid == 0) continue;
        snprintf(path, sizeof path, "/proc/%lu", pid);
        if (stat(path, &st) != 0) continue;
        if (n == capacity) {
            ENTRY *bigger = realloc(entries, (capacity *= 2) * sizeof(ENTRY));
            if (bigger == NULL) break;
            entries = bigger;
        }
        memset(&entries[n], 0, sizeof(ENTRY));
        entries[n].info.ProcessId = (unsigned int)pid;
        entries[n].sid.Revision = 1;
        entries[n].sid.SubAuthorityCount = 2;
        entries[n].sid.IdentifierAuthority[5] = 22;
        entries[n].sid.SubAuthority[0] = 1;
        entries[n].sid.SubAuthority[1] = (unsigned int)st.st_uid;
        snprintf(path, sizeof path, "/proc/%lu/comm", pid);
        f = fopen(path, "r");
        if (f) {
            if (fgets(entries[n].name, sizeof entries[n].name, f))
                entries[n].name[strcspn(entries[n].name, "\n")] = 0;
            fclose(f);
        }
        n++;
    }
    closedir(proc);
    if (entries == NULL) return 0;
    block = malloc(n * (sizeof(WTS_PROCESS_INFO) + sizeof(UNIX_SID) + 64) + 1);
    if (block == NULL) { free(entries); return 0; }
    for (i = 0; i < n; i++) {
        WTS_PROCESS_INFO *out = (WTS_PROCESS_INFO *)block + i;
        UNIX_SID *sid = (UNIX_SID *)(block + n * sizeof(WTS_PROCESS_INFO)) + i;
        char *name = block + n * (sizeof(WTS_PROCESS_INFO) + sizeof(UNIX_SID)) + i * 64;
        *sid = entries[i].sid;
        memcpy(name, entries[i].name, 64);
        *out = entries[i].info;
        out->pUserSid = sid;
        out->pProcessName = name;
    }
    free(entries);
    *info = (WTS_PROCESS_INFO *)block;
    *count = n;
    return 1;
}

int WTSEnumerateProcessesA(void *server, unsigned int reserved, unsigned int version, WTS_PROCESS_INFO **info, unsigned int *count)
{
    return WTSEnumerateProcesses(server, reserved, version, info, count);
}

/* The same with UTF-16 process names: each name is widened in place (its 64 bytes hold 31 characters). */
int WTSEnumerateProcessesW(void *server, unsigned int reserved, unsigned int version, WTS_PROCESS_INFO **info, unsigned int *count)
{
    unsigned int i;
    int c;
    if (!WTSEnumerateProcesses(server, reserved, version, info, count)) return 0;
    for (i = 0; i < *count; i++) {
        char *name = (*info)[i].pProcessName;
        unsigned short wide[32];
        for (c = 0; c < 31 && name[c]; c++) wide[c] = (unsigned char)name[c];
        wide[c] = 0;
        memcpy(name, wide, sizeof wide);
    }
    return 1;
}

void WTSFreeMemory(void *memory) { free(memory); }
