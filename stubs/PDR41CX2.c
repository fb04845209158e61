/*
 * Stand-in for the printer's USB library PDR41CX2.dll, which is a Windows DLL for a device this
 * machine lacks. Built as libPDR41CX2.so, which Mono loads for "PDR41CX2.dll". It holds only the
 * functions the status monitor calls, with the signatures that CXCMD.vb declares, and acts as the
 * attached printers:
 *   PDR41CX2_PRINTERS  how many printers are attached (default 1); printer n is at slot n, SCSI 0
 *   PDR41CX2_LOG       file that gets one line for each command taken (default standard error)
 *   PDR41CX2_STATE     file that keeps the mode pages, so that settings outlive a restart
 *   gcc -shared -fPIC -o libPDR41CX2.so PDR41CX2.c
 */
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define ERR_NO_PRINTER      (-1)
#define ERR_NOT_DIAGNOSTIC  (-2)
#define ERR_FILE            (-3)
#define ERR_INVALID         (-4)
#define ERR_DIAGNOSTIC_MODE (-16964864)
#define MAX_PRINTERS        16
#define MAX_PAGES           64

struct page {
    int used, slot, code;
    unsigned char data[257];
};

static int diagnostic[MAX_PRINTERS];
static struct page pages[MAX_PAGES];

static void log_command(const char *fmt, ...)
{
    const char *name = getenv("PDR41CX2_LOG");
    FILE *f = name && *name ? fopen(name, "a") : NULL;
    va_list ap;

    va_start(ap, fmt);
    vfprintf(f ? f : stderr, fmt, ap);
    va_end(ap);
    fputc('\n', f ? f : stderr);
    if (f)
        fclose(f);
}

static int printers(void)
{
    const char *count = getenv("PDR41CX2_PRINTERS");
    int n = count && *count ? atoi(count) : 1;

    return n < MAX_PRINTERS ? n : MAX_PRINTERS;
}

static int attached(int slot, int scsi)
{
    return slot >= 0 && slot < printers() && scsi == 0;
}

static void state_io(int save)
{
    const char *name = getenv("PDR41CX2_STATE");
    FILE *f;

    if (!name || !*name)
        return;
    if (!save)
        memset(pages, 0, sizeof pages);
    f = fopen(name, save ? "wb" : "rb");
    if (!f)
        return;
    if (save)
        fwrite(pages, sizeof pages, 1, f);
    else if (fread(pages, sizeof pages, 1, f) != 1)
        memset(pages, 0, sizeof pages);
    fclose(f);
}

static struct page *find_page(int slot, int code, int create)
{
    int i;

    for (i = 0; i < MAX_PAGES; i++)
        if (pages[i].used && pages[i].slot == slot && pages[i].code == code)
            return &pages[i];
    for (i = 0; create && i < MAX_PAGES; i++)
        if (!pages[i].used) {
            pages[i].used = 1;
            pages[i].slot = slot;
            pages[i].code = code;
            return &pages[i];
        }
    return NULL;
}

int CXCMD_ScanPrinter(int *piSlot, int *piSCSI)
{
    log_command("ScanPrinter");
    if (printers() < 1)
        return ERR_NO_PRINTER;
    *piSlot = 0;
    *piSCSI = 0;
    return 0;
}

int CXCMD_ScanPrinterNext(int *piSlot, int *piSCSI)
{
    log_command("ScanPrinterNext slot=%d scsi=%d", *piSlot, *piSCSI);
    if (!attached(*piSlot + 1, 0))
        return ERR_NO_PRINTER;
    *piSlot = *piSlot + 1;
    *piSCSI = 0;
    return 0;
}

int CXCMD_TestUnitReady(int iSlot, int iSCSI)
{
    log_command("TestUnitReady slot=%d scsi=%d", iSlot, iSCSI);
    if (!attached(iSlot, iSCSI))
        return ERR_NO_PRINTER;
    return diagnostic[iSlot] ? ERR_DIAGNOSTIC_MODE : 0;
}

int CXCMD_SendDiagnostic(int iSlot, int iSCSI, int iTestMode, int iTestPattern, int iTestCount)
{
    log_command("SendDiagnostic slot=%d scsi=%d mode=%d pattern=%d count=%d",
                iSlot, iSCSI, iTestMode, iTestPattern, iTestCount);
    if (!attached(iSlot, iSCSI))
        return ERR_NO_PRINTER;
    if (iTestMode == 1)
        log_command("printed test pattern %d, %d time(s)", iTestPattern, iTestCount);
    else if (iTestMode == 16 && iTestPattern == 4096)
        diagnostic[iSlot] = 1;
    else if (iTestMode == 22 && iTestPattern == -32768)
        diagnostic[iSlot] = 0;
    else
        return ERR_INVALID;
    return 0;
}

int CXCMD_UpdateFirmware(int iSlot, int iSCSI, const char *pwFilename, int iDataID)
{
    FILE *f = fopen(pwFilename, "rb");
    char data[4096];
    long bytes = -1;
    size_t n;

    if (f) {
        for (bytes = 0; (n = fread(data, 1, sizeof data, f)) > 0; bytes += (long)n)
            ;
        if (ferror(f))
            bytes = -1;
        fclose(f);
    }
    log_command("UpdateFirmware slot=%d scsi=%d file=%s bytes=%ld id=%d",
                iSlot, iSCSI, pwFilename, bytes, iDataID);
    if (!attached(iSlot, iSCSI))
        return ERR_NO_PRINTER;
    if (!diagnostic[iSlot])
        return ERR_NOT_DIAGNOSTIC;
    return bytes < 0 ? ERR_FILE : 0;
}

int CXCMD_RezeroUnit(int iSlot, int iSCSI, int iAction)
{
    log_command("RezeroUnit slot=%d scsi=%d action=%d", iSlot, iSCSI, iAction);
    if (!attached(iSlot, iSCSI))
        return ERR_NO_PRINTER;
    if (iAction == 31)
        diagnostic[iSlot] = 0;
    return 0;
}

/* A mode page is its code, its length n and n bytes of values. */
int CXCMD_ModeSense(int iSlot, int iSCSI, int iPC, int iPage, unsigned char *pcBuffer)
{
    struct page *p;

    log_command("ModeSense slot=%d scsi=%d pc=%d page=%d", iSlot, iSCSI, iPC, iPage);
    if (!attached(iSlot, iSCSI))
        return ERR_NO_PRINTER;
    state_io(0);
    p = find_page(iSlot, iPage, 0);
    if (p)
        memcpy(pcBuffer, p->data, p->data[1] + 2);
    else {
        pcBuffer[0] = (unsigned char)iPage;
        pcBuffer[1] = 0;
    }
    return 0;
}

int CXCMD_ModeSelect(int iSlot, int iSCSI, int iSp, int iPage, unsigned char *pcBuffer)
{
    char values[3 * 255 + 1] = "";
    struct page *p;
    int i;

    for (i = 0; i < pcBuffer[1]; i++)
        sprintf(values + 3 * i, " %02x", pcBuffer[2 + i]);
    log_command("ModeSelect slot=%d scsi=%d sp=%d page=%d values=%s", iSlot, iSCSI, iSp, iPage, values);
    if (!attached(iSlot, iSCSI))
        return ERR_NO_PRINTER;
    if (pcBuffer[0] != iPage)
        return ERR_INVALID;
    state_io(0);
    p = find_page(iSlot, iPage, 1);
    if (!p)
        return ERR_INVALID;
    memcpy(p->data, pcBuffer, pcBuffer[1] + 2);
    state_io(1);
    return 0;
}
