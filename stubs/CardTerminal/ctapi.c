/*
 * Stand-in for a card terminal driver (CT-API: CT_init, CT_data, CT_close) with an inserted
 * health insurance card, for CardRead.exe (012_CardReader) under Mono.
 *
 * The card is a folder named by the environment variable CTAPI_CARD: EF.PD and EF.VD are the
 * eGK's gzip-compressed XML data files (personal and insurance data), KVK the data of an old
 * KVK. A folder without them is a terminal with no card. The terminal answers the APDUs of
 * CommandCollection: RESET CT, REQUEST ICC, EJECT ICC (to the terminal), SELECT (AID of the eGK
 * or KVK application), READ BINARY (short file id 1 = EF.PD, 2 = EF.VD, or an offset in the
 * file read last) and ERASE BINARY (to the card). An EF is served as on the card: its length in
 * two bytes, the gzip data, then padding. With CTAPI_FIRST=n, a READ BINARY at offset 0 gives at
 * most n bytes and the status word 61 00, so the rest is asked for by offset, as a terminal with a
 * short buffer does.
 *
 * Also the three loader entries that kernel32 gives on Windows (LoadLibrary, GetProcAddress,
 * FreeLibrary): CardRead.exe.config maps "kernel32" to this library, so CardTerminal loads the
 * CT-API library named in the request ini as it does on Windows.
 */
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define OK 0
#define ERR_INVALID -1
#define ERR_CT -8
#define ERR_MEMORY -11

static int opened = 0;
static int app = 0;                 /* 0 none, 1 eGK, 2 KVK */
static unsigned char ef[4096];
static int ef_len = -1;             /* EF read last, -1 none */

void *LoadLibrary(const char *path) { return dlopen(path, RTLD_NOW); }
void *LoadLibraryA(const char *path) { return dlopen(path, RTLD_NOW); }
void *GetProcAddress(void *module, const char *name) { return module ? dlsym(module, name) : NULL; }
int FreeLibrary(void *module) { return dlclose(module) == 0; }

/* Reads the card file `name` into ef; eGK files get the length prefix and padding. */
static int load(const char *name, int framed)
{
    const char *card = getenv("CTAPI_CARD");
    char path[1024];
    FILE *f;
    int n, off = framed ? 2 : 0;
    if (!card) return 0;
    snprintf(path, sizeof path, "%s/%s", card, name);
    f = fopen(path, "rb");
    if (!f) return 0;
    n = (int)fread(ef + off, 1, sizeof ef - off - 2, f);
    fclose(f);
    if (framed) {
        ef[0] = (unsigned char)(n >> 8);
        ef[1] = (unsigned char)n;
        ef[off + n] = ef[off + n + 1] = 0;
        n += 4;
    }
    ef_len = n;
    return 1;
}

static int card_present(void)
{
    const char *card = getenv("CTAPI_CARD");
    char pd[1024], kvk[1024];
    if (!card) return 0;
    snprintf(pd, sizeof pd, "%s/EF.PD", card);
    snprintf(kvk, sizeof kvk, "%s/KVK", card);
    return access(pd, R_OK) == 0 || access(kvk, R_OK) == 0;
}

signed char CT_init(unsigned short ctn, unsigned short pn)
{
    (void)ctn;
    if (pn == 0) return ERR_INVALID;
    opened = 1;
    app = 0;
    ef_len = -1;
    return OK;
}

signed char CT_close(unsigned short ctn)
{
    (void)ctn;
    if (!opened) return ERR_CT;
    opened = 0;
    return OK;
}

static int sw(unsigned char *resp, int n, int sw1, int sw2)
{
    resp[n] = (unsigned char)sw1;
    resp[n + 1] = (unsigned char)sw2;
    return n + 2;
}

static int terminal(const unsigned char *cmd, unsigned short lenc, unsigned char *resp)
{
    switch (cmd[1]) {
    case 0x11:                                  /* RESET CT */
        app = 0;
        ef_len = -1;
        return sw(resp, 0, 0x90, 0x00);
    case 0x12:                                  /* REQUEST ICC, waits up to the timeout in s */
        if (card_present()) return sw(resp, 0, 0x90, 0x01);
        if (lenc > 5) sleep(cmd[lenc - 1]);
        return sw(resp, 0, 0x62, 0x00);
    case 0x15:                                  /* EJECT ICC */
        app = 0;
        ef_len = -1;
        return sw(resp, 0, 0x90, 0x00);
    }
    return sw(resp, 0, 0x6D, 0x00);
}

static int card(const unsigned char *cmd, unsigned short lenc, unsigned char *resp, int room)
{
    static const unsigned char aid[] = {0xD2, 0x76, 0x00, 0x00, 0x01};
    int offset, le, n, first, more;
    if (!card_present()) return sw(resp, 0, 0x64, 0x00);
    switch (cmd[1]) {
    case 0xA4:                                  /* SELECT by AID */
        if (lenc < 11 || memcmp(cmd + 5, aid, 5) != 0) return sw(resp, 0, 0x6A, 0x82);
        app = 0;
        if (cmd[10] == 0x02 && load("EF.PD", 1)) app = 1;
        if (cmd[10] == 0x01 && load("KVK", 0)) app = 2;
        ef_len = -1;
        return app ? sw(resp, 0, 0x90, 0x00) : sw(resp, 0, 0x6A, 0x82);
    case 0xB0:                                  /* READ BINARY */
        if (!app) return sw(resp, 0, 0x69, 0x86);
        if (cmd[2] & 0x80) {
            int sfi = cmd[2] & 0x1F;
            offset = cmd[3];
            if (app == 2 || (sfi != 1 && sfi != 2) || !load(sfi == 1 ? "EF.PD" : "EF.VD", 1))
                return sw(resp, 0, 0x6A, 0x82);
        } else {
            offset = (cmd[2] << 8) | cmd[3];
            if (app == 2 && ef_len < 0) load("KVK", 0);
            if (ef_len < 0) return sw(resp, 0, 0x69, 0x86);
        }
        if (lenc == 7 && cmd[4] == 0) le = (cmd[5] << 8) | cmd[6];
        else if (lenc == 5) le = cmd[4];
        else return sw(resp, 0, 0x67, 0x00);
        if (offset > ef_len) return sw(resp, 0, 0x6B, 0x00);
        n = ef_len - offset;
        if (lenc == 5 && n > 256) n = 256;
        if (le && le < n) n = le;
        first = getenv("CTAPI_FIRST") ? atoi(getenv("CTAPI_FIRST")) : 0;
        more = offset == 0 && first > 0 && n > first;
        if (more) n = first;
        if (n + 2 > room) return ERR_MEMORY;
        memcpy(resp, ef + offset, n);
        if (more) return sw(resp, n, 0x61, 0x00);
        return sw(resp, n, (le && n < le) ? 0x62 : 0x90, (le && n < le) ? 0x82 : 0x00);
    case 0x0E:                                  /* ERASE BINARY */
        return sw(resp, 0, 0x90, 0x00);
    }
    return sw(resp, 0, 0x6D, 0x00);
}

signed char CT_data(unsigned short ctn, unsigned char *dad, unsigned char *sad, unsigned short lenc,
                    unsigned char *command, unsigned short *lenr, unsigned char *response)
{
    int n;
    (void)ctn;
    if (!opened) return ERR_CT;
    if (lenc < 4 || *lenr < 2) return ERR_INVALID;
    if (*dad == 1) n = terminal(command, lenc, response);
    else n = card(command, lenc, response, *lenr);
    if (n < 0) return (signed char)n;
    *sad = *dad;
    *dad = 2;
    *lenr = (unsigned short)n;
    return OK;
}
