/*
 * Stand-in for the Windows DLLs (kernel32, user32, shell32, mpr, netapi32) that the program declares, for running
 * under Mono on Linux. ChainCopy2.exe.config maps those DLL names to this library (dllmap.config).
 * Only the calls the program makes are here. The clock calls do the real work; the window-manager
 * calls are a plain stand-in with no effect; there are no shell icons here.
 */
#include <dirent.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

/* kernel32 */
static int64_t now_ns(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (int64_t)ts.tv_sec * 1000000000 + ts.tv_nsec;
}

int32_t GetTickCount(void) { return (int32_t)(uint32_t)(now_ns() / 1000000); }
int64_t QueryPerformanceCounter(int64_t *count) { *count = now_ns(); return 1; }
int64_t QueryPerformanceFrequency(int64_t *freq) { *freq = 1000000000; return 1; }
void Sleep(int32_t ms) { usleep((useconds_t)(ms * 1000)); }

/* user32: there is no Windows window manager here, so these change nothing. */
int32_t GetWindowThreadProcessId(void *hwnd, int32_t *pid) { (void)hwnd; (void)pid; return 0; }
int32_t AttachThreadInput(int32_t a, int32_t b, int32_t attach) { (void)a; (void)b; (void)attach; return 0; }
int32_t SetForegroundWindow(void *hwnd) { (void)hwnd; return 0; }
void *GetForegroundWindow(void) { return 0; }
int32_t SystemParametersInfoA(int32_t action, int32_t param, int32_t pv, int32_t ini) { (void)action; (void)param; (void)pv; (void)ini; return 0; }
int32_t GetWindowLongA(void *hwnd, int32_t index) { (void)hwnd; (void)index; return 0; }
int32_t SetWindowLongA(void *hwnd, int32_t index, int32_t value) { (void)hwnd; (void)index; (void)value; return 0; }
int32_t SetLayeredWindowAttributes(void *hwnd, int32_t key, int32_t alpha, int32_t flags) { (void)hwnd; (void)key; (void)alpha; (void)flags; return 0; }

/* shell32: no icons exist here, so none is found and SHGetFileInfo fails. */
int32_t ExtractIconExA(const char *file, int32_t index, void **large, void **small, int32_t n)
{
    (void)file; (void)index; (void)n;
    *large = 0;
    *small = 0;
    return 0;
}
void *SHGetFileInfo(const char *path, int32_t attributes, void *info, int32_t size, int32_t flags)
{
    (void)path; (void)attributes; (void)info; (void)size; (void)flags;
    return 0;
}

/*
 * mpr, netapi32: there is no Windows network here. The folder named by WINSTUB_NETWORK stands in
 * for it: its subfolders are the computers of the workgroup, theirs the computers' shares. The
 * workgroup is named by WINSTUB_WORKGROUP ("WORKGROUP" when unset).
 */
typedef struct {
    uint32_t scope, type, display_type, usage;
    char *local_name, *remote_name, *comment, *provider;
} NETRESOURCEA;

typedef struct {
    DIR *dir;
    char prefix[512];
} NETENUM;

int32_t WNetOpenEnumA(int32_t scope, int32_t type, int32_t usage, NETRESOURCEA *parent, void **handle)
{
    const char *root = getenv("WINSTUB_NETWORK");
    char path[1024];
    NETENUM *e;
    DIR *dir;
    (void)scope; (void)type; (void)usage;
    if (root == NULL || parent == NULL || parent->remote_name == NULL)
        return 1222; /* ERROR_NO_NETWORK */
    if (strncmp(parent->remote_name, "\\\\", 2) == 0)
        snprintf(path, sizeof path, "%s/%s", root, parent->remote_name + 2);
    else
        snprintf(path, sizeof path, "%s", root);
    dir = opendir(path);
    if (dir == NULL)
        return 53; /* ERROR_BAD_NETPATH */
    e = calloc(1, sizeof *e);
    e->dir = dir;
    if (strncmp(parent->remote_name, "\\\\", 2) == 0)
        snprintf(e->prefix, sizeof e->prefix, "%s\\", parent->remote_name);
    else
        snprintf(e->prefix, sizeof e->prefix, "\\\\");
    *handle = e;
    return 0;
}

int32_t WNetEnumResourceA(void *handle, int32_t *count, void *buffer, int32_t *size)
{
    NETENUM *e = handle;
    NETRESOURCEA *out = buffer;
    char *strings = (char *)buffer + *size;
    int32_t n = 0;
    struct dirent *d;
    while ((*count < 0 || n < *count) && (d = readdir(e->dir)) != NULL) {
        size_t len;
        if (d->d_name[0] == '.' || d->d_type != DT_DIR)
            continue;
        len = strlen(e->prefix) + strlen(d->d_name) + 1;
        if ((char *)(out + n + 1) > strings - len)
            break;
        strings -= len;
        snprintf(strings, len, "%s%s", e->prefix, d->d_name);
        memset(&out[n], 0, sizeof out[n]);
        out[n].scope = 2;
        out[n].type = 1;
        out[n].usage = 2;
        out[n].remote_name = strings;
        n++;
    }
    *count = n;
    return n > 0 ? 0 : 259; /* ERROR_NO_MORE_ITEMS */
}

int32_t WNetCloseEnum(void *handle)
{
    NETENUM *e = handle;
    closedir(e->dir);
    free(e);
    return 0;
}

typedef struct {
    uint32_t platform_id;
    uint16_t *computer_name, *lan_group;
    uint32_t ver_major, ver_minor;
} WKSTA_INFO_100;

int32_t NetWkstaGetInfo(const uint16_t *server, int32_t level, void **buffer)
{
    const char *group = getenv("WINSTUB_WORKGROUP");
    WKSTA_INFO_100 *info;
    size_t i, len;
    (void)server;
    if (level != 100)
        return 124; /* ERROR_INVALID_LEVEL */
    if (group == NULL)
        group = "WORKGROUP";
    len = strlen(group);
    info = calloc(1, sizeof *info + (len + 1) * 2);
    info->platform_id = 500;
    info->lan_group = (uint16_t *)(info + 1);
    for (i = 0; i < len; i++)
        info->lan_group[i] = (unsigned char)group[i];
    *buffer = info;
    return 0;
}

int32_t NetApiBufferFree(void *buffer) { free(buffer); return 0; }
