/*
 * Stand-in for ProEasy.DLL, the native device-access library that
 * 002_SampleMVBDotNet/src/ProEasy.vb declares. It talks to no machine: the devices of the nodes
 * are held in this library's memory, every word starting at 0. Only the members that the two
 * programs call are here. The build makes it with gcc as a shared library named ProEasy.DLL in
 * each program's folder (Directory.Build.targets).
 *
 * Network project file (*.npj), plain text, one entry a line:
 *   # comment             blank lines and lines starting with # are skipped
 *   node NAME             a node (a machine); the device lines after it are registered on it
 *   word DEVICE           a word device (signed 16 bits)
 *   string DEVICE TEXT    a string device, holding TEXT (the rest of the line) at first
 * Any other device name on a known node is a word device.
 */
#include <math.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define WORDS 64 /* each device holds this many words; a string device two characters a word */

enum { KIND_WORD = 2, KIND_STR = 12 }; /* EASY_AppKind_SignedWord, EASY_AppKind_Str */

enum { ERR_FILE = 1, ERR_LINE, ERR_HANDLE, ERR_NO_PROJECT, ERR_NODE, ERR_DEVICE, ERR_COUNT, ERR_RANGE, ERR_TYPE };
static const char *messages[] = {
    NULL,
    "The network project file can't be opened",
    "A line of the network project file can't be read",
    "The server handle is not valid",
    "No network project is loaded",
    "The node is not in the network project",
    "The device name is empty",
    "The count is out of range",
    "The value is out of the device's range",
    "The data type doesn't fit the device",
};

typedef struct {
    int node;
    char *name;
    int kind;
    short words[WORDS];
} Device;

typedef struct {
    int loaded;
    int node_count, device_count;
    char **nodes;
    Device *devices;
} Project;

static Project project;
static int handle_count;

static void free_project(Project *p)
{
    int i;
    for (i = 0; i < p->node_count; i++)
        free(p->nodes[i]);
    for (i = 0; i < p->device_count; i++)
        free(p->devices[i].name);
    free(p->nodes);
    free(p->devices);
    memset(p, 0, sizeof *p);
}

static Device *add_device(Project *p, int node, const char *name, int kind)
{
    Device *d;
    p->devices = realloc(p->devices, (p->device_count + 1) * sizeof *p->devices);
    d = &p->devices[p->device_count++];
    memset(d, 0, sizeof *d);
    d->node = node;
    d->name = strdup(name);
    d->kind = kind;
    return d;
}

/* Reads one line of a project file into p; returns 0 or ERR_LINE. */
static int read_line(Project *p, char *line)
{
    char *rest, *keyword = strtok_r(line, " \t\r\n", &rest);
    char *name = keyword ? strtok_r(NULL, " \t\r\n", &rest) : NULL;
    Device *d;

    if (!keyword || keyword[0] == '#')
        return 0;
    if (!name)
        return ERR_LINE;
    if (!strcmp(keyword, "node")) {
        p->nodes = realloc(p->nodes, (p->node_count + 1) * sizeof *p->nodes);
        p->nodes[p->node_count++] = strdup(name);
    } else if (p->node_count == 0) {
        return ERR_LINE;
    } else if (!strcmp(keyword, "word")) {
        add_device(p, p->node_count - 1, name, KIND_WORD);
    } else if (!strcmp(keyword, "string")) {
        rest[strcspn(rest, "\r\n")] = '\0';
        if (strlen(rest) >= sizeof d->words)
            return ERR_LINE;
        d = add_device(p, p->node_count - 1, name, KIND_STR);
        memcpy(d->words, rest, strlen(rest));
    } else {
        return ERR_LINE;
    }
    return 0;
}

/* dwSetOrAdd 1, the only value the programs pass, replaces what was loaded; a load that fails
 * leaves no project loaded. */
int EasyLoadNetworkProject(const char *file, int set_or_add)
{
    char line[512];
    int err = 0;
    FILE *f = fopen(file, "r");

    (void)set_or_add;
    free_project(&project);
    if (!f)
        return ERR_FILE;
    while (!err && fgets(line, sizeof line, f))
        err = read_line(&project, line);
    fclose(f);
    if (err)
        free_project(&project);
    project.loaded = !err;
    return err;
}

int EasyLoadErrorMessage(int code, char *message)
{
    if (code > 0 && code < (int)(sizeof messages / sizeof *messages))
        snprintf(message, 513, "%s", messages[code]);
    else
        snprintf(message, 513, "Unknown error code %d", code);
    return 0;
}

int CreateProServerHandle(void)
{
    return ++handle_count;
}

static int bad_handle(int handle)
{
    return handle < 1 || handle > handle_count;
}

/* There is no communication to wait for, so the wait type is only checked for its handle. */
int EasySetWaitTypeM(int handle, int type)
{
    (void)type;
    return bad_handle(handle) ? ERR_HANDLE : 0;
}

/* Finds the device, registering an unknown name on a known node as a word device. */
static int find_device(const char *node, const char *device, short count, Device **found)
{
    int n, i;
    if (!project.loaded)
        return ERR_NO_PROJECT;
    for (n = 0; n < project.node_count && strcmp(project.nodes[n], node); n++)
        ;
    if (n == project.node_count)
        return ERR_NODE;
    if (!device[0])
        return ERR_DEVICE;
    if (count < 0 || count > WORDS)
        return ERR_COUNT;
    for (i = 0; i < project.device_count; i++)
        if (project.devices[i].node == n && !strcmp(project.devices[i].name, device))
            break;
    *found = i < project.device_count ? &project.devices[i] : add_device(&project, n, device, KIND_WORD);
    return 0;
}

int ReadDevice16M(int handle, const char *node, const char *device, short *data, short count)
{
    Device *d;
    int err = bad_handle(handle) ? ERR_HANDLE : find_device(node, device, count, &d);
    if (!err)
        memcpy(data, d->words, count * sizeof *data);
    return err;
}

int WriteDevice16M(int handle, const char *node, const char *device, const short *data, short count)
{
    Device *d;
    int err = bad_handle(handle) ? ERR_HANDLE : find_device(node, device, count, &d);
    if (!err)
        memcpy(d->words, data, count * sizeof *data);
    return err;
}

/*
 * The variant calls. A word device reads as a managed Short() of count elements, handed over as
 * VT_UNKNOWN through Mono's own COM wrapper, which Marshal.GetObjectForNativeVariant turns back
 * into the array; a string device reads as its text, a BSTR. The members of Mono's embedding API
 * below are exported by the mono executable that loads this library.
 */
enum { VT_R8 = 5, VT_BSTR = 8, VT_DISPATCH = 9, VT_UNKNOWN = 13 };

typedef struct {
    uint16_t vt, reserved[3];
    union {
        double number;
        void *pointer;
    } value;
    void *record;
} Variant;

void *mono_domain_get(void);
void *mono_get_corlib(void);
void *mono_get_int16_class(void);
void *mono_array_new(void *domain, void *element_class, uintptr_t length);
void *mono_array_class_get(void *element_class, uint32_t rank);
char *mono_array_addr_with_size(void *array, int element_size, uintptr_t index);
uintptr_t mono_array_length(void *array);
void *mono_object_get_class(void *object);
void *mono_object_unbox(void *object);
void *mono_class_from_name(void *image, const char *name_space, const char *name);
void *mono_class_get_method_from_name(void *klass, const char *name, int param_count);
void *mono_runtime_invoke(void *method, void *object, void **params, void **exception);

/* Calls System.Runtime.InteropServices.Marshal.method(argument). */
static void *marshal(const char *method, void *argument)
{
    void *klass = mono_class_from_name(mono_get_corlib(), "System.Runtime.InteropServices", "Marshal");
    void *exception = NULL;
    return mono_runtime_invoke(mono_class_get_method_from_name(klass, method, 1), NULL, &argument, &exception);
}

/* Finds the device; kind 0 (EASY_AppKind_NULL), the only value the programs pass, becomes the
 * device's registered kind. */
static int variant_device(const char *node, const char *device, short count, short *kind, Device **found)
{
    int err = find_device(node, device, count, found);
    if (err)
        return err;
    if (*kind == 0)
        *kind = (*found)->kind;
    return *kind == KIND_WORD || *kind == KIND_STR ? 0 : ERR_TYPE;
}

int ReadDeviceVariant(const char *node, const char *device, Variant *data, short count, short kind)
{
    Device *d;
    void *array;
    int i, length, err = variant_device(node, device, count, &kind, &d);
    const char *text;
    uint16_t *bstr;

    if (err)
        return err;
    if (kind == KIND_STR) {
        text = (const char *)d->words;
        length = strnlen(text, sizeof d->words);
        bstr = malloc(4 + 2 * length + 2);
        *(uint32_t *)bstr = 2 * length;
        for (i = 0; i <= length; i++)
            bstr[2 + i] = i < length ? (unsigned char)text[i] : 0;
        data->vt = VT_BSTR;
        data->value.pointer = bstr + 2;
    } else {
        array = mono_array_new(mono_domain_get(), mono_get_int16_class(), count);
        memcpy(mono_array_addr_with_size(array, sizeof(short), 0), d->words, count * sizeof(short));
        data->vt = VT_UNKNOWN;
        data->value.pointer = *(void **)mono_object_unbox(marshal("GetIUnknownForObject", array));
    }
    return 0;
}

/* Takes a Double (Val of a box) or a Short() (the array read before), and stores it in the
 * device's kind: a word device takes the numbers, a string device the text of a Double. */
int WriteDeviceVariant(const char *node, const char *device, const Variant *data, short count, short kind)
{
    Device *d;
    void *array;
    double value;
    int err = variant_device(node, device, count, &kind, &d);

    if (err)
        return err;
    if (kind == KIND_STR && data->vt == VT_R8) {
        memset(d->words, 0, sizeof d->words);
        snprintf((char *)d->words, sizeof d->words, "%.15g", data->value.number);
    } else if (kind == KIND_WORD && data->vt == VT_R8) {
        value = nearbyint(data->value.number);
        if (value < -32768 || value > 32767)
            return ERR_RANGE;
        d->words[0] = (short)value;
    } else if (kind == KIND_WORD && (data->vt == VT_UNKNOWN || data->vt == VT_DISPATCH)) {
        array = marshal("GetObjectForIUnknown", (void *)&data->value.pointer);
        if (!array || mono_object_get_class(array) != mono_array_class_get(mono_get_int16_class(), 1))
            return ERR_TYPE;
        if (mono_array_length(array) < (uintptr_t)count)
            return ERR_COUNT;
        memcpy(d->words, mono_array_addr_with_size(array, sizeof(short), 0), count * sizeof(short));
    } else {
        return ERR_TYPE;
    }
    return 0;
}
