/* Stand-in for winmm.dll's mciSendString off Windows (Mono resolves DllImport("winmm.dll") to
 * libwinmm.so). It takes the four commands FrmMain sends to its one waveaudio alias:
 *   open new Type waveaudio Alias recsound / record recsound / save recsound "<path>" / close recsound
 * Like MCI it records from the default input, here the first .wav file by name in the rig folder
 * FRG_RIG (see stubs/NAudio/NAudioStub.vb: a file's signal plays once from its last write time).
 * Save writes a WAV in the rig file's format holding the rig's samples from the record call to the
 * save call, silence where the rig was silent. Returns 0, or a nonzero MCI error code. */
#define _GNU_SOURCE
#include <dirent.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <time.h>

#define MCIERR_UNRECOGNIZED_COMMAND 261
#define MCIERR_INVALID_DEVICE_NAME 263
#define MCIERR_DEVICE_NOT_READY 276
#define MCIERR_FILE_NOT_SAVED 286
#define MCIERR_NONAPPLICABLE_FUNCTION 302

static int is_open, is_recording;
static double record_time;
static char rig_file[4096];

static double now(void) {
    struct timespec ts;
    clock_gettime(CLOCK_REALTIME, &ts);
    return ts.tv_sec + ts.tv_nsec / 1e9;
}

static int is_wav(const struct dirent *e) {
    size_t n = strlen(e->d_name);
    return n > 4 && strcasecmp(e->d_name + n - 4, ".wav") == 0;
}

static int by_name(const struct dirent **a, const struct dirent **b) {
    return strcmp((*a)->d_name, (*b)->d_name);
}

/* The first rig file by name, or 0 when there is none. */
static int find_rig(char *out, size_t size) {
    const char *dir = getenv("FRG_RIG");
    struct dirent **list;
    int n = dir ? scandir(dir, &list, is_wav, by_name) : -1;
    if (n <= 0) return 0;
    snprintf(out, size, "%s/%s", dir, list[0]->d_name);
    for (int i = 0; i < n; i++) free(list[i]);
    free(list);
    return 1;
}

static uint32_t le32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (uint32_t)p[3] << 24; }

static void put32(unsigned char *p, uint32_t v) {
    for (int i = 0; i < 4; i++) p[i] = v >> (8 * i);
}

static int save(const char *path) {
    struct stat st;
    FILE *in = fopen(rig_file, "rb");
    if (!in || fstat(fileno(in), &st) != 0) {
        if (in) fclose(in);
        return MCIERR_DEVICE_NOT_READY;
    }
    unsigned char *wav = malloc(st.st_size > 0 ? st.st_size : 1);
    size_t size = fread(wav, 1, st.st_size, in);
    fclose(in);
    /* Walk the RIFF chunks for fmt and data. */
    unsigned char *fmt = NULL, *data = NULL;
    uint32_t fmt_size = 0, data_size = 0;
    for (size_t pos = 12; size >= 12 && pos + 8 <= size;) {
        uint32_t len = le32(wav + pos + 4);
        if (memcmp(wav + pos, "fmt ", 4) == 0) fmt = wav + pos + 8, fmt_size = len;
        if (memcmp(wav + pos, "data", 4) == 0) {
            data = wav + pos + 8;
            data_size = len < size - pos - 8 ? len : size - pos - 8;
        }
        pos += 8 + len + (len & 1);
    }
    if (!fmt || !data || fmt_size < 16) {
        free(wav);
        return MCIERR_DEVICE_NOT_READY;
    }
    uint32_t rate = le32(fmt + 4), align = fmt[12] | fmt[13] << 8;
    double start = st.st_mtim.tv_sec + st.st_mtim.tv_nsec / 1e9;
    long frames = (long)((now() - record_time) * rate);
    long offset = (long)((record_time - start) * rate), rig_frames = data_size / align;
    unsigned char *clip = calloc(frames > 0 ? frames : 1, align);
    for (long i = 0; i < frames; i++)
        if (offset + i >= 0 && offset + i < rig_frames) memcpy(clip + i * align, data + (offset + i) * align, align);

    char name[4096];
    snprintf(name, sizeof name, "%s", path);
    for (char *c = name; *c; c++)
        if (*c == '\\') *c = '/';
    FILE *out = fopen(name, "wb");
    int rc = 0;
    if (!out) rc = MCIERR_FILE_NOT_SAVED;
    else {
        unsigned char head[8];
        uint32_t clip_size = frames * align;
        fwrite("RIFF", 1, 4, out);
        put32(head, 4 + 8 + fmt_size + 8 + clip_size);
        fwrite(head, 1, 4, out);
        fwrite("WAVEfmt ", 1, 8, out);
        put32(head, fmt_size);
        fwrite(head, 1, 4, out);
        fwrite(fmt, 1, fmt_size, out);
        fwrite("data", 1, 4, out);
        put32(head, clip_size);
        fwrite(head, 1, 4, out);
        fwrite(clip, align, frames, out);
        if (fclose(out) != 0) rc = MCIERR_FILE_NOT_SAVED;
    }
    free(clip);
    free(wav);
    return rc;
}

int mciSendString(const char *command, char *buffer, int size, void *callback) {
    char verb[16] = "", alias[64] = "", path[4096] = "";
    (void)buffer, (void)size, (void)callback;
    if (sscanf(command, "%15s", verb) != 1) return MCIERR_UNRECOGNIZED_COMMAND;
    if (strcasecmp(verb, "open") == 0) {
        const char *at = strcasestr(command, " alias ");
        if (!at || sscanf(at + 7, "%63s", alias) != 1 || strcasecmp(alias, "recsound") != 0)
            return MCIERR_INVALID_DEVICE_NAME;
        is_open = 1, is_recording = 0;
        return 0;
    }
    if (sscanf(command, "%*s %63s", alias) != 1 || strcasecmp(alias, "recsound") != 0 || !is_open)
        return MCIERR_INVALID_DEVICE_NAME;
    if (strcasecmp(verb, "record") == 0) {
        if (!find_rig(rig_file, sizeof rig_file)) return MCIERR_DEVICE_NOT_READY;
        record_time = now(), is_recording = 1;
        return 0;
    }
    if (strcasecmp(verb, "save") == 0) {
        if (!is_recording) return MCIERR_NONAPPLICABLE_FUNCTION;
        if (sscanf(command, "%*s %*s \"%4095[^\"]\"", path) != 1 && sscanf(command, "%*s %*s %4095s", path) != 1)
            return MCIERR_FILE_NOT_SAVED;
        return save(path);
    }
    if (strcasecmp(verb, "close") == 0) {
        is_open = is_recording = 0;
        return 0;
    }
    return MCIERR_UNRECOGNIZED_COMMAND;
}
