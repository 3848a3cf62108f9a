/* Stand-in for winspool.drv, the Windows print spooler, which is not to be had here: the
   functions that the program calls. Built as libwinspool.drv.so beside the program.
   The printers are those in the file that SPOOLER_PRINTERS names, one a line:
   name<TAB>port<TAB>attributes (a number; 0x800 bidirectional, 0x400 work offline). */
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_INVALID_LEVEL 124
#define ERROR_INVALID_PRINTER_NAME 1801
#define MAX_PRINTERS 128

typedef struct {
    char name[256];
    char port[64];
    int attributes;
} printer;

typedef struct {
    char *pPrinterName;
    char *pPortName;
    int Attributes;
    int DeviceNotSelectedTimeout;
    int TransmissionRetryTimeout;
} PRINTER_INFO_5;

static int load_printers(printer *list)
{
    const char *path = getenv("SPOOLER_PRINTERS");
    FILE *f = path ? fopen(path, "r") : NULL;
    char line[512];
    int n = 0;

    if (!f)
        return 0;
    while (n < MAX_PRINTERS && fgets(line, sizeof line, f))
        if (sscanf(line, "%255[^\t\n]\t%63[^\t\n]\t%i", list[n].name, list[n].port,
                   &list[n].attributes) == 3)
            n++;
    fclose(f);
    return n;
}

/* Fills buf with n PRINTER_INFO_5 records followed by their strings, or reports the size that
   is needed when buf is too small. */
static int fill_info5(const printer *list, int n, unsigned char *buf, int cbBuf, int *pcbNeeded)
{
    PRINTER_INFO_5 *info = (PRINTER_INFO_5 *)buf;
    char *text = (char *)(info + n);
    int needed = n * (int)sizeof(PRINTER_INFO_5);
    int i;

    for (i = 0; i < n; i++)
        needed += (int)(strlen(list[i].name) + strlen(list[i].port) + 2);
    *pcbNeeded = needed;
    if (cbBuf < needed) {
        errno = ERROR_INSUFFICIENT_BUFFER;
        return 0;
    }
    for (i = 0; i < n; i++) {
        memset(&info[i], 0, sizeof info[i]);
        info[i].Attributes = list[i].attributes;
        info[i].pPrinterName = strcpy(text, list[i].name);
        text += strlen(text) + 1;
        info[i].pPortName = strcpy(text, list[i].port);
        text += strlen(text) + 1;
    }
    return 1;
}

int OpenPrinter(const char *pPrinterName, void **phPrinter, void *pDefault)
{
    printer list[MAX_PRINTERS];
    int n = load_printers(list), i;

    (void)pDefault;
    for (i = 0; i < n; i++)
        if (pPrinterName && strcmp(list[i].name, pPrinterName) == 0) {
            *phPrinter = malloc(sizeof(printer));
            memcpy(*phPrinter, &list[i], sizeof(printer));
            return 1;
        }
    errno = ERROR_INVALID_PRINTER_NAME;
    return 0;
}

int GetPrinter(void *hPrinter, int Level, unsigned char *pPrinter, int cbBuf, int *pcbNeeded)
{
    if (Level != 5) {
        errno = ERROR_INVALID_LEVEL;
        return 0;
    }
    return fill_info5((const printer *)hPrinter, 1, pPrinter, cbBuf, pcbNeeded);
}

int ClosePrinter(void *hPrinter)
{
    free(hPrinter);
    return 1;
}

int EnumPrinters(int Flags, const char *Name, int Level, unsigned char *pPrinterEnum, int cbBuf,
                 int *pcbNeeded, int *pcReturned)
{
    printer list[MAX_PRINTERS];
    int n = load_printers(list);

    (void)Flags;
    (void)Name;
    *pcReturned = 0;
    if (Level != 5) {
        errno = ERROR_INVALID_LEVEL;
        return 0;
    }
    if (!fill_info5(list, n, pPrinterEnum, cbBuf, pcbNeeded))
        return 0;
    *pcReturned = n;
    return 1;
}
