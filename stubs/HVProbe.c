/*
 * Stand-in for HVProbe.dll, the native driver of the USB high-voltage probe, which these machines
 * lack. Built as libHVProbe.so, which Mono loads for Lib "HVProbe.dll". It reads no device: what it
 * answers comes from the text file that the environment variable HVPROBE_STUB names, read anew at
 * each call, one "key value" a line:
 *   probes N    what HVP_OpenSystem returns (no file or no key: 0)
 *   open N      what HVP_OpenProbe returns (0, or a negative driver code such as -8)
 *   meters N    what HVP_GetMeters returns (0 when absent)
 *   model N, serial N, firmware TEXT (the rest of the line), dc VOLTS
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

/* Laid out as HVProbe.vb declares them. */
typedef struct {
    int model;
    unsigned int version;
    unsigned int serialnum;
    double vscale_dc;
    double vscale_ac;
    char firmware_info[128];
} PROBE_INFO;

typedef struct {
    double meter_dc;
    double meter_ac;
    double meter_min;
    double meter_max;
    double meter_t;
} METER_DATA;

/* Copies the value of key into value; returns 0 when the file or the key is missing. */
static int lookup(const char *key, char *value, size_t size)
{
    const char *name = getenv("HVPROBE_STUB");
    FILE *file = name ? fopen(name, "r") : NULL;
    char line[256];
    size_t length = strlen(key);
    int found = 0;

    if (!file)
        return 0;
    while (!found && fgets(line, sizeof line, file)) {
        if (strncmp(line, key, length) == 0 && line[length] == ' ') {
            line[strcspn(line, "\r\n")] = '\0';
            snprintf(value, size, "%s", line + length + 1);
            found = 1;
        }
    }
    fclose(file);
    return found;
}

static double number(const char *key)
{
    char value[256];

    return lookup(key, value, sizeof value) ? atof(value) : 0;
}

int HVP_OpenSystem(void)
{
    return (int)number("probes");
}

int HVP_CloseSystem(void)
{
    return 0;
}

int HVP_OpenProbe(int probe)
{
    return (int)number("open");
}

int HVP_GetAttributes(int probe, PROBE_INFO *info)
{
    memset(info, 0, sizeof *info);
    info->model = (int)number("model");
    info->serialnum = (unsigned int)number("serial");
    lookup("firmware", info->firmware_info, sizeof info->firmware_info);
    return 0;
}

int HVP_GetMeters(int probe, METER_DATA *data)
{
    memset(data, 0, sizeof *data);
    data->meter_dc = number("dc");
    return (int)number("meters");
}
