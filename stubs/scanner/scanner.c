/*
 * Stand-in for the USB fingerprint scanner and its vendor library (libBioNetACS.so).
 *
 * The device: connected when FINGER_SENSOR_DIR names an existing folder. Each *.pgm file
 * there (binary P5, 288 x 352, maxval 255, upright, dark ridges on light), in name order, is
 * one touch of a finger. A touch is put down by one _GetNetAccessImage call and lifted by the
 * next. LED and touch-sensor changes are written to standard error.
 *
 * The algorithm: a feature is the block orientation field of the ridge pattern; two features
 * match when enough of their overlapping blocks agree in direction, at the best of a few small
 * shifts, the share needed rising with the security level (1 to 9).
 */
#include <dirent.h>
#include <math.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

#define IMG_W 288
#define IMG_H 352
#define IMG_SIZE (IMG_W * IMG_H)
#define BLOCK 16
#define BX (IMG_W / BLOCK)
#define BY (IMG_H / BLOCK)
#define FEAT_SIZE (2 * BX * BY)
#define MAX_SHIFT 2
#define MIN_BLOCKS 40
#define ANGLE_TOLERANCE 20

static int security_level = 4;
static char current_dir[4096];
static int next_touch = 0;
static int finger_down = 0;
static int led_state = -1;
static int touch_state = -1;

int _GetImgSize(void) { return IMG_SIZE; }
int _GetImgWidth(void) { return IMG_W; }
int _GetImgHeight(void) { return IMG_H; }
int _GetFeatSize(void) { return FEAT_SIZE; }

int _AlgoInit(void)
{
    security_level = 4;
    return 1;
}

int _PutSecurityLevel(int level)
{
    if (level < 1) level = 1;
    if (level > 9) level = 9;
    security_level = level;
    return 1;
}

static const char *sensor_dir(void)
{
    struct stat st;
    const char *dir = getenv("FINGER_SENSOR_DIR");
    if (dir == NULL || stat(dir, &st) != 0 || !S_ISDIR(st.st_mode)) return NULL;
    return dir;
}

int _GetDeviceStatus(void) { return sensor_dir() != NULL; }
int _OpenNetAccessDevice(void) { return sensor_dir() != NULL; }
int _CloseNetAccessDevice(void) { return 1; }

int _ControlLED(int red, int green, int blue)
{
    int state = (red != 0) | (green != 0) << 1 | (blue != 0) << 2;
    if (state != led_state) {
        fprintf(stderr, "LED red=%d green=%d blue=%d\n", red != 0, green != 0, blue != 0);
        led_state = state;
    }
    return 1;
}

int _ControlTOUCH(int on)
{
    if ((on != 0) != touch_state) {
        touch_state = on != 0;
        fprintf(stderr, "TOUCH %s\n", on ? "on" : "off");
    }
    return 1;
}

static int by_name(const void *a, const void *b)
{
    return strcmp(*(char *const *)a, *(char *const *)b);
}

/* The name of the index-th touch file of dir, in name order; 0 when there is none. */
static int touch_path(const char *dir, int index, char *path, size_t size)
{
    DIR *d = opendir(dir);
    struct dirent *e;
    char **names = NULL;
    int count = 0, found = 0, i;
    if (d == NULL) return 0;
    while ((e = readdir(d)) != NULL) {
        size_t n = strlen(e->d_name);
        if (n > 4 && strcmp(e->d_name + n - 4, ".pgm") == 0) {
            names = realloc(names, (count + 1) * sizeof *names);
            names[count++] = strdup(e->d_name);
        }
    }
    closedir(d);
    qsort(names, count, sizeof *names, by_name);
    if (index < count) {
        snprintf(path, size, "%s/%s", dir, names[index]);
        found = 1;
    }
    for (i = 0; i < count; i++) free(names[i]);
    free(names);
    return found;
}

static int read_number(FILE *f)
{
    int c, value = 0, digits = 0;
    do {
        c = fgetc(f);
        if (c == '#') while (c != '\n' && c != EOF) c = fgetc(f);
    } while (c == ' ' || c == '\t' || c == '\r' || c == '\n');
    while (c >= '0' && c <= '9') {
        value = value * 10 + (c - '0');
        digits++;
        c = fgetc(f);
    }
    return digits ? value : -1;
}

/* Reads an upright P5 touch into the raw layout: raw(352 x + y) = 255 - P(351 - y, 287 - x). */
static int read_touch(const char *path, unsigned char *raw)
{
    static unsigned char pixels[IMG_SIZE];
    FILE *f = fopen(path, "rb");
    int ok, x, y;
    if (f == NULL) return 0;
    ok = fgetc(f) == 'P' && fgetc(f) == '5' && read_number(f) == IMG_W && read_number(f) == IMG_H
        && read_number(f) == 255 && fread(pixels, 1, IMG_SIZE, f) == IMG_SIZE;
    fclose(f);
    if (!ok) return 0;
    for (x = 0; x < IMG_W; x++)
        for (y = 0; y < IMG_H; y++)
            raw[IMG_H * x + y] = 255 - pixels[IMG_W * (IMG_H - 1 - y) + (IMG_W - 1 - x)];
    return 1;
}

int _GetNetAccessImage(unsigned char *buf)
{
    char path[4352];
    const char *dir = sensor_dir();
    if (dir == NULL) return 0;
    if (strcmp(dir, current_dir) != 0) {
        snprintf(current_dir, sizeof current_dir, "%s", dir);
        next_touch = 0;
        finger_down = 0;
    }
    if (finger_down) {
        finger_down = 0;
        return 0;
    }
    if (!touch_path(dir, next_touch, path, sizeof path)) return 0;
    next_touch++;
    if (!read_touch(path, buf)) return -1;
    finger_down = 1;
    return 2;
}

/*
 * Feature: for each 16 x 16 block, the ridge direction (0..179 degrees) and its strength
 * (0 when the block holds no ridges), from the gradients of the raw image.
 */
int _ExtractFt(const unsigned char *img, unsigned char *feat)
{
    int bx, by, x, y;
    for (bx = 0; bx < BX; bx++) {
        for (by = 0; by < BY; by++) {
            double gxx = 0, gyy = 0, gxy = 0, energy, coherence, angle;
            int b = bx * BY + by;
            for (x = bx * BLOCK; x < (bx + 1) * BLOCK; x++) {
                for (y = by * BLOCK; y < (by + 1) * BLOCK; y++) {
                    int x0 = x > 0 ? x - 1 : x, x1 = x < IMG_W - 1 ? x + 1 : x;
                    int y0 = y > 0 ? y - 1 : y, y1 = y < IMG_H - 1 ? y + 1 : y;
                    double gx = img[IMG_H * x1 + y] - img[IMG_H * x0 + y];
                    double gy = img[IMG_H * x + y1] - img[IMG_H * x + y0];
                    gxx += gx * gx;
                    gyy += gy * gy;
                    gxy += gx * gy;
                }
            }
            energy = (gxx + gyy) / (BLOCK * BLOCK);
            coherence = gxx + gyy > 0 ? sqrt((gxx - gyy) * (gxx - gyy) + 4 * gxy * gxy) / (gxx + gyy) : 0;
            angle = 0.5 * atan2(2 * gxy, gxx - gyy) * 180.0 / M_PI + 90.0;
            if (angle >= 180.0) angle -= 180.0;
            if (angle < 0.0) angle += 180.0;
            feat[2 * b] = (unsigned char)angle;
            feat[2 * b + 1] = energy > 100.0 && coherence > 0.3 ? (unsigned char)(1 + coherence * 254) : 0;
        }
    }
    return 1;
}

static int ridge_blocks(const unsigned char *feat)
{
    int b, n = 0;
    for (b = 0; b < BX * BY; b++) n += feat[2 * b + 1] != 0;
    return n;
}

/* The best share (percent) of agreeing blocks over the shifts, or 0 with too few in common. */
static int agreement(const unsigned char *a, const unsigned char *b)
{
    int best = 0, dx, dy, x, y;
    for (dx = -MAX_SHIFT; dx <= MAX_SHIFT; dx++) {
        for (dy = -MAX_SHIFT; dy <= MAX_SHIFT; dy++) {
            int common = 0, agree = 0;
            for (x = 0; x < BX; x++) {
                for (y = 0; y < BY; y++) {
                    int i = x * BY + y, j = (x + dx) * BY + (y + dy), diff;
                    if (x + dx < 0 || x + dx >= BX || y + dy < 0 || y + dy >= BY) continue;
                    if (a[2 * i + 1] == 0 || b[2 * j + 1] == 0) continue;
                    common++;
                    diff = abs(a[2 * i] - b[2 * j]);
                    if (diff > 90) diff = 180 - diff;
                    agree += diff <= ANGLE_TOLERANCE;
                }
            }
            if (common >= MIN_BLOCKS && 100 * agree / common > best) best = 100 * agree / common;
        }
    }
    return best;
}

int _CompareFt9052vs9052(const unsigned char *one, const unsigned char *two)
{
    int score = agreement(one, two);
    return score >= 50 + 5 * security_level ? score : 0;
}

/* How well feature i agrees with the other features of slots first..first+2 (0-based). */
static int fit(unsigned char *feats[], int i, int first)
{
    int j, sum = 0;
    for (j = first; j < first + 3; j++)
        if (j != i) sum += agreement(feats[i], feats[j]);
    return sum;
}

int _Enroll_SingleTemplate(const unsigned char *img0, const unsigned char *img1, const unsigned char *img2,
                           unsigned char *feat0, unsigned char *feat1, unsigned char *feat2, unsigned char *featOut)
{
    const unsigned char *imgs[3] = {img0, img1, img2};
    unsigned char *feats[3] = {feat0, feat1, feat2};
    int i, best;
    for (i = 0; i < 3; i++) _ExtractFt(imgs[i], feats[i]);
    for (i = 0; i < 3; i++)
        if (ridge_blocks(feats[i]) < MIN_BLOCKS) return 0;
    if (!_CompareFt9052vs9052(feat0, feat1) || !_CompareFt9052vs9052(feat0, feat2)
        || !_CompareFt9052vs9052(feat1, feat2))
        return -1;
    best = 0;
    for (i = 1; i < 3; i++)
        if (fit(feats, i, 0) > fit(feats, best, 0)) best = i;
    memcpy(featOut, feats[best], FEAT_SIZE);
    return best + 1;
}

/*
 * The second template, the feature of the fourth or fifth touch that agrees better with the other
 * new touches, keeps its own slot (4 or 5); the first, the feature of the first three touches that
 * agrees best with it, takes slot 3, so the result 34 or 35 names the second template's slot as
 * its units and modulo 6, the slot the caller stores. It fails when a new touch is blank or the
 * second template matches fewer than two other touches.
 */
int _Enroll_MultiTemplate(const unsigned char *feat0, const unsigned char *feat1, const unsigned char *feat2,
                          const unsigned char *img3, const unsigned char *img4, const unsigned char *img5,
                          unsigned char *featOut0, unsigned char *featOut1)
{
    static unsigned char extra[3][FEAT_SIZE];
    unsigned char *feats[6] = {(unsigned char *)feat0, (unsigned char *)feat1, (unsigned char *)feat2,
                               extra[0], extra[1], extra[2]};
    const unsigned char *imgs[3] = {img3, img4, img5};
    int i, second, matches = 0, first_best = 0, first_score = -1;
    for (i = 0; i < 3; i++) {
        _ExtractFt(imgs[i], extra[i]);
        if (ridge_blocks(extra[i]) < MIN_BLOCKS) return 0;
    }
    second = fit(feats, 4, 3) > fit(feats, 3, 3) ? 4 : 3;
    for (i = 0; i < 6; i++)
        if (i != second && _CompareFt9052vs9052(feats[second], feats[i])) matches++;
    if (matches < 2) return 0;
    for (i = 0; i < 3; i++) {
        int score = agreement(feats[i], feats[second]);
        if (score > first_score) {
            first_score = score;
            first_best = i;
        }
    }
    memcpy(featOut0, feats[first_best], FEAT_SIZE);
    memcpy(featOut1, feats[second], FEAT_SIZE);
    return 30 + second + 1;
}
