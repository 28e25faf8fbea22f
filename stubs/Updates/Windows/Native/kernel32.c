/* Stand-in for kernel32.dll (built as libkernel32.so): GetCurrentProcess, GetVersionExA and
   FormatMessageA, the calls the updater makes. */
#include <stdio.h>
#include <string.h>
#include <sys/utsname.h>

typedef struct {
    unsigned int dwOSVersionInfoSize, dwMajorVersion, dwMinorVersion, dwBuildNumber, dwPlatformId;
    char szCSDVersion[128];
} OSVERSIONINFOA;

/* The pseudo handle of the calling process, as on Windows. */
void *GetCurrentProcess(void) { return (void *)-1; }

/* Reports the running kernel's version on the NT platform (2); the service pack text is empty. */
short GetVersionExA(OSVERSIONINFOA *info)
{
    struct utsname u;
    unsigned int major = 0, minor = 0, build = 0;
    if (info == NULL || info->dwOSVersionInfoSize < sizeof(OSVERSIONINFOA))
        return 0;
    if (uname(&u) == 0)
        sscanf(u.release, "%u.%u.%u", &major, &minor, &build);
    info->dwMajorVersion = major;
    info->dwMinorVersion = minor;
    info->dwBuildNumber = build;
    info->dwPlatformId = 2;
    info->szCSDVersion[0] = 0;
    return 1;
}

/* FORMAT_MESSAGE_FROM_SYSTEM: the text of a Win32 error code, for the codes the updater meets. */
unsigned int FormatMessageA(unsigned int flags, const void *source, unsigned int id, unsigned int lang,
                            char *buffer, unsigned int size, void *args)
{
    const char *text = NULL;
    (void)source; (void)lang; (void)args;
    if (!(flags & 0x1000) || buffer == NULL || size == 0)
        return 0;
    switch (id) {
    case 0: text = "The operation completed successfully."; break;
    case 2: text = "The system cannot find the file specified."; break;
    case 5: text = "Access is denied."; break;
    case 6: text = "The handle is invalid."; break;
    case 87: text = "The parameter is incorrect."; break;
    case 1400: text = "Invalid window handle."; break;
    case 1605: text = "This action is only valid for products that are currently installed."; break;
    case 1603: text = "Fatal error during installation."; break;
    default: return 0;
    }
    snprintf(buffer, size, "%s\r\n", text);
    return (unsigned int)strlen(buffer);
}
