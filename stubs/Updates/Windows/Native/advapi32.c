/* Stand-in for advapi32.dll (built as libadvapi32.so): the token privilege calls, which succeed, and
   the SID lookup that turns a WTS process entry's user SID into an account name. A SID here is the
   Unix user id: a SID structure S-1-22-1-<uid> (revision 1, authority 22, sub-authorities 1 and uid),
   the form WTSEnumerateProcesses hands out. */
#include <pwd.h>
#include <stdio.h>
#include <string.h>
#include <stdlib.h>

typedef struct {
    unsigned char Revision, SubAuthorityCount, IdentifierAuthority[6];
    unsigned int SubAuthority[2];
} UNIX_SID;

int OpenProcessToken(void *process, unsigned int access, void **token)
{
    (void)process; (void)access;
    if (token) *token = (void *)-2;
    return 1;
}

int LookupPrivilegeValue(const char *system, const char *name, long long *luid)
{
    (void)system;
    if (luid == NULL || name == NULL) return 0;
    *luid = strcmp(name, "SeShutdownPrivilege") == 0 ? 19 : 0;
    return 1;
}

int AdjustTokenPrivileges(void *token, int disableAll, void *newState, unsigned int length, void *previous, void *returnLength)
{
    (void)token; (void)disableAll; (void)newState; (void)length; (void)previous; (void)returnLength;
    return 1;
}

int IsValidSid(const void *sid)
{
    const UNIX_SID *s = sid;
    return s != NULL && s->Revision == 1 && s->SubAuthorityCount == 2 && s->IdentifierAuthority[5] == 22;
}

unsigned int GetLengthSid(const void *sid) { return IsValidSid(sid) ? sizeof(UNIX_SID) : 0; }

/* name and domain are ANSI buffers; their sizes are counts in characters, updated on return. */
static int lookup(const void *sid, char *name, unsigned int *nameSize, char *domain, unsigned int *domainSize, int *use)
{
    const UNIX_SID *s = sid;
    struct passwd *pw;
    char user[64];
    const char *host = "LOCAL";
    if (!IsValidSid(sid) || nameSize == NULL || domainSize == NULL) return 0;
    pw = getpwuid((uid_t)s->SubAuthority[1]);
    if (pw) snprintf(user, sizeof user, "%s", pw->pw_name);
    else snprintf(user, sizeof user, "%u", s->SubAuthority[1]);
    if (name == NULL || domain == NULL || *nameSize <= strlen(user) || *domainSize <= strlen(host)) {
        *nameSize = (unsigned int)strlen(user) + 1;
        *domainSize = (unsigned int)strlen(host) + 1;
        return 0;
    }
    strcpy(name, user);
    strcpy(domain, host);
    *nameSize = (unsigned int)strlen(user);
    *domainSize = (unsigned int)strlen(host);
    if (use) *use = 1; /* SidTypeUser */
    return 1;
}

int LookupAccountSid(const char *system, const void *sid, char *name, unsigned int *nameSize, char *domain, unsigned int *domainSize, int *use)
{
    (void)system;
    return lookup(sid, name, nameSize, domain, domainSize, use);
}

int LookupAccountSidA(const char *system, const void *sid, char *name, unsigned int *nameSize, char *domain, unsigned int *domainSize, int *use)
{
    (void)system;
    return lookup(sid, name, nameSize, domain, domainSize, use);
}

/* "S-1-22-1-<uid>" in memory from LocalAlloc; the caller frees it with LocalFree (kernel32 on
   Windows; here free() through this library's LocalFree). */
/* The same with UTF-16 buffers. */
int LookupAccountSidW(const unsigned short *system, const void *sid, unsigned short *name, unsigned int *nameSize, unsigned short *domain, unsigned int *domainSize, int *use)
{
    char n[256], d[256];
    unsigned int ns = sizeof n, ds = sizeof d, i;
    unsigned int wantName = nameSize ? *nameSize : 0, wantDomain = domainSize ? *domainSize : 0;
    (void)system;
    if (!lookup(sid, n, &ns, d, &ds, use)) {
        if (nameSize && domainSize && IsValidSid(sid)) { *nameSize = ns; *domainSize = ds; }
        return 0;
    }
    if (name == NULL || domain == NULL || wantName <= ns || wantDomain <= ds) {
        *nameSize = ns + 1;
        *domainSize = ds + 1;
        return 0;
    }
    for (i = 0; i <= ns; i++) name[i] = (unsigned char)n[i];
    for (i = 0; i <= ds; i++) domain[i] = (unsigned char)d[i];
    *nameSize = ns;
    *domainSize = ds;
    return 1;
}

int ConvertSidToStringSid(const void *sid, char **text)
{
    const UNIX_SID *s = sid;
    if (!IsValidSid(sid) || text == NULL) return 0;
    *text = malloc(48);
    if (*text == NULL) return 0;
    snprintf(*text, 48, "S-1-22-%u-%u", s->SubAuthority[0], s->SubAuthority[1]);
    return 1;
}

int ConvertSidToStringSidA(const void *sid, char **text) { return ConvertSidToStringSid(sid, text); }

void *LocalFree(void *memory) { free(memory); return NULL; }
