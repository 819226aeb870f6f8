/*
 * Stand-in for the SMS gateway client kkstar_sms.dll, which can't be had here. Built as
 * libkkstar_sms.so beside the exe. Nothing leaves the machine: a message that the gateway would
 * take is appended to an outbox text file.
 *
 * KKSTAR_SMS_GATEWAYS names the gateway list (else Gateways.txt beside this library): one entry
 * a line, the gateway name in the first 16 characters and the per-message character limit in
 * the last three digits. KKSTAR_SMS_OUTBOX names the outbox (else Outbox.txt beside this
 * library): one line a message, its fields separated by tabs.
 * Strings are UTF-8 char* both ways; the returned ones are malloc'd for the caller to free.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <libgen.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

static void file_path(char *out, size_t size, const char *env, const char *name)
{
    const char *value = getenv(env);
    Dl_info info;
    if (value && *value) {
        snprintf(out, size, "%s", value);
    } else if (dladdr((void *)file_path, &info) && info.dli_fname) {
        char dir[4096];
        snprintf(dir, sizeof dir, "%s", info.dli_fname);
        snprintf(out, size, "%s/%s", dirname(dir), name);
    } else {
        snprintf(out, size, "%s", name);
    }
}

/* Characters, not bytes, of a UTF-8 string. */
static int utf8_length(const char *s)
{
    int n = 0;
    for (; *s; s++)
        if ((*s & 0xC0) != 0x80) n++;
    return n;
}

/* Reads the list; with buffer, joins the entries by CRLF; with gateway, returns its limit
 * (0 when it is not listed). */
static int read_gateways(char **buffer, const char *gateway)
{
    char path[4096], line[1024];
    size_t used = 0;
    int limit = 0;
    FILE *f;
    file_path(path, sizeof path, "KKSTAR_SMS_GATEWAYS", "Gateways.txt");
    if (buffer) { *buffer = malloc(1); **buffer = 0; }
    f = fopen(path, "r");
    if (!f) return 0;
    while (fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        size_t len = strlen(line);
        if (len == 0 || line[0] == '#') continue;
        if (buffer) {
            *buffer = realloc(*buffer, used + len + 3);
            if (used) { memcpy(*buffer + used, "\r\n", 2); used += 2; }
            memcpy(*buffer + used, line, len + 1);
            used += len;
        }
        if (gateway && len > 3) {
            /* The name is the first 16 characters, trimmed, as the forms read it. */
            char name[64];
            int i = 0;
            const char *p = line;
            for (int c = 0; *p && c < 16; c++) {
                do { if (i < 63) name[i++] = *p; p++; } while ((*p & 0xC0) == 0x80);
            }
            name[i] = 0;
            while (i > 0 && name[i - 1] == ' ') name[--i] = 0;
            char *start = name;
            while (*start == ' ') start++;
            if (!strcmp(start, gateway)) limit = atoi(line + len - 3);
        }
    }
    fclose(f);
    return limit;
}

char *GetGatewayList(void)
{
    char *list;
    read_gateways(&list, NULL);
    return list;
}

char *SendSms(const char *gateway, const char *user, const char *password, const char *phone,
              const char *content, const char *nickname, const char *extent)
{
    char path[4096], result[512];
    int limit, parts;
    FILE *f;
    time_t now = time(NULL);
    (void)password; (void)extent;
    if (!gateway || !*gateway) return strdup("发送失败: 没有选择网关");
    if (!user || !*user) return strdup("发送失败: 没有登录账号");
    if (!phone || !*phone) return strdup("发送失败: 没有接收号码");
    if (!content || !*content) return strdup("发送失败: 没有短信内容");
    limit = read_gateways(NULL, gateway);
    if (limit <= 0) {
        snprintf(result, sizeof result, "发送失败: 网关 %s 不在网关列表中", gateway);
        return strdup(result);
    }
    parts = (utf8_length(content) + limit - 1) / limit;
    file_path(path, sizeof path, "KKSTAR_SMS_OUTBOX", "Outbox.txt");
    f = fopen(path, "a");
    if (!f) return strdup("发送失败: 不能写入发件箱");
    char stamp[32];
    strftime(stamp, sizeof stamp, "%Y-%m-%d %H:%M:%S", localtime(&now));
    fprintf(f, "%s\t%s\t%s\t%s\t%s\t%d\t", stamp, gateway, user, phone, nickname ? nickname : "", parts);
    for (const char *p = content; *p; p++) {
        if (*p == '\n') fputs("\\n", f);
        else if (*p == '\r') fputs("\\r", f);
        else if (*p == '\t') fputs("\\t", f);
        else if (*p == '\\') fputs("\\\\", f);
        else fputc(*p, f);
    }
    fputc('\n', f);
    fclose(f);
    snprintf(result, sizeof result, "发送成功: 已通过 %s 发送到 %s, 共%d条", gateway, phone, parts);
    return strdup(result);
}
