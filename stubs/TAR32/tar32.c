/* TAR32.DLL の代替 (stand-in for the Windows tar/gzip DLL, built as libTAR32.so, mapped by IT2Compress.dll.config).
   Tar(hwnd, cmdline, out, size): TAR32 形式のコマンド行 (--display-dialog=N -cv -z9 -f "arc" "file" ...) を
   読み、システムの tar (gzip) で実際に圧縮・展開する。圧縮するファイル名のワイルドカード (mdb/*.mdb など) は
   TAR32 と同じく展開する (一致しない語はそのまま)。戻り値 0 = 正常、それ以外 = tar の終了コード。 */
#include <glob.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <fcntl.h>

extern char **environ;

/* 引用符付きのコマンド行を語に分ける ("\" は "/" に) */
static int split(const char *s, char **argv, int max)
{
    int n = 0;
    while (*s && n < max) {
        while (*s == ' ' || *s == '\t') s++;
        if (!*s) break;
        char *w = malloc(strlen(s) + 1), *p = w;
        int q = 0;
        for (; *s && (q || (*s != ' ' && *s != '\t')); s++) {
            if (*s == '"') { q = !q; continue; }
            *p++ = (*s == '\\') ? '/' : *s;
        }
        *p = 0;
        argv[n++] = w;
    }
    return n;
}

int Tar(int hwnd, const char *cmd, char *out, int size)
{
    (void)hwnd; (void)out; (void)size;
    if (!cmd) return -1;
    int max = 16 + (int)strlen(cmd) / 2;
    char **w = calloc(max, sizeof(char *));
    char **a = calloc(max + 8, sizeof(char *));
    int n = split(cmd, w, max), k = 0, i, mode = 0, gz = 0;
    const char *arc = NULL;
    for (i = 0; i < n; i++) {
        if (strncmp(w[i], "--", 2) == 0) continue;          /* --display-dialog=0 など */
        if (w[i][0] == '-' && !arc && w[i][1]) {
            const char *o;
            for (o = w[i] + 1; *o; o++) {
                if (*o == 'c' || *o == 'x' || *o == 't') mode = *o;
                else if (*o == 'z') gz = 1;                  /* -z9 の圧縮レベルは gzip 既定 */
                else if (*o == 'f' && i + 1 < n) arc = w[++i];
            }
            continue;
        }
        break;
    }
    if (!mode || !arc) return -1;
    glob_t g = {0};
    if (mode == 'c') {
        int j;
        for (j = i; j < n; j++) glob(w[j], GLOB_NOCHECK | (j > i ? GLOB_APPEND : 0), NULL, &g);
        free(a);
        a = calloc(g.gl_pathc + 8, sizeof(char *));
    }
    a[k++] = "tar";
    a[k++] = mode == 'c' ? "-c" : mode == 'x' ? "-x" : "-t";
    if (gz) a[k++] = "-z";
    a[k++] = "-f";
    a[k++] = (char *)arc;
    if (i < n) a[k++] = "--";
    if (mode == 'c') {
        size_t j;
        for (j = 0; j < g.gl_pathc; j++) a[k++] = g.gl_pathv[j];
    } else {
        int j;
        for (j = i; j < n; j++) a[k++] = w[j];
    }
    a[k] = NULL;

    posix_spawn_file_actions_t fa;
    posix_spawn_file_actions_init(&fa);
    posix_spawn_file_actions_addopen(&fa, 1, "/dev/null", O_WRONLY, 0);
    pid_t pid;
    int st = -1;
    if (posix_spawnp(&pid, "tar", &fa, NULL, a, environ) == 0 && waitpid(pid, &st, 0) == pid)
        st = WIFEXITED(st) ? WEXITSTATUS(st) : -1;
    else
        st = -1;
    posix_spawn_file_actions_destroy(&fa);
    if (mode == 'c') globfree(&g);
    for (i = 0; i < n; i++) free(w[i]);
    free(w); free(a);
    return st;
}

int TarGetVersion(void)
{
    return 100;
}
