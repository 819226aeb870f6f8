/*
 * Stand-in for the SIM card reader library DRATALIOHAND.dll (a device). Built as
 * libDRATALIOHAND.so beside the exe. It simulates one reader with one SIM card kept in a UTF-8
 * text file: DRATALIO_SIM_CARD names it, else SimCard.txt beside this library. A missing file is
 * a reader with no card.
 *
 * Card file, one record a line, fields separated by tabs (\t \n \r \\ escaped in text):
 *   NUMBER <own number>       ADN_SLOTS <count>       SMS_SLOTS <count>
 *   ADN <index> <name> <number>
 *   SMS <index> <type> <yyyy-mm-dd hh:mm:ss> <number> <message>
 * Lines starting with # are comments. Slots not listed are empty.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define FE_SUCCESS 0
#define FE_PARAM ((int)0xA0000002)
#define FE_CONNECT ((int)0xA0000005)
#define FE_WRITE ((int)0xA0000009)
#define FE_NO_CARD ((int)0xA000000A)
#define FE_WRONGNUM ((int)0xA0000105)

typedef struct { int dwSize; unsigned char RFU[64]; } FT_SIM_CTX;
typedef struct { int dwSize; int nRecCount; int nRecSize; unsigned char RFU[64]; } FT_FILE_CTX;
typedef struct { int16_t wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds; } SYSTEMTIME;
typedef struct {
    int dwSize; int Index;
    uint16_t Name[256]; int NameLen;
    uint16_t Num[512]; int NumLen;
    unsigned char RFU[64];
} FT_ADN_ITEMW;
typedef struct {
    int dwSize; int Index; int Type;
    uint16_t Num[44]; int NumLen;
    uint16_t Msg[256]; int MsgLen;
    SYSTEMTIME SaveTime;
    unsigned char RFU[64];
} FT_SMS_ITEMW;

typedef struct { char *name, *num; } Adn;
typedef struct { int type; SYSTEMTIME time; char *num, *msg; } Sms;

static int connected;
static char card_path[4096];
static char own_number[64];
static int adn_count, sms_count;
static Adn *adn;
static Sms *sms;

static void card_path_init(void)
{
    const char *env = getenv("DRATALIO_SIM_CARD");
    Dl_info info;
    if (env && *env) {
        snprintf(card_path, sizeof card_path, "%s", env);
    } else if (dladdr((void *)card_path_init, &info) && info.dli_fname) {
        char dir[4096];
        snprintf(dir, sizeof dir, "%s", info.dli_fname);
        snprintf(card_path, sizeof card_path, "%s/SimCard.txt", dirname(dir));
    } else {
        snprintf(card_path, sizeof card_path, "SimCard.txt");
    }
}

static void card_free(void)
{
    for (int i = 0; i < adn_count; i++) { free(adn[i].name); free(adn[i].num); }
    for (int i = 0; i < sms_count; i++) { free(sms[i].num); free(sms[i].msg); }
    free(adn); free(sms);
    adn = NULL; sms = NULL; adn_count = sms_count = 0;
}

static void card_resize(int adn_slots, int sms_slots)
{
    if (adn_slots > adn_count) {
        adn = realloc(adn, adn_slots * sizeof *adn);
        for (int i = adn_count; i < adn_slots; i++) { adn[i].name = strdup(""); adn[i].num = strdup(""); }
        adn_count = adn_slots;
    }
    if (sms_slots > sms_count) {
        sms = realloc(sms, sms_slots * sizeof *sms);
        for (int i = sms_count; i < sms_slots; i++) {
            memset(&sms[i], 0, sizeof sms[i]);
            sms[i].num = strdup(""); sms[i].msg = strdup("");
        }
        sms_count = sms_slots;
    }
}

/* Undoes the escapes in place. */
static char *unescape(char *s)
{
    char *o = s;
    for (char *p = s; *p; p++) {
        if (*p == '\\' && p[1]) {
            p++;
            *o++ = *p == 't' ? '\t' : *p == 'n' ? '\n' : *p == 'r' ? '\r' : *p;
        } else {
            *o++ = *p;
        }
    }
    *o = 0;
    return s;
}

static void put_escaped(FILE *f, const char *s)
{
    for (; *s; s++) {
        switch (*s) {
        case '\t': fputs("\\t", f); break;
        case '\n': fputs("\\n", f); break;
        case '\r': fputs("\\r", f); break;
        case '\\': fputs("\\\\", f); break;
        default: fputc(*s, f);
        }
    }
}

/* Splits a line on tabs into at most max fields. */
static int split(char *line, char **fields, int max)
{
    int n = 0;
    char *p = line;
    while (n < max) {
        fields[n++] = p;
        p = strchr(p, '\t');
        if (!p) break;
        *p++ = 0;
    }
    for (int i = 0; i < n; i++) unescape(fields[i]);
    return n;
}

static int card_load(void)
{
    FILE *f = fopen(card_path, "r");
    char line[8192];
    char *fd[6];
    if (!f) return 0;
    card_free();
    own_number[0] = 0;
    while (fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        if (line[0] == '#' || line[0] == 0) continue;
        int n = split(line, fd, 6);
        if (n >= 2 && !strcmp(fd[0], "NUMBER")) {
            snprintf(own_number, sizeof own_number, "%s", fd[1]);
        } else if (n >= 2 && !strcmp(fd[0], "ADN_SLOTS")) {
            card_resize(atoi(fd[1]), 0);
        } else if (n >= 2 && !strcmp(fd[0], "SMS_SLOTS")) {
            card_resize(0, atoi(fd[1]));
        } else if (n == 4 && !strcmp(fd[0], "ADN")) {
            int i = atoi(fd[1]);
            if (i < 0 || i >= adn_count) continue;
            free(adn[i].name); free(adn[i].num);
            adn[i].name = strdup(fd[2]); adn[i].num = strdup(fd[3]);
        } else if (n == 6 && !strcmp(fd[0], "SMS")) {
            int i = atoi(fd[1]);
            int y = 0, mo = 0, d = 0, h = 0, mi = 0, s = 0;
            if (i < 0 || i >= sms_count) continue;
            sscanf(fd[3], "%d-%d-%d %d:%d:%d", &y, &mo, &d, &h, &mi, &s);
            memset(&sms[i].time, 0, sizeof sms[i].time);
            sms[i].time.wYear = y; sms[i].time.wMonth = mo; sms[i].time.wDay = d;
            sms[i].time.wHour = h; sms[i].time.wMinute = mi; sms[i].time.wSecond = s;
            sms[i].type = atoi(fd[2]);
            free(sms[i].num); free(sms[i].msg);
            sms[i].num = strdup(fd[4]); sms[i].msg = strdup(fd[5]);
        }
    }
    fclose(f);
    return 1;
}

static int card_save(void)
{
    FILE *f = fopen(card_path, "w");
    if (!f) return FE_WRITE;
    fprintf(f, "# SIM card of the DRATALIOHAND stand-in\nNUMBER\t");
    put_escaped(f, own_number);
    fprintf(f, "\nADN_SLOTS\t%d\nSMS_SLOTS\t%d\n", adn_count, sms_count);
    for (int i = 0; i < adn_count; i++) {
        if (!*adn[i].name && !*adn[i].num) continue;
        fprintf(f, "ADN\t%d\t", i);
        put_escaped(f, adn[i].name); fputc('\t', f);
        put_escaped(f, adn[i].num); fputc('\n', f);
    }
    for (int i = 0; i < sms_count; i++) {
        SYSTEMTIME *t = &sms[i].time;
        if (!*sms[i].num && !*sms[i].msg) continue;
        fprintf(f, "SMS\t%d\t%d\t%04d-%02d-%02d %02d:%02d:%02d\t", i, sms[i].type,
                t->wYear, t->wMonth, t->wDay, t->wHour, t->wMinute, t->wSecond);
        put_escaped(f, sms[i].num); fputc('\t', f);
        put_escaped(f, sms[i].msg); fputc('\n', f);
    }
    fclose(f);
    return FE_SUCCESS;
}

/* UTF-8 to UTF-16, cut to size - 1 units and null-terminated; returns the length. */
static int to_utf16(const char *s, uint16_t *out, int size)
{
    const unsigned char *p = (const unsigned char *)s;
    int n = 0;
    while (*p) {
        uint32_t c;
        if (*p < 0x80) c = *p++;
        else if ((*p & 0xE0) == 0xC0 && p[1]) { c = (*p & 0x1F) << 6 | (p[1] & 0x3F); p += 2; }
        else if ((*p & 0xF0) == 0xE0 && p[1] && p[2]) { c = (*p & 0x0F) << 12 | (p[1] & 0x3F) << 6 | (p[2] & 0x3F); p += 3; }
        else if ((*p & 0xF8) == 0xF0 && p[1] && p[2] && p[3]) {
            c = (*p & 0x07) << 18 | (p[1] & 0x3F) << 12 | (p[2] & 0x3F) << 6 | (p[3] & 0x3F); p += 4;
        } else { c = '?'; p++; }
        if (c >= 0x10000) {
            if (n + 2 > size - 1) break;
            c -= 0x10000;
            out[n++] = 0xD800 | (c >> 10);
            out[n++] = 0xDC00 | (c & 0x3FF);
        } else {
            if (n + 1 > size - 1) break;
            out[n++] = c;
        }
    }
    out[n] = 0;
    return n;
}

/* UTF-16 (at most size units, null-terminated) to a new UTF-8 string. */
static char *from_utf16(const uint16_t *s, int size)
{
    char *out = malloc(size * 3 + 1), *o = out;
    for (int i = 0; i < size && s[i]; i++) {
        uint32_t c = s[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < size && s[i + 1] >= 0xDC00 && s[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (s[++i] - 0xDC00);
        if (c < 0x80) *o++ = c;
        else if (c < 0x800) { *o++ = 0xC0 | c >> 6; *o++ = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { *o++ = 0xE0 | c >> 12; *o++ = 0x80 | (c >> 6 & 0x3F); *o++ = 0x80 | (c & 0x3F); }
        else { *o++ = 0xF0 | c >> 18; *o++ = 0x80 | (c >> 12 & 0x3F); *o++ = 0x80 | (c >> 6 & 0x3F); *o++ = 0x80 | (c & 0x3F); }
    }
    *o = 0;
    return out;
}

int FTSIM_Init(void) { return FE_SUCCESS; }

int FTSIM_Final(void)
{
    connected = 0;
    card_free();
    return FE_SUCCESS;
}

int FTSIM_Connect(FT_SIM_CTX *ctx)
{
    (void)ctx;
    card_path_init();
    if (!card_load()) return FE_NO_CARD;
    connected = 1;
    return FE_SUCCESS;
}

int FTSIM_Disconnect(FT_SIM_CTX *ctx)
{
    (void)ctx;
    if (!connected) return FE_CONNECT;
    connected = 0;
    return card_save();
}

static int select_file(FT_FILE_CTX *ctx, int count, int size)
{
    if (!connected) return FE_CONNECT;
    ctx->nRecCount = count;
    ctx->nRecSize = size;
    return FE_SUCCESS;
}

int FTADN_SelectFile(FT_FILE_CTX *ctx) { return select_file(ctx, adn_count, sizeof(FT_ADN_ITEMW)); }
int FTSMS_SelectFile(FT_FILE_CTX *ctx) { return select_file(ctx, sms_count, sizeof(FT_SMS_ITEMW)); }

int FTADN_ReadItemW(FT_ADN_ITEMW *item)
{
    if (!connected) return FE_CONNECT;
    if (item->Index < 0 || item->Index >= adn_count) return FE_PARAM;
    item->NameLen = to_utf16(adn[item->Index].name, item->Name, 256);
    item->NumLen = to_utf16(adn[item->Index].num, item->Num, 512);
    return FE_SUCCESS;
}

/* A phone-book record holds at most 20 dialling digits (0-9 * #) after an optional +. */
static int dialable(const char *num)
{
    int n = 0;
    if (*num == '+') num++;
    for (; *num; num++, n++)
        if (!strchr("0123456789*#", *num)) return 0;
    return n <= 20;
}

int FTADN_WriteItemW(FT_ADN_ITEMW *item)
{
    if (!connected) return FE_CONNECT;
    if (item->Index < 0 || item->Index >= adn_count) return FE_PARAM;
    char *num = from_utf16(item->Num, 512);
    if (!dialable(num)) { free(num); return FE_WRONGNUM; }
    free(adn[item->Index].name); free(adn[item->Index].num);
    adn[item->Index].name = from_utf16(item->Name, 256);
    adn[item->Index].num = num;
    return FE_SUCCESS;
}

int FTADN_Flush(void)
{
    if (!connected) return FE_CONNECT;
    return card_save();
}

int FTSMS_ReadItemW(FT_SMS_ITEMW *item)
{
    if (!connected) return FE_CONNECT;
    if (item->Index < 0 || item->Index >= sms_count) return FE_PARAM;
    Sms *s = &sms[item->Index];
    item->Type = s->type;
    item->NumLen = to_utf16(s->num, item->Num, 44);
    item->MsgLen = to_utf16(s->msg, item->Msg, 256);
    item->SaveTime = s->time;
    return FE_SUCCESS;
}

int FTSMS_WriteItemW(FT_SMS_ITEMW *item)
{
    if (!connected) return FE_CONNECT;
    if (item->Index < 0 || item->Index >= sms_count) return FE_PARAM;
    Sms *s = &sms[item->Index];
    free(s->num); free(s->msg);
    s->type = item->Type;
    /* Type 0 (FT_SMS_TYPE_EMPTY) frees the slot: it keeps no number or text. */
    s->num = item->Type ? from_utf16(item->Num, 44) : strdup("");
    s->msg = item->Type ? from_utf16(item->Msg, 256) : strdup("");
    s->time = item->SaveTime;
    return FE_SUCCESS;
}

/* The card's own number, zero-padded, into the caller's 21-byte buffer. */
int FTPhoneNumber(unsigned char *buf)
{
    if (!connected) return FE_CONNECT;
    size_t n = strlen(own_number);
    memset(buf, 0, 21);
    memcpy(buf, own_number, n > 20 ? 20 : n);
    return FE_SUCCESS;
}
