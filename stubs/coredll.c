/* Stand-in for the phone's system library coredll: only the entry points that the programs reach.
   Built as libcoredll.so and libCoredll.so, the names under which Mono looks for it. */
#include <dirent.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

extern char **environ;

typedef struct {
    unsigned char ACLineStatus, BatteryFlag, BatteryPercent, Reserved1;
    int BatteryLifeTime, BatteryFullTime;
    unsigned char Reserved2, BackupBatteryFlag, BackupBatteryPercent, Reserved3;
    int BackupBatteryLifeTime, BackupBatteryFullTime;
} SYSTEM_POWER_STATUS;

static int read_number(const char *dir, const char *name, const char *file) {
    char path[4096];
    int value = 255;
    snprintf(path, sizeof path, "%s/%s/%s", dir, name, file);
    FILE *f = fopen(path, "r");
    if (f) {
        if (fscanf(f, "%d", &value) != 1) value = 255;
        fclose(f);
    }
    return value;
}

static int is_type(const char *dir, const char *name, const char *type) {
    char path[4096], text[32] = "";
    snprintf(path, sizeof path, "%s/%s/type", dir, name);
    FILE *f = fopen(path, "r");
    if (!f) return 0;
    if (!fgets(text, sizeof text, f)) text[0] = 0;
    fclose(f);
    return strncmp(text, type, strlen(type)) == 0;
}

/* Battery percent and AC line from a folder laid out like /sys/class/power_supply;
   COREDLL_POWER_SUPPLY points at another one. 255 stands for unknown, as on the phone.
   The files are read on every call, so update, the ask for fresh values, always holds. */
int GetSystemPowerStatusEx(SYSTEM_POWER_STATUS *status, int update) {
    const char *dir = getenv("COREDLL_POWER_SUPPLY");
    if (!dir) dir = "/sys/class/power_supply";
    memset(status, 0, sizeof *status);
    status->ACLineStatus = 255;
    status->BatteryPercent = 255;
    DIR *d = opendir(dir);
    if (!d) return 0;
    struct dirent *e;
    while ((e = readdir(d))) {
        if (e->d_name[0] == '.') continue;
        if (is_type(dir, e->d_name, "Battery")) status->BatteryPercent = read_number(dir, e->d_name, "capacity");
        if (is_type(dir, e->d_name, "Mains")) status->ACLineStatus = read_number(dir, e->d_name, "online");
    }
    closedir(d);
    return 1;
}

int GetUserDefaultLangID(void) {
    const char *lang = getenv("LANG");
    return lang && strncmp(lang, "de", 2) == 0 ? 0x0407 : 0x0409;
}

/* Starts the program with its command line: backslashes are read as slashes, an existing .exe
   is run by mono, any other name is looked up on PATH. Returns 0 where it cannot start it. */
int CreateProcessW(const char *application, const char *commandLine, int a3, int a4, int a5, int a6,
                   int a7, int a8, int a9, int a10) {
    char program[4096];
    char *args[4];
    int n = 0;
    pid_t pid;
    snprintf(program, sizeof program, "%s", application ? application : "");
    for (char *c = program; *c; c++)
        if (*c == '\\') *c = '/';
    size_t len = strlen(program);
    if (len > 4 && strcasecmp(program + len - 4, ".exe") == 0 && access(program, F_OK) == 0) args[n++] = "mono";
    args[n++] = program;
    if (commandLine && *commandLine) args[n++] = (char *)commandLine;
    args[n] = NULL;
    fprintf(stderr, "coredll: CreateProcessW starts %s %s\n", program, commandLine ? commandLine : "");
    if (posix_spawnp(&pid, args[0], NULL, NULL, args, environ) != 0) {
        fprintf(stderr, "coredll: CreateProcessW cannot start %s\n", program);
        return 0;
    }
    return 1;
}

int MessageBeep(int type) {
    fputc('\a', stderr);
    return 1;
}
