/* Stand-in for the Windows spooler's winspool.drv, built into libwinspool.drv.so, which Mono
 * loads for it. It holds only OpenPrinterA, GetPrinterDataA and ClosePrinter, and knows one
 * printer server: this machine, named as \\NAME. Its DefaultSpoolDirectory is the folder that
 * the environment variable DEFAULT_SPOOL_DIRECTORY names. */
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_HANDLE 6
#define ERROR_MORE_DATA 234
#define MAX_HANDLES 64

static int open_handles[MAX_HANDLES];

static int is_open(int handle)
{
    return handle > 0 && handle < MAX_HANDLES && open_handles[handle];
}

int OpenPrinterA(const char *name, int *handle, void *defaults)
{
    char host[256];
    int h;

    (void)defaults;
    if (name == NULL || strncmp(name, "\\\\", 2) != 0 || gethostname(host, sizeof host) != 0
        || strcasecmp(name + 2, host) != 0)
        return 0;
    for (h = 1; h < MAX_HANDLES; h++) {
        if (!open_handles[h]) {
            open_handles[h] = 1;
            *handle = h;
            return 1;
        }
    }
    return 0;
}

int GetPrinterDataA(int handle, const char *value_name, int *type, char *data, int size,
                    int *needed)
{
    const char *folder = getenv("DEFAULT_SPOOL_DIRECTORY");
    int length;

    if (!is_open(handle))
        return ERROR_INVALID_HANDLE;
    if (value_name == NULL || strcmp(value_name, "DefaultSpoolDirectory") != 0 || folder == NULL)
        return ERROR_FILE_NOT_FOUND;
    length = (int)strlen(folder) + 1;
    *type = 1; /* REG_SZ */
    *needed = length;
    if (length > size)
        return ERROR_MORE_DATA;
    memcpy(data, folder, length);
    return 0;
}

int ClosePrinter(int handle)
{
    if (!is_open(handle))
        return 0;
    open_handles[handle] = 0;
    return 1;
}
