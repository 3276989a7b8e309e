/*
 * Stand-in for the Windows sound device behind winmm.dll's mciSendString, built as libwinmm.so
 * so that Mono's DllImport("winmm.dll") finds it. It plays nothing aloud: it takes the commands
 * the program sends (open, play, stop, close, setaudio, status ... mode), keeps each alias open
 * with its wav file's own length (read from the file's header), answers "playing" until that
 * length has passed since play, then "stopped", and writes every command to standard error.
 */
#include <stdio.h>
#include <string.h>
#include <strings.h>
#include <time.h>

#define MAX_ALIASES 64
#define ERR_NOT_OPEN 263          /* MCIERR_INVALID_DEVICE_NAME */
#define ERR_FILE_NOT_FOUND 275    /* MCIERR_FILE_NOT_FOUND */
#define ERR_ALIAS_IN_USE 289      /* MCIERR_DUPLICATE_ALIAS */
#define ERR_UNRECOGNIZED 261      /* MCIERR_UNRECOGNIZED_COMMAND */

typedef struct {
    char name[64];
    double length;      /* seconds of sound in the wav file */
    double started;     /* monotonic time of play, or -1 when not playing */
} Alias;

static Alias aliases[MAX_ALIASES];
static int alias_count;

static double now(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return ts.tv_sec + ts.tv_nsec / 1e9;
}

static unsigned read_le(const unsigned char *p, int n)
{
    unsigned v = 0;
    for (int i = n - 1; i >= 0; i--)
        v = (v << 8) | p[i];
    return v;
}

/* Length in seconds from the RIFF header: the data chunk's size over the fmt chunk's byte rate. */
static double wav_length(FILE *f)
{
    unsigned char head[12], chunk[8], fmt[16];
    unsigned byte_rate = 0;
    if (fread(head, 1, 12, f) != 12 || memcmp(head, "RIFF", 4) || memcmp(head + 8, "WAVE", 4))
        return 0;
    while (fread(chunk, 1, 8, f) == 8) {
        unsigned size = read_le(chunk + 4, 4);
        if (!memcmp(chunk, "fmt ", 4) && size >= 16) {
            if (fread(fmt, 1, 16, f) != 16)
                return 0;
            byte_rate = read_le(fmt + 8, 4);
            size -= 16;
        } else if (!memcmp(chunk, "data", 4)) {
            return byte_rate ? (double)size / byte_rate : 0;
        }
        fseek(f, size + (size & 1), SEEK_CUR);
    }
    return 0;
}

static Alias *find_alias(const char *name)
{
    for (int i = 0; i < alias_count; i++)
        if (!strcasecmp(aliases[i].name, name))
            return &aliases[i];
    return NULL;
}

/* Takes the next word, or a quoted text as one word without its quotes. */
static char *next_word(char **rest)
{
    char *p = *rest, *word;
    while (*p == ' ')
        p++;
    if (!*p)
        return NULL;
    if (*p == '"') {
        word = ++p;
        while (*p && *p != '"')
            p++;
    } else {
        word = p;
        while (*p && *p != ' ')
            p++;
    }
    if (*p)
        *p++ = '\0';
    *rest = p;
    return word;
}

static void answer(char *buffer, int size, const char *text)
{
    if (buffer && size > 0) {
        strncpy(buffer, text, size - 1);
        buffer[size - 1] = '\0';
    }
}

int mciSendString(const char *command, char *buffer, int buffer_size, void *callback)
{
    char line[1024], *rest = line, *verb, *name;
    Alias *alias;
    (void)callback;

    fprintf(stderr, "winmm: %s\n", command ? command : "");
    answer(buffer, buffer_size, "");
    if (!command)
        return ERR_UNRECOGNIZED;
    snprintf(line, sizeof line, "%s", command);
    verb = next_word(&rest);
    if (!verb)
        return ERR_UNRECOGNIZED;

    if (!strcasecmp(verb, "open")) {
        char *path = next_word(&rest), *word;
        FILE *f;
        if (!path)
            return ERR_UNRECOGNIZED;
        for (char *p = path; *p; p++)
            if (*p == '\\')
                *p = '/';
        name = path;
        while ((word = next_word(&rest)))
            if (!strcasecmp(word, "alias") && (word = next_word(&rest)))
                name = word;
        if (find_alias(name))
            return ERR_ALIAS_IN_USE;
        if (alias_count == MAX_ALIASES)
            return ERR_UNRECOGNIZED;
        if (!(f = fopen(path, "rb")))
            return ERR_FILE_NOT_FOUND;
        alias = &aliases[alias_count++];
        snprintf(alias->name, sizeof alias->name, "%s", name);
        alias->length = wav_length(f);
        alias->started = -1;
        fclose(f);
        return 0;
    }

    name = next_word(&rest);
    if (!name || !(alias = find_alias(name)))
        return ERR_NOT_OPEN;

    if (!strcasecmp(verb, "play")) {
        alias->started = now();
    } else if (!strcasecmp(verb, "stop")) {
        alias->started = -1;
    } else if (!strcasecmp(verb, "close")) {
        *alias = aliases[--alias_count];
    } else if (!strcasecmp(verb, "setaudio")) {
        /* Nothing is heard, so the volume only shows in the logged command. */
    } else if (!strcasecmp(verb, "status")) {
        char *item = next_word(&rest);
        if (!item || strcasecmp(item, "mode"))
            return ERR_UNRECOGNIZED;
        if (alias->started >= 0 && now() - alias->started < alias->length)
            answer(buffer, buffer_size, "playing");
        else
            answer(buffer, buffer_size, "stopped");
    } else {
        return ERR_UNRECOGNIZED;
    }
    return 0;
}
