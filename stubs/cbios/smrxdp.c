/*
 * Stand-in for the file-encryption filter driver (SMRX_DP_*) that CBIOS4NET's DataProtection
 * part calls. It does not encrypt file I/O; it keeps the driver's filter state for real: a
 * started filter gets a handle and belongs to a process id, and it can be suspended, resumed and
 * stopped by its handle or together with all filters of its process. Unknown handles and bad
 * arguments give the driver's error codes (DPErrorCode).
 */
#include <stdint.h>
#include <string.h>
#include <unistd.h>
#include <signal.h>
#include <errno.h>
#include <pthread.h>

#define DR_FILTER_ALREADY_EXISTS 2u
#define DR_FILTERS_TABLE_FULL    3u
#define DR_INVALID_FILTER_HANDLE 5u
#define DR_WRONG_PARAMETERS      13u
#define DR_PROCESS_NOT_FOUND     32u
#define DR_FILE_NOT_FOUND        37u
#define UNSUPPORTED_KEY          770u

#define RIJNDAEL_256_OFB 0
#define MAX_FILTERS 64

typedef struct { int32_t key_type; int32_t key_length; const uint8_t *key_value; } key_info_t;

typedef struct {
    uint32_t handle, pid;
    int suspended;
    char file[4096];
} filter_t;

static filter_t filters[MAX_FILTERS];
static uint32_t next_handle = 1;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static filter_t *find(uint32_t handle)
{
    for (int i = 0; i < MAX_FILTERS; i++)
        if (handle && filters[i].handle == handle) return &filters[i];
    return NULL;
}

uint32_t SMRX_DP_StartFiltering(uint32_t pid, const char *file, const char *signature_file,
    const key_info_t *key, uint32_t timeout, uint32_t *handle)
{
    (void)signature_file; (void)timeout;
    if (!file || !key || !handle || strlen(file) >= sizeof filters[0].file) return DR_WRONG_PARAMETERS;
    if (key->key_type != RIJNDAEL_256_OFB || key->key_length != 32 || !key->key_value) return UNSUPPORTED_KEY;
    if (kill((pid_t)pid, 0) != 0 && errno == ESRCH) return DR_PROCESS_NOT_FOUND;
    if (access(file, F_OK) != 0) return DR_FILE_NOT_FOUND;
    uint32_t rc = 0;
    pthread_mutex_lock(&lock);
    filter_t *free_slot = NULL;
    for (int i = 0; i < MAX_FILTERS; i++) {
        if (!filters[i].handle) { if (!free_slot) free_slot = &filters[i]; }
        else if (filters[i].pid == pid && strcmp(filters[i].file, file) == 0) rc = DR_FILTER_ALREADY_EXISTS;
    }
    if (!rc && !free_slot) rc = DR_FILTERS_TABLE_FULL;
    if (!rc) {
        free_slot->handle = next_handle++;
        free_slot->pid = pid;
        free_slot->suspended = 0;
        strcpy(free_slot->file, file);
        *handle = free_slot->handle;
    }
    pthread_mutex_unlock(&lock);
    return rc;
}

static uint32_t by_handle(uint32_t handle, int op)
{
    uint32_t rc = 0;
    pthread_mutex_lock(&lock);
    filter_t *f = find(handle);
    if (!f) rc = DR_INVALID_FILTER_HANDLE;
    else if (op < 0) memset(f, 0, sizeof *f);
    else f->suspended = op;
    pthread_mutex_unlock(&lock);
    return rc;
}

static uint32_t by_process(uint32_t pid, int op)
{
    pthread_mutex_lock(&lock);
    for (int i = 0; i < MAX_FILTERS; i++) {
        if (!filters[i].handle || filters[i].pid != pid) continue;
        if (op < 0) memset(&filters[i], 0, sizeof filters[i]);
        else filters[i].suspended = op;
    }
    pthread_mutex_unlock(&lock);
    return 0;
}

uint32_t SMRX_DP_SuspendFiltering(uint32_t handle, uint32_t timeout) { (void)timeout; return by_handle(handle, 1); }
uint32_t SMRX_DP_ResumeFiltering(uint32_t handle) { return by_handle(handle, 0); }
uint32_t SMRX_DP_StopFiltering(uint32_t handle, uint32_t timeout) { (void)timeout; return by_handle(handle, -1); }
uint32_t SMRX_DP_SuspendAllFilters(uint32_t pid) { return by_process(pid, 1); }
uint32_t SMRX_DP_ResumeAllFilters(uint32_t pid) { return by_process(pid, 0); }
uint32_t SMRX_DP_StopAllFilters(uint32_t pid) { return by_process(pid, -1); }
