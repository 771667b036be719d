/* Stand-in for the handheld's native libraries, which Mono cannot load here:
 *  - aygshell.dll: SndOpen, SndPlayAsync, SndClose, SndStop report what they play and close and
 *    that they stop;
 *  - coredll.dll: SystemIdleTimerReset reports one line;
 *  - gpsapi.dll (GPS Intermediate Driver): GPSGetPosition reads the next line of the track file
 *    named by GPS_TRACK ("<latitude> <longitude> <satellites>", or "- - <satellites>" for no fix;
 *    lines starting with # are skipped) and answers "no fix" past its end or without one.
 * Reports go to standard output, or are appended to the file named by DEVICE_LOG.
 * Built as libdevstub.so, linked as libaygshell.so, libcoredll.so and libgpsapi.so. */
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static void report(const char *fmt, ...) {
    const char *log = getenv("DEVICE_LOG");
    FILE *out = log && *log ? fopen(log, "a") : stdout;
    va_list ap;
    if (!out) return;
    va_start(ap, fmt);
    vfprintf(out, fmt, ap);
    va_end(ap);
    fputc('\n', out);
    if (out == stdout) fflush(out); else fclose(out);
}

/* aygshell.dll */
static char sound_file[4096];

int32_t SndOpen(const char *file, void **handle) {
    snprintf(sound_file, sizeof sound_file, "%s", file ? file : "");
    if (handle) *handle = sound_file;
    return 0;
}
int32_t SndPlayAsync(void *handle, uint32_t flags) {
    report("sound: play %s", sound_file);
    return 0;
}
int32_t SndClose(void *handle) {
    if (handle) report("sound: close %s", (const char *)handle);
    return 0;
}
int32_t SndStop(int32_t scope, void *handle) {
    report("sound: stop");
    return 0;
}

/* coredll.dll */
void SystemIdleTimerReset(void) { report("light: idle timer reset"); }

/* gpsapi.dll */
#define GPS_VALID_LATITUDE 0x00000002
#define GPS_VALID_LONGITUDE 0x00000004
#define GPS_VALID_SATELLITE_COUNT 0x00000800
typedef struct { uint16_t year, month, dayOfWeek, day, hour, minute, second, milliseconds; } SYSTEMTIME;
typedef struct {
    uint32_t dwVersion, dwSize, dwValidFields, dwFlags;
    SYSTEMTIME stUTCTime;
    double dblLatitude, dblLongitude;
    float flSpeed, flHeading;
    double dblMagneticVariation;
    float flAltitudeWRTSeaLevel, flAltitudeWRTEllipsoid;
    int32_t FixQuality, FixType, SelectionType;
    float flPositionDilutionOfPrecision, flHorizontalDilutionOfPrecision, flVerticalDilutionOfPrecision;
    uint32_t dwSatelliteCount;
    uint32_t rgdwSatellitesUsedPRNs[12];
    uint32_t dwSatellitesInView;
    uint32_t rgdwSatellitesInViewPRNs[12], rgdwSatellitesInViewElevation[12], rgdwSatellitesInViewAzimuth[12],
        rgdwSatellitesInViewSignalToNoiseRatio[12];
} GPS_POSITION;

typedef struct { FILE *track; } GPS_DEVICE;

void *GPSOpenDevice(void *newLocationData, void *deviceStateChange, const char *name, uint32_t flags) {
    GPS_DEVICE *dev = calloc(1, sizeof *dev);
    const char *path = getenv("GPS_TRACK");
    if (dev && path && *path) dev->track = fopen(path, "r");
    return dev;
}

uint32_t GPSGetPosition(void *handle, GPS_POSITION *pos, uint32_t maximumAge, uint32_t flags) {
    GPS_DEVICE *dev = handle;
    char line[256], lat[64], lon[64];
    unsigned sats = 0;
    if (!dev || !pos) return 87; /* ERROR_INVALID_PARAMETER */
    pos->dwValidFields = 0;
    pos->dwSatelliteCount = 0;
    while (dev->track && fgets(line, sizeof line, dev->track)) {
        if (line[0] == '#' || sscanf(line, "%63s %63s %u", lat, lon, &sats) != 3) continue;
        pos->dwSatelliteCount = sats;
        pos->dwValidFields = GPS_VALID_SATELLITE_COUNT;
        if (lat[0] != '-' || lat[1] != '\0') {
            pos->dblLatitude = strtod(lat, NULL);
            pos->dblLongitude = strtod(lon, NULL);
            pos->dwValidFields |= GPS_VALID_LATITUDE | GPS_VALID_LONGITUDE;
        }
        break;
    }
    return 0;
}

uint32_t GPSCloseDevice(void *handle) {
    GPS_DEVICE *dev = handle;
    if (dev && dev->track) fclose(dev->track);
    free(dev);
    return 0;
}
