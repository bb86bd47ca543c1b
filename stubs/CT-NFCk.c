/*
 * Stand-in for the reader's Windows driver CT-NFCk.dll, the serial NFC reader behind it and the
 * cards in its field; it is not the driver. Built as libCT-NFCk.so, which Mono loads for
 * "CT-NFCk.dll". It opens the serial port it is given but sends nothing on it.
 * The cards are read when connecting from the text file that NFC_FIELD names, one card a line:
 *   TYPE UID [KEYA]
 * in hex: TYPE a CardCalssType code (10 Mifare 1K, 40 Ultralight, 20 NTAG213, 01 ISO15693), KEYA
 * a Mifare Classic card's key A (FFFFFFFFFFFF where none is given). Card memory is blank at
 * connect and keeps what is written until the next connect. Key B is always FFFFFFFFFFFF.
 * Structures and results are laid out as CTNFCmLib's ParaDataStructure.
 */
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

enum { SUCCESS = 0, PORT_FILE_NOT_FOUND = 9, OPERATION_FAIL = 13 };
enum { MIFARE_1K = 0x10, ULTRALIGHT = 0x40, NTAG213 = 0x20, ISO15693 = 0x01 };
enum { KEY_A = 0 };
#define MAX_SZ 512
#define ID_SZ 10
#define MAX_CARDS 64

typedef struct {
    int m_hCom;
    unsigned char ATQA[2];
    unsigned char UID[MAX_SZ];
    int CardType;
    int CardClassSAK;
    unsigned char CardIDLength;
    unsigned char tag_cnt;
} Ctx;

typedef struct {
    unsigned char CardID[ID_SZ];
    unsigned char CardIDLength;
    unsigned char CardClassSAK;
    unsigned char CardClassATQA[2];
    unsigned char CardClassType;
} T14443aRequest;

typedef struct {
    unsigned char UID[ID_SZ];
    unsigned char Start;
    unsigned char Blocks;
    unsigned char Index;
    unsigned char Input[MAX_SZ];
    unsigned char output[4];
    unsigned char Tag_Option;
} T15693RdWr;

typedef struct {
    unsigned char CardID[ID_SZ];
    unsigned char KeyType;
    unsigned char Index;
    unsigned char Key[6];
} MifareS50RdWr;

typedef struct {
    int type;
    unsigned char uid[ID_SZ];
    unsigned char uid_len;
    unsigned char key_a[6];
    unsigned char mem[64 * 16];
} Card;

static const char version[] = "NFC stand-in 1.0";
static const unsigned char factory_key[6] = { 0xFF, 0xFF, 0xFF, 0xFF, 0xFF, 0xFF };
static int port = -1;
static Card field[MAX_CARDS];
static int field_cnt;

static int connected(const Ctx *ctx) { return port >= 0 && ctx->m_hCom == port; }

static int is_14443a(int type) { return type == MIFARE_1K || type == ULTRALIGHT || type == NTAG213; }

/* Bytes of memory: 16 pages of 4 (Ultralight), 45 pages (NTAG213), 64 blocks of 16 (Mifare 1K),
 * 28 blocks of 4 (ISO15693). */
static int mem_size(int type)
{
    switch (type) {
    case ULTRALIGHT: return 16 * 4;
    case NTAG213: return 45 * 4;
    case MIFARE_1K: return 64 * 16;
    case ISO15693: return 28 * 4;
    }
    return 0;
}

static int parse_hex(const char *s, unsigned char *out, int max)
{
    int n = 0;
    while (n < max && sscanf(s + 2 * n, "%2hhx", &out[n]) == 1)
        n++;
    return n;
}

static void read_field(void)
{
    const char *path = getenv("NFC_FIELD");
    FILE *f = path ? fopen(path, "r") : NULL;
    char line[256], type[8], uid[64], key[64];

    memset(field, 0, sizeof field);
    field_cnt = 0;
    while (f && field_cnt < MAX_CARDS && fgets(line, sizeof line, f)) {
        Card *c = &field[field_cnt];
        int n = sscanf(line, "%7s %63s %63s", type, uid, key);
        if (n < 2)
            continue;
        c->type = (int)strtol(type, NULL, 16);
        c->uid_len = (unsigned char)parse_hex(uid, c->uid, ID_SZ);
        memcpy(c->key_a, factory_key, 6);
        if (n == 3)
            parse_hex(key, c->key_a, 6);
        field_cnt++;
    }
    if (f)
        fclose(f);
}

/* The n-th ISO15693 tag of the field. */
static Card *tag(int n)
{
    for (int i = 0; i < field_cnt; i++)
        if (field[i].type == ISO15693 && n-- == 0)
            return &field[i];
    return NULL;
}

/* Copies n bytes at offset off of the card's memory to or from buf. */
static int transfer(Card *c, int off, unsigned char *buf, int n, int write)
{
    if (!c || off < 0 || off + n > mem_size(c->type))
        return OPERATION_FAIL;
    if (write)
        memcpy(c->mem + off, buf, n);
    else
        memcpy(buf, c->mem + off, n);
    return SUCCESS;
}

/* The card's UID into ctx, where the later calls read it. */
static void put_uid(Ctx *ctx, const Card *c)
{
    memset(ctx->UID, 0, MAX_SZ);
    memcpy(ctx->UID, c->uid, c->uid_len);
    ctx->CardIDLength = c->uid_len;
}

int connect_Dev(Ctx *ctx, const char *port_name, unsigned char baudrate)
{
    (void)baudrate;
    if (port >= 0)
        close(port);
    port = open(port_name, O_RDWR | O_NOCTTY | O_NONBLOCK);
    if (port < 0)
        return PORT_FILE_NOT_FOUND;
    ctx->m_hCom = port;
    read_field();
    return SUCCESS;
}

int close_Dev(Ctx *ctx)
{
    if (!connected(ctx))
        return OPERATION_FAIL;
    close(port);
    port = -1;
    return SUCCESS;
}

int get_Version(Ctx *ctx, unsigned char *ver)
{
    if (!connected(ctx))
        return OPERATION_FAIL;
    memcpy(ver, version, strlen(version));
    return SUCCESS;
}

int iso14443a_Request(Ctx *ctx, T14443aRequest *request)
{
    Card *c = NULL;
    for (int i = 0; connected(ctx) && !c && i < field_cnt; i++)
        if (is_14443a(field[i].type))
            c = &field[i];
    if (!c)
        return OPERATION_FAIL;

    memset(request, 0, sizeof *request);
    memcpy(request->CardID, c->uid, c->uid_len);
    request->CardIDLength = c->uid_len;
    request->CardClassSAK = c->type == MIFARE_1K ? 0x08 : 0x00;
    request->CardClassATQA[1] = c->type == MIFARE_1K ? 0x04 : 0x44;
    request->CardClassType = (unsigned char)c->type;

    put_uid(ctx, c);
    memcpy(ctx->ATQA, request->CardClassATQA, 2);
    ctx->CardType = c->type;
    ctx->CardClassSAK = request->CardClassSAK;
    return SUCCESS;
}

/* The Ultralight or NTAG213 card that the last request selected into ctx. */
static Card *selected_ultralight(const Ctx *ctx)
{
    for (int i = 0; connected(ctx) && i < field_cnt; i++) {
        Card *c = &field[i];
        if ((c->type == ULTRALIGHT || c->type == NTAG213) && c->uid_len == ctx->CardIDLength
            && memcmp(c->uid, ctx->UID, c->uid_len) == 0)
            return c;
    }
    return NULL;
}

int mifare_Rd(Ctx *ctx, unsigned char addr, unsigned char *buff)
{
    return transfer(selected_ultralight(ctx), addr * 4, buff, 4, 0);
}

int mifare_Wr(Ctx *ctx, unsigned char addr, unsigned char *buff)
{
    return transfer(selected_ultralight(ctx), addr * 4, buff, 4, 1);
}

/* Form1 reads the tags from ctx, so the inventory array is left as it is. */
int iso15693_Inventory(Ctx *ctx, void *inventory)
{
    int n = 0;
    (void)inventory;
    if (!connected(ctx))
        return OPERATION_FAIL;
    while (tag(n))
        n++;
    if (n > 0)
        put_uid(ctx, tag(n - 1));
    ctx->tag_cnt = (unsigned char)n;
    ctx->CardType = ISO15693;
    return n;
}

int iso15693_Rd(Ctx *ctx, unsigned char addr, unsigned char *buff, unsigned char uid_idx)
{
    return transfer(connected(ctx) ? tag(uid_idx) : NULL, addr * 4, buff, 4, 0);
}

int iso15693_Wr(Ctx *ctx, T15693RdWr *param)
{
    return transfer(connected(ctx) ? tag(param->Index) : NULL, param->Blocks * 4, param->output, 4, 1);
}

/* The Mifare 1K card whose UID ends in param's 4-byte CardID, once param's key opens it. */
static int mifare_block(Ctx *ctx, MifareS50RdWr *param, unsigned char *buff, int write)
{
    for (int i = 0; connected(ctx) && i < field_cnt; i++) {
        Card *c = &field[i];
        if (c->type != MIFARE_1K || c->uid_len < 4 || memcmp(c->uid + c->uid_len - 4, param->CardID, 4) != 0)
            continue;
        if (memcmp(param->KeyType == KEY_A ? c->key_a : factory_key, param->Key, 6) != 0)
            return OPERATION_FAIL;
        return transfer(c, param->Index * 16, buff, 16, write);
    }
    return OPERATION_FAIL;
}

int mifareS50_Rd(Ctx *ctx, MifareS50RdWr *param, unsigned char *buff)
{
    return mifare_block(ctx, param, buff, 0);
}

int mifareS50_Wr(Ctx *ctx, MifareS50RdWr *param, unsigned char *buff)
{
    return mifare_block(ctx, param, buff, 1);
}
