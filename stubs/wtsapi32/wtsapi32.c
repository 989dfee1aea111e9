/* Stand-in for Windows' Terminal Services API (wtsapi32.dll), so that ServerSecurity's
   PCLoginUserInfo runs under Mono. The sessions are the rows of the table file
   $SECURITY_STATE/sessions (default /tmp/security-state/sessions), one a line:
   id<TAB>station name<TAB>user name<TAB>client name. An empty station name is a disconnected
   session; a row that ends before a field, such as an idle session's with no user, fails the
   query for it; logging a session off removes its row. Strings are char*, as Mono marshals them. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct { int SessionID; char *pWinStationName; int state; } WTS_SESSION_INFO;
enum { WTSActive = 0, WTSDisconnected = 4 };
enum { WTSUserName = 5, WTSWinStationName = 6, WTSClientName = 10 };

typedef struct { int id, fields; char station[256], user[256], client[256]; } Row;

static void table_path(char *path, size_t size) {
    const char *state = getenv("SECURITY_STATE");
    snprintf(path, size, "%s/sessions", state && *state ? state : "/tmp/security-state");
}

/* Copies the text up to the next tab or line end into field; returns what follows. */
static char *field(char *text, char *field, size_t size) {
    size_t n = strcspn(text, "\t\r\n");
    snprintf(field, size, "%.*s", (int)n, text);
    return text[n] == '\t' ? text + n + 1 : text + n;
}

/* Reads the table into *rows; returns the row count, or -1 when the file can't be read. */
static int read_rows(Row **rows) {
    char path[4096], line[1024];
    table_path(path, sizeof path);
    FILE *file = fopen(path, "r");
    if (!file) return -1;
    int count = 0;
    *rows = NULL;
    while (fgets(line, sizeof line, file)) {
        if (!strchr("0123456789", line[0])) continue;
        *rows = realloc(*rows, (count + 1) * sizeof(Row));
        Row *row = &(*rows)[count++];
        char id[32];
        char *rest = field(line, id, sizeof id);
        row->id = atoi(id);
        row->fields = 1;
        for (char *c = line; *c; c++) row->fields += *c == '\t';
        rest = field(rest, row->station, sizeof row->station);
        rest = field(rest, row->user, sizeof row->user);
        field(rest, row->client, sizeof row->client);
    }
    fclose(file);
    return count;
}

int WTSEnumerateSessions(int hServer, int Reserved, int Version, int64_t *ppSessionInfo, int *pCount) {
    Row *rows;
    int count = read_rows(&rows);
    if (count < 0) return 0;
    /* One block: the structures, then their station names, so WTSFreeMemory frees it at once. */
    size_t size = count * sizeof(WTS_SESSION_INFO);
    for (int i = 0; i < count; i++) size += strlen(rows[i].station) + 1;
    WTS_SESSION_INFO *info = malloc(size ? size : 1);
    char *names = (char *)(info + count);
    for (int i = 0; i < count; i++) {
        info[i].SessionID = rows[i].id;
        info[i].pWinStationName = strcpy(names, rows[i].station);
        info[i].state = rows[i].station[0] ? WTSActive : WTSDisconnected;
        names += strlen(names) + 1;
    }
    free(rows);
    *ppSessionInfo = (int64_t)(intptr_t)info;
    *pCount = count;
    return 1;
}

void WTSFreeMemory(void *pMemory) { free(pMemory); }

int WTSQuerySessionInformation(void *hServer, int sessionId, int wtsInfoClass, char **ppBuffer, int *pBytesReturned) {
    Row *rows;
    int count = read_rows(&rows), found = 0;
    for (int i = 0; i < count && !found; i++) {
        if (rows[i].id != sessionId) continue;
        const char *values[] = { rows[i].station, rows[i].user, rows[i].client };
        int column = wtsInfoClass == WTSWinStationName ? 2 : wtsInfoClass == WTSUserName ? 3
                   : wtsInfoClass == WTSClientName ? 4 : 0;
        if (!column || rows[i].fields < column) break;
        const char *value = values[column - 2];
        *ppBuffer = strdup(value);
        *pBytesReturned = (int)strlen(value) + 1;
        found = 1;
    }
    if (count >= 0) free(rows);
    return found;
}

int WTSLogoffSession(int hServer, int64_t SessionId, int bWait) {
    Row *rows;
    int count = read_rows(&rows), found = 0;
    if (count < 0) return 0;
    char path[4096];
    table_path(path, sizeof path);
    FILE *file = fopen(path, "w");
    for (int i = 0; file && i < count; i++) {
        if (rows[i].id == SessionId) found = 1;
        else {
            const char *values[] = { rows[i].station, rows[i].user, rows[i].client };
            fprintf(file, "%d", rows[i].id);
            for (int f = 1; f < rows[i].fields && f < 4; f++) fprintf(file, "\t%s", values[f - 1]);
            fputc('\n', file);
        }
    }
    if (file) fclose(file);
    free(rows);
    return found;
}
