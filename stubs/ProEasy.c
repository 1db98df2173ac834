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
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define WORDS 64 /* each device holds this many words; a string device two characters a word */

enum { KIND_WORD = 2, KIND_STR = 12 }; /* EASY_AppKind_SignedWord, EASY_AppKind_Str */

enum { ERR_FILE = 1, ERR_LINE, ERR_HANDLE, ERR_NO_PROJECT, ERR_NODE, ERR_DEVICE, ERR_COUNT };
static const char *messages[] = {
    NULL,
    "The network project file can't be opened",
    "A line of the network project file can't be read",
    "The server handle is not valid",
    "No network project is loaded",
    "The node is not in the network project",
    "The device name is empty",
    "The count is out of range",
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
static int *wait_types;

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
    wait_types = realloc(wait_types, (handle_count + 1) * sizeof *wait_types);
    wait_types[handle_count] = 0;
    return ++handle_count;
}

static int bad_handle(int handle)
{
    return handle < 1 || handle > handle_count;
}

int EasySetWaitTypeM(int handle, int type)
{
    if (bad_handle(handle))
        return ERR_HANDLE;
    wait_types[handle - 1] = type;
    return 0;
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
