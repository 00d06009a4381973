/*
 * Stand-in for winmm.dll's mciSendString under Mono (mapped in stubs/App.config, built by
 * src/DESKTOPSCHEDULER.vbproj with gcc). It takes the MCI command strings the alarm sends:
 *   open "file" [type x] alias name   -> checks the file, keeps it under the alias
 *   play name / stop name / close name
 * and returns 0 or an MCI error code as MCI does. Playing hands the file to a sound player
 * (paplay or aplay) when one is installed; without one (or without a sound device) nothing is
 * heard, but the alias still goes through open, play, stop and close.
 */
#include <errno.h>
#include <signal.h>
#include <spawn.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/types.h>
#include <sys/wait.h>
#include <unistd.h>
#include <fcntl.h>

#define MCIERR_UNRECOGNIZED_KEYWORD 259
#define MCIERR_UNRECOGNIZED_COMMAND 261
#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_MISSING_COMMAND_STRING 267
#define MCIERR_FILE_NOT_FOUND 275
#define MCIERR_DUPLICATE_ALIAS 289
#define MAX_DEVICES 16

extern char **environ;

struct device {
    int used;
    char alias[128];
    char *file;
    pid_t player;
};

static struct device devices[MAX_DEVICES];

/* Next word of *p (a "quoted" word keeps its spaces); NULL at the end. */
static char *next_word(char **p)
{
    char *s = *p, *w;
    while (*s == ' ' || *s == '\t') s++;
    if (*s == '\0') return NULL;
    if (*s == '"') {
        w = ++s;
        while (*s && *s != '"') s++;
    } else {
        w = s;
        while (*s && *s != ' ' && *s != '\t') s++;
    }
    if (*s) *s++ = '\0';
    *p = s;
    return w;
}

static struct device *find(const char *alias)
{
    for (int i = 0; i < MAX_DEVICES; i++)
        if (devices[i].used && strcasecmp(devices[i].alias, alias) == 0) return &devices[i];
    return NULL;
}

static void stop_player(struct device *d)
{
    if (d->player > 0) {
        kill(d->player, SIGTERM);
        waitpid(d->player, NULL, 0);
        d->player = 0;
    }
}

static void start_player(struct device *d)
{
    static const char *players[] = { "paplay", "aplay" };
    posix_spawn_file_actions_t fa;
    posix_spawn_file_actions_init(&fa);
    posix_spawn_file_actions_addopen(&fa, 1, "/dev/null", O_WRONLY, 0);
    posix_spawn_file_actions_addopen(&fa, 2, "/dev/null", O_WRONLY, 0);
    for (size_t i = 0; i < sizeof players / sizeof players[0]; i++) {
        char *argv[] = { (char *)players[i], d->file, NULL };
        pid_t pid;
        if (posix_spawnp(&pid, players[i], &fa, NULL, argv, environ) == 0) {
            d->player = pid;
            break;
        }
    }
    posix_spawn_file_actions_destroy(&fa);
}

static int command(char *p)
{
    char *verb = next_word(&p), *name, *word, *alias = NULL;
    struct device *d;

    if (verb == NULL) return MCIERR_MISSING_COMMAND_STRING;
    name = next_word(&p);
    if (name == NULL) return MCIERR_INVALID_DEVICE_NAME;

    if (strcasecmp(verb, "open") == 0) {
        while ((word = next_word(&p)) != NULL) {
            if (strcasecmp(word, "alias") == 0) alias = next_word(&p);
            else if (strcasecmp(word, "type") == 0) next_word(&p);
            else if (strcasecmp(word, "wait") != 0 && strcasecmp(word, "shareable") != 0)
                return MCIERR_UNRECOGNIZED_KEYWORD;
        }
        if (alias == NULL) alias = name;
        if (access(name, R_OK) != 0) return MCIERR_FILE_NOT_FOUND;
        if (find(alias) != NULL) return MCIERR_DUPLICATE_ALIAS;
        for (int i = 0; i < MAX_DEVICES; i++) {
            if (devices[i].used) continue;
            d = &devices[i];
            d->used = 1;
            strncpy(d->alias, alias, sizeof d->alias - 1);
            d->alias[sizeof d->alias - 1] = '\0';
            d->file = strdup(name);
            d->player = 0;
            return 0;
        }
        return MCIERR_DUPLICATE_ALIAS;
    }

    d = find(name);
    if (strcasecmp(verb, "play") == 0) {
        if (d == NULL) return MCIERR_INVALID_DEVICE_NAME;
        stop_player(d);
        start_player(d);
    } else if (strcasecmp(verb, "stop") == 0) {
        if (d == NULL) return MCIERR_INVALID_DEVICE_NAME;
        stop_player(d);
    } else if (strcasecmp(verb, "close") == 0) {
        if (d == NULL) return MCIERR_INVALID_DEVICE_NAME;
        stop_player(d);
        free(d->file);
        memset(d, 0, sizeof *d);
    } else {
        return MCIERR_UNRECOGNIZED_COMMAND;
    }
    return 0;
}

/* Mono marshals the Auto string as UTF-8; the return buffer is not filled by these commands. */
int mciSendString(const char *cmd, char *buffer, int size, void *callback)
{
    char *copy;
    int rc;
    (void)callback;
    if (buffer != NULL && size > 0) buffer[0] = '\0';
    if (cmd == NULL) return MCIERR_MISSING_COMMAND_STRING;
    copy = strdup(cmd);
    rc = command(copy);
    free(copy);
    return rc;
}

int mciSendStringA(const char *cmd, char *buffer, int size, void *callback)
{
    return mciSendString(cmd, buffer, size, callback);
}
