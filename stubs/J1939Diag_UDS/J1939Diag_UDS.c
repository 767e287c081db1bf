/*
 * STAND-IN for the diagnostic adapter maker's native DLL J1939Diag_UDS.dll and the vehicle
 * behind it. The real DLL and adapter can't be had here. This library exports the functions
 * that the program's DLLFunctions module declares, with the same parameters, and simulates the
 * ECU that Connect's mode selects: mode 3 the ABS ECU (ABS.ecu), any other mode the radar
 * (Radar.ecu), each a text file in the working folder:
 *   ; comment
 *   HHLL b0 b1 ...        data identifier HHLL and its bytes (hex)
 *   MEM HHLL b0 b1 ...    memory bytes from address HHLL on
 *   PGN HHLL b0 b1 ...    J1939 parameter group HHLL
 *   DTC b0 b1 b2 status   one stored fault
 * Every change is written back to the file at once and again at Disconnect.
 * Build: gcc -shared -fPIC -o J1939Diag_UDS.dll J1939Diag_UDS.c
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <time.h>

#define ADAPTER_NAME "STAND-IN ADAPTER"
#define MAX_FAULTS 256
#define BLOCK_SIZE 256

typedef struct { int len; unsigned char *data; } Record;

static int connected = 0;
static char ecuFile[64];
static char header[4096];
static Record dids[65536];
static Record pgns[65536];
static unsigned char memory[65536];
static unsigned char memoryHeld[65536];
static unsigned char faults[MAX_FAULTS][4];
static int faultCount = 0;

static uint32_t lastSeed = 0;
static int seedMode = -1;

static unsigned char *download = NULL;
static long downloadLen = 0;
static long requestedSize = 0;
static long received = 0;
static int nextBlock = 0;

static void setRecord(Record *r, const unsigned char *data, int len)
{
    free(r->data);
    r->data = malloc(len > 0 ? len : 1);
    memcpy(r->data, data, len);
    r->len = len;
}

static void clearEcu(void)
{
    int i;
    for (i = 0; i < 65536; i++) {
        free(dids[i].data); dids[i].data = NULL; dids[i].len = 0;
        free(pgns[i].data); pgns[i].data = NULL; pgns[i].len = 0;
    }
    memset(memoryHeld, 0, sizeof memoryHeld);
    faultCount = 0;
    header[0] = 0;
}

/* Reads the hex bytes that follow on a line; returns their count. */
static int parseBytes(char *p, unsigned char *out, int max)
{
    int n = 0;
    char *end;
    while (n < max) {
        unsigned long v = strtoul(p, &end, 16);
        if (end == p) break;
        out[n++] = (unsigned char)v;
        p = end;
    }
    return n;
}

static int loadEcu(void)
{
    FILE *f = fopen(ecuFile, "r");
    char line[4096];
    unsigned char bytes[2048];
    int atTop = 1;
    if (!f) return -1;
    clearEcu();
    while (fgets(line, sizeof line, f)) {
        char *p = line, *end;
        unsigned long id;
        int n;
        while (*p == ' ' || *p == '\t') p++;
        if (*p == ';') {
            if (atTop && strlen(header) + strlen(p) < sizeof header) strcat(header, p);
            continue;
        }
        if (*p == '\r' || *p == '\n' || *p == 0) continue;
        atTop = 0;
        if (strncmp(p, "MEM", 3) == 0 || strncmp(p, "PGN", 3) == 0) {
            int isMem = p[0] == 'M';
            id = strtoul(p + 3, &end, 16);
            n = parseBytes(end, bytes, sizeof bytes);
            if (isMem) {
                int i;
                for (i = 0; i < n && id + i < 65536; i++) {
                    memory[id + i] = bytes[i];
                    memoryHeld[id + i] = 1;
                }
            } else {
                setRecord(&pgns[id & 0xFFFF], bytes, n);
            }
        } else if (strncmp(p, "DTC", 3) == 0) {
            if (faultCount < MAX_FAULTS && parseBytes(p + 3, faults[faultCount], 4) == 4) faultCount++;
        } else {
            id = strtoul(p, &end, 16);
            if (end == p) continue;
            n = parseBytes(end, bytes, sizeof bytes);
            setRecord(&dids[id & 0xFFFF], bytes, n);
        }
    }
    fclose(f);
    return 0;
}

static void writeBytes(FILE *f, const unsigned char *data, int len)
{
    int i;
    for (i = 0; i < len; i++) fprintf(f, " %02X", data[i]);
    fputc('\n', f);
}

static void saveEcu(void)
{
    FILE *f;
    int i;
    if (!connected) return;
    f = fopen(ecuFile, "w");
    if (!f) return;
    fputs(header, f);
    for (i = 0; i < 65536; i++)
        if (dids[i].data) { fprintf(f, "%04X", i); writeBytes(f, dids[i].data, dids[i].len); }
    for (i = 0; i < 65536; i++) {
        if (memoryHeld[i]) {
            int start = i;
            while (i < 65536 && memoryHeld[i] && i - start < 32) i++;
            fprintf(f, "MEM %04X", start);
            writeBytes(f, memory + start, i - start);
            i--;
        }
    }
    for (i = 0; i < 65536; i++)
        if (pgns[i].data) { fprintf(f, "PGN %04X", i); writeBytes(f, pgns[i].data, pgns[i].len); }
    for (i = 0; i < faultCount; i++) { fputs("DTC", f); writeBytes(f, faults[i], 4); }
    fclose(f);
}

/* The stand-in's own key rule, one for every security level. */
static uint32_t keyFor(int mode, uint32_t seed)
{
    uint32_t k = seed ^ 0x5A3C96E1u;
    k = (k << 7) | (k >> 25);
    return k + (uint32_t)mode;
}

int Connect(int nameLength, const char *adapterName, int speed, int mode)
{
    (void)speed;
    if (connected) { saveEcu(); connected = 0; }
    if (!adapterName || nameLength != (int)strlen(ADAPTER_NAME) || strcmp(adapterName, ADAPTER_NAME) != 0) return -1;
    strcpy(ecuFile, mode == 3 ? "ABS.ecu" : "Radar.ecu");
    if (loadEcu() < 0) return -2;
    connected = 1;
    seedMode = -1;
    srand((unsigned)time(NULL));
    return 0;
}

int Disconnect(void)
{
    if (!connected) return -1;
    saveEcu();
    connected = 0;
    return 0;
}

int StartDiagSession(int sessionType) { (void)sessionType; return connected ? 0 : -1; }

int RequestSecurityAccess4B(unsigned char mode, uint32_t *seed)
{
    if (!connected) return -1;
    lastSeed = ((uint32_t)rand() << 16) ^ (uint32_t)rand();
    seedMode = mode;
    *seed = lastSeed;
    return 0;
}

static int calcPassword(unsigned char mode, uint32_t seed, uint32_t *key)
{
    *key = keyFor(mode, seed);
    return 0;
}

int CalcPassword4BytesCSample(unsigned char mode, uint32_t seed, uint32_t *key) { return calcPassword(mode, seed, key); }
int CalcPassword4BytesDSample(unsigned char mode, uint32_t seed, uint32_t *key) { return calcPassword(mode, seed, key); }
int CalcPassword4BytesOGECR13(unsigned char mode, uint32_t seed, uint32_t *key) { return calcPassword(mode, seed, key); }

int ConvertPassword(uint32_t *keyArray, uint32_t key)
{
    keyArray[0] = 0;
    keyArray[1] = (key >> 24) & 0xFF;
    keyArray[2] = (key >> 16) & 0xFF;
    keyArray[3] = (key >> 8) & 0xFF;
    keyArray[4] = key & 0xFF;
    return 0;
}

int SendKey4B(int length, unsigned char *data)
{
    uint32_t key;
    int mode = seedMode;
    seedMode = -1;
    if (!connected || length < 5 || mode < 0 || data[0] != mode + 1) return -1;
    key = ((uint32_t)data[1] << 24) | ((uint32_t)data[2] << 16) | ((uint32_t)data[3] << 8) | data[4];
    return key == keyFor(mode, lastSeed) ? 0 : -1;
}

int ReadDataByID(int length, unsigned char *data, unsigned char hob, unsigned char lob)
{
    Record *r = &dids[(hob << 8) | lob];
    int n;
    if (!connected || !r->data) return -1;
    n = length < r->len ? length : r->len;
    memcpy(data, r->data, n);
    return n;
}

int WriteDataByID(int length, unsigned char *data, unsigned char hob, unsigned char lob)
{
    if (!connected || length < 0) return -1;
    setRecord(&dids[(hob << 8) | lob], data, length);
    saveEcu();
    return 0;
}

int ReadMemoryByAddr(int length, unsigned char *data, unsigned char hob, unsigned char lob, int vehicle)
{
    int addr = (hob << 8) | lob, i;
    (void)vehicle;
    if (!connected || addr + length > 65536) return -1;
    for (i = 0; i < length; i++) if (!memoryHeld[addr + i]) return -1;
    memcpy(data, memory + addr, length);
    return length;
}

int WriteMemoryByAddr(int length, unsigned char *data, unsigned char hob, unsigned char lob, int vehicle)
{
    int addr = (hob << 8) | lob;
    (void)vehicle;
    if (!connected || length < 0 || addr + length > 65536) return -1;
    memcpy(memory + addr, data, length);
    memset(memoryHeld + addr, 1, length);
    saveEcu();
    return 0;
}

int RoutineControl(int length, unsigned char *data, unsigned char *response)
{
    (void)length; (void)data; (void)response;
    return connected ? 0 : -1;
}

int ResetECU(int resetType) { (void)resetType; return connected ? 0 : -1; }

int EraseFlash(void) { return connected ? 0 : -1; }

/* Opens the Intel HEX file (a Windows path) and keeps its data bytes for the download. */
int InitializeDownload(int pathLength, const char *hexFilePath)
{
    char path[1024], line[1024];
    FILE *f;
    int i;
    free(download); download = NULL; downloadLen = 0;
    if (!connected || !hexFilePath || pathLength <= 0 || pathLength >= (int)sizeof path) return -1;
    for (i = 0; i < pathLength; i++) path[i] = hexFilePath[i] == '\\' ? '/' : hexFilePath[i];
    path[pathLength] = 0;
    f = fopen(path, "r");
    if (!f) return -1;
    while (fgets(line, sizeof line, f)) {
        unsigned char rec[300];
        int n;
        if (line[0] != ':') continue;
        for (n = 0; n < (int)sizeof rec && sscanf(line + 1 + 2 * n, "%2hhx", &rec[n]) == 1; n++) ;
        if (n < 5 || rec[3] != 0) continue;
        download = realloc(download, downloadLen + rec[0]);
        memcpy(download + downloadLen, rec + 4, rec[0]);
        downloadLen += rec[0];
    }
    fclose(f);
    return downloadLen > 0 ? 0 : -1;
}

int RequestDownload(int length, unsigned char *memorySize)
{
    int i;
    if (!connected || !download || length < 1) return -1;
    requestedSize = 0;
    for (i = 0; i < length; i++) requestedSize = (requestedSize << 8) | memorySize[i];
    received = 0;
    nextBlock = 1;
    return (int)((downloadLen + BLOCK_SIZE - 1) / BLOCK_SIZE);
}

int TransferData(int blockNumber)
{
    long start = (long)(blockNumber - 1) * BLOCK_SIZE, n;
    if (!connected || !download || blockNumber != nextBlock || start >= downloadLen) return -1;
    n = downloadLen - start < BLOCK_SIZE ? downloadLen - start : BLOCK_SIZE;
    if (received + n > requestedSize) return -1;
    received += n;
    nextBlock++;
    return 0;
}

int RequestTransferExit(void)
{
    if (!connected || !download || received != downloadLen || received > requestedSize) return -1;
    return 0x77;
}

int RequestPGN(int destination, unsigned char pgnHob, unsigned char pgnLob, unsigned char *data)
{
    Record *r = &pgns[(pgnHob << 8) | pgnLob];
    (void)destination;
    if (!connected || !r->data) return -1;
    memcpy(data, r->data, r->len);
    return r->len;
}

/* Fills as many whole faults as fit and returns the count of all stored faults. */
int ReadAllFaults(int length, unsigned char *data)
{
    int i;
    if (!connected) return -1;
    for (i = 0; i < faultCount && (i + 1) * 4 <= length; i++) memcpy(data + 4 * i, faults[i], 4);
    return faultCount;
}

int ClearDiagnosticInformation(void)
{
    if (!connected) return -1;
    faultCount = 0;
    saveEcu();
    return 0x54;
}
