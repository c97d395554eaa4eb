/*
 * ACMSCTL1.DLL の代わり（stand-in）。全銀 TCP/IP の通信モジュール（別製品、Windows 専用）と相手の全銀サーバーは
 * ここに無いので、同じ入口（PRIVANOCallSendNoDiscEx / PRIVANOCallRecvNoDiscEx / PRIVANORasDisc）で
 * この機械の上の「サーバーのフォルダー」とファイルをやり取りします。
 *   サーバーのフォルダー：環境変数 ACMSCTL1_SERVER（無ければ現在のフォルダーの ZgnServer）
 *   送信   ：送信データファイルを <サーバー>/<利用者>/<ファイル> へ写し、サイクル番号を <ファイル>.cycle に書く
 *   受信   ：<サーバー>/<利用者>/<ファイル> を受信データファイルへ写し、<ファイル>.received に移す（受信済み）
 *   再受信 ：受信済みの <ファイル>.received（無ければ未受信のもの）をもう一度受ける
 * 戻り値は呼び出し側（109 ApiLink）が読む RC_NORMAL 0 / RC_NOFILE 3 / RC_ENV -1、メッセージの頭は APC / COM。
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/types.h>

#define START_REQUEST 0U
#define RESEND_REQUEST 1U
#define RC_NORMAL 0
#define RC_NOFILE 3
#define RC_ENV (-1)
#define MSG_MAX 255

static void message(char *msg, const char *text, const char *arg)
{
    if (msg != NULL) snprintf(msg, MSG_MAX, text, arg ? arg : "");
}

/* \ を / にします（設定ファイルの Windows 形式のパス） */
static void slashes(char *path)
{
    for (; *path; path++) if (*path == '\\') *path = '/';
}

static void server_path(char *out, size_t size, const char *uid, const char *fid, const char *suffix)
{
    const char *root = getenv("ACMSCTL1_SERVER");
    if (root == NULL || *root == '\0') root = "ZgnServer";
    mkdir(root, 0755);
    snprintf(out, size, "%s/%s", root, uid);
    mkdir(out, 0755);
    snprintf(out, size, "%s/%s/%s%s", root, uid, fid, suffix);
}

static int copy_file(const char *from, const char *to)
{
    FILE *in = fopen(from, "rb");
    if (in == NULL) return -1;
    FILE *out = fopen(to, "wb");
    if (out == NULL) { fclose(in); return -2; }
    char buf[8192];
    size_t n;
    while ((n = fread(buf, 1, sizeof buf, in)) > 0) fwrite(buf, 1, n, out);
    fclose(in);
    fclose(out);
    return 0;
}

int PRIVANOCallSendNoDiscEx(const char *uid, const char *fid, const char *fname, unsigned int cycle,
                            char *msg, unsigned int check, unsigned int display)
{
    char local[1024], remote[1024];
    (void)check; (void)display;
    if (msg) msg[0] = '\0';
    if (uid == NULL || fid == NULL || fname == NULL || *uid == '\0' || *fid == '\0') {
        message(msg, "APC001 parameter error", NULL);
        return RC_ENV;
    }
    snprintf(local, sizeof local, "%s", fname);
    slashes(local);
    server_path(remote, sizeof remote, uid, fid, "");
    int rc = copy_file(local, remote);
    if (rc == -1) { message(msg, "APC301 send file not found: %s", local); return RC_ENV; }
    if (rc != 0) { message(msg, "COM201 server write error: %s", remote); return 2; }
    server_path(remote, sizeof remote, uid, fid, ".cycle");
    FILE *c = fopen(remote, "w");
    if (c != NULL) { fprintf(c, "%u\n", cycle); fclose(c); }
    return RC_NORMAL;
}

int PRIVANOCallRecvNoDiscEx(const char *uid, const char *fid, const char *fname, unsigned int cycle, unsigned int denbun,
                            char *msg, unsigned int check, unsigned int display)
{
    char local[1024], remote[1024], received[1024];
    (void)cycle; (void)check; (void)display;
    if (msg) msg[0] = '\0';
    if (uid == NULL || fid == NULL || fname == NULL || *uid == '\0' || *fid == '\0' || *fname == '\0') {
        message(msg, "APC001 parameter error", NULL);
        return RC_ENV;
    }
    snprintf(local, sizeof local, "%s", fname);
    slashes(local);
    server_path(remote, sizeof remote, uid, fid, "");
    server_path(received, sizeof received, uid, fid, ".received");
    struct stat st;
    if (denbun == RESEND_REQUEST && stat(received, &st) == 0) {
        /* 受信済みのものをもう一度 */
        if (copy_file(received, local) != 0) { message(msg, "APC302 receive file write error: %s", local); return RC_ENV; }
        return RC_NORMAL;
    }
    if (stat(remote, &st) != 0) {
        message(msg, "COM003 no file to receive: %s", fid);
        return RC_NOFILE;
    }
    if (copy_file(remote, local) != 0) { message(msg, "APC302 receive file write error: %s", local); return RC_ENV; }
    rename(remote, received);
    return RC_NORMAL;
}

int PRIVANORasDisc(const char *uid)
{
    (void)uid;
    return 1;
}
