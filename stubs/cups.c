/* Stand-in for libcups.so.2, which Mono's PrinterSettings.InstalledPrinters asks for the print
   spooler's queues: each line of queues.txt in the working folder is one queue name. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct { char *name, *instance; int is_default, num_options; void *options; } cups_dest_t;

const char *cupsGetDefault(void) { return 0; }

int cupsGetDests(cups_dest_t **dests)
{
    char line[1024];
    int count = 0;
    FILE *queues = fopen("queues.txt", "r");
    *dests = 0;
    if (!queues) return 0;
    while (fgets(line, sizeof line, queues)) {
        line[strcspn(line, "\r\n")] = 0;
        if (!*line) continue;
        *dests = realloc(*dests, (count + 1) * sizeof **dests);
        memset(*dests + count, 0, sizeof **dests);
        (*dests)[count++].name = strdup(line);
    }
    fclose(queues);
    return count;
}

void cupsFreeDests(int count, cups_dest_t *dests)
{
    while (count--) free(dests[count].name);
    free(dests);
}
