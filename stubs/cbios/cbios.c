/*
 * Stand-in for the native hardware licence-key library (CBIOS_*, TEOS_*, RFP_*) that CBIOS4NET
 * calls. No key is ever attached: every scan finds no box, every open and box operation reports
 * CBIOSERR_BOX_NOT_FOUND, and the network key server always refuses a connection. What the
 * library does on the host without a key is done for real, in a plain format of its own:
 * start-up and finish, the scan port, a session's data-object reference map and its
 * serialisation, building activation codes and requests, loading and freeing requests.
 * Session state is kept per thread, as the library's sessions are bound to the calling thread.
 * All values are 32-bit little-endian in the formats below.
 */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <pthread.h>

#define CBIOSERR_WRONG_PARAM      0x03u
#define CBIOSERR_OUT_OF_RANGE     0x27u
#define CBIOSERR_BOX_NOT_FOUND    0x24u
#define CBIOSERR_INVALID_HANDLE   0x3Au
#define CBIOSERR_CONN_REFUSED     0x60u
#define CBIOSERR_NOT_CONNECTED    0x63u
#define CBIOSERR_NO_MEMORY        0x09u
#define RFPERR_BAD_DATA           0x80000033u
#define RFPERR_INVALID_ARG        0x80000002u
#define RFPERR_SMALL_BUF          0x80000004u

#define MAX_NAME 16

typedef struct { uint32_t handle, type, ram, offset; char name[MAX_NAME + 1]; } reference_t;

static __thread int started;
static __thread reference_t *refs;
static __thread uint32_t nrefs;
static __thread uint32_t transaction_mark;
static uint16_t scan_port = 0;
static void (*notify_callback)(int, int);

/* ---- session ---- */
uint32_t CBIOS_Startup(void) { started = 1; return 0; }
uint32_t CBIOS_Finish(void) { started = 0; free(refs); refs = NULL; nrefs = 0; return 0; }
uint32_t CBIOS_Connect(const char *server, uint16_t port) { (void)server; (void)port; return CBIOSERR_CONN_REFUSED; }
uint32_t CBIOS_Disconnect(void) { return CBIOSERR_NOT_CONNECTED; }
int32_t CBIOS_ScanBoxes(void) { return 0; }
int32_t CBIOS_ScanNetwork(uint32_t ms) { (void)ms; return 0; }
uint32_t CBIOS_GetServerInfo(int32_t index, char *name, uint32_t size, uint16_t *port, int32_t *count)
{
    (void)index; (void)name; (void)size; (void)port; (void)count;
    return CBIOSERR_OUT_OF_RANGE; /* a scan finds no server */
}
uint32_t CBIOS_SetScanPort(uint16_t port) { scan_port = port; return 0; }
uint32_t CBIOS_RegisterNotify(void (*cb)(int, int)) { notify_callback = cb; return 0; }
uint32_t CBIOS_UnregisterNotify(void) { notify_callback = NULL; return 0; }
uint32_t CBIOS_SetTransactionMark(uint32_t mark) { transaction_mark = mark; return 0; }

/* ---- the box: none is attached ---- */
uint32_t CBIOS_OpenByIndex(int32_t i, uint16_t app) { (void)i; (void)app; return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_OpenByApp(uint16_t app) { (void)app; return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_OpenByName(uint32_t name, uint16_t app) { (void)name; (void)app; return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_OpenByLabel(const uint8_t *l, uint32_t n, uint16_t app) { (void)l; (void)n; (void)app; return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_Close(void) { return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_GetBoxInfo(void *info) { (void)info; return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_CheckBox(void) { return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_LockBox(void) { return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_UnlockBox(void) { return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_LockLicence(void) { return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_ReleaseLicence(void) { return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_Logout(void) { return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_ReadRAM(uint32_t ram, uint32_t off, uint8_t *d, uint32_t n, const uint8_t *pw, uint32_t pwn)
{ (void)ram; (void)off; (void)d; (void)n; (void)pw; (void)pwn; return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_WriteRAM(uint32_t ram, uint32_t off, const uint8_t *d, uint32_t n, const uint8_t *pw, uint32_t pwn)
{ (void)ram; (void)off; (void)d; (void)n; (void)pw; (void)pwn; return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_CBU2_LockKeyRSA(uint32_t k) { (void)k; return CBIOSERR_BOX_NOT_FOUND; }
uint32_t CBIOS_CBU2_LockKeyAES(uint32_t k) { (void)k; return CBIOSERR_BOX_NOT_FOUND; }

/* ---- data-object reference map of the session ---- */
static reference_t *find_ref(uint32_t handle)
{
    for (uint32_t i = 0; i < nrefs; i++)
        if (refs[i].handle == handle) return &refs[i];
    return NULL;
}
uint32_t TEOS_DoCreateReference(uint32_t handle, uint32_t type, uint32_t ram, uint32_t offset, uint32_t flags)
{
    (void)flags;
    reference_t *r = realloc(refs, (nrefs + 1) * sizeof *refs);
    if (!r) return CBIOSERR_NO_MEMORY;
    refs = r;
    memset(&refs[nrefs], 0, sizeof *refs);
    refs[nrefs].handle = handle; refs[nrefs].type = type; refs[nrefs].ram = ram; refs[nrefs].offset = offset;
    nrefs++;
    return 0;
}
uint32_t TEOS_DoDeleteReference(uint32_t handle)
{
    reference_t *r = find_ref(handle);
    if (!r) return CBIOSERR_INVALID_HANDLE;
    memmove(r, r + 1, (size_t)(refs + nrefs - (r + 1)) * sizeof *refs);
    nrefs--;
    return 0;
}
uint32_t TEOS_DoClearReferences(void) { free(refs); refs = NULL; nrefs = 0; return 0; }
uint32_t TEOS_DoSetName(uint32_t handle, const char *name)
{
    reference_t *r = find_ref(handle);
    if (!r) return CBIOSERR_INVALID_HANDLE;
    if (name && strlen(name) > MAX_NAME) return CBIOSERR_WRONG_PARAM;
    strcpy(r->name, name ? name : "");
    return 0;
}

/* Output buffer with the two-call size protocol: a NULL buffer asks for the size. */
typedef struct { uint8_t *p; uint32_t cap, len; } out_t;
static void put(out_t *o, const void *d, uint32_t n) { if (o->p && o->len + n <= o->cap) memcpy(o->p + o->len, d, n); o->len += n; }
static void put32(out_t *o, uint32_t v) { uint8_t b[4] = { v, v >> 8, v >> 16, v >> 24 }; put(o, b, 4); }
static uint32_t finish(out_t *o, uint32_t *size)
{
    int fits = o->p && o->len <= o->cap;
    *size = o->len;
    return (o->p && !fits) ? RFPERR_SMALL_BUF : 0;
}

/* Map: "MAP1", count, then per reference handle, type, ram, offset, name length, name. */
uint32_t TEOS_DoSaveReferences(uint8_t *buf, uint32_t *size)
{
    out_t o = { buf, *size, 0 };
    put(&o, "MAP1", 4);
    put32(&o, nrefs);
    for (uint32_t i = 0; i < nrefs; i++) {
        uint32_t n = (uint32_t)strlen(refs[i].name);
        put32(&o, refs[i].handle); put32(&o, refs[i].type); put32(&o, refs[i].ram); put32(&o, refs[i].offset);
        put32(&o, n); put(&o, refs[i].name, n);
    }
    return finish(&o, size);
}

/* The data of an object lives in the box, which is not attached. */
static uint32_t box_object(uint32_t handle) { return find_ref(handle) ? CBIOSERR_BOX_NOT_FOUND : CBIOSERR_INVALID_HANDLE; }
uint32_t TEOS_DoVerify(uint32_t h, uint32_t a, uint32_t b, uint32_t c, uint32_t d) { (void)a; (void)b; (void)c; (void)d; return box_object(h); }
uint32_t TEOS_DoUnlimited(uint32_t h, uint32_t a) { (void)a; return box_object(h); }
uint32_t TEOS_DoClear(uint32_t h, uint32_t a) { (void)a; return box_object(h); }
uint32_t TEOS_DoInc(uint32_t h, uint32_t v) { (void)v; return box_object(h); }
uint32_t TEOS_DoDec(uint32_t h, uint32_t v) { (void)v; return box_object(h); }
uint32_t TEOS_DoGetMemory(uint32_t h, uint32_t off, uint8_t *d, uint32_t n) { (void)off; (void)d; (void)n; return box_object(h); }
uint32_t TEOS_DoSetMemory(uint32_t h, uint32_t off, const uint8_t *d, uint32_t n) { (void)off; (void)d; (void)n; return box_object(h); }

/* ---- activation codes ---- */
typedef struct { uint32_t app_id, extended, mode, new_ram[3], check_ram[3], step_count; } act_record_t;
typedef struct { uint32_t handle, do_type, action, ram, offset, parameter, data_offset, data_length; } act_step_t;

#define KEY_RSA 1u
#define KEY_SESSION 2u
#define KEY_PRIVATE 4u

/* Code: "ACT1", transaction mark, key flags, map length, map, record count, then per record app id,
 * extended, update mode, 3 new RAM sizes, 3 checked RAM sizes, step count, and per step handle,
 * type, action, RAM, offset, parameter, payload length, payload. */
uint32_t RFP_MakeActivationCode(uint32_t mark, const uint8_t *map, uint32_t map_len,
    const act_record_t *recs, uint32_t nrec, const act_step_t *steps, uint32_t nsteps,
    const uint8_t *data, uint32_t data_len,
    const uint8_t *rsa_pub, uint32_t rsa_pub_len, const uint8_t *rsa_priv, uint32_t rsa_priv_len,
    const uint8_t *session_key, const uint8_t *session_iv, const uint8_t *private_key, const uint8_t *private_iv,
    uint8_t *code, uint32_t *size)
{
    uint32_t total = 0, flags = 0;
    (void)rsa_pub; (void)rsa_priv; (void)session_iv; (void)private_iv;
    if (!map || !size) return RFPERR_INVALID_ARG;
    for (uint32_t r = 0; r < nrec; r++) total += recs[r].step_count;
    if (total != nsteps) return RFPERR_INVALID_ARG;
    for (uint32_t s = 0; s < nsteps; s++)
        if (steps[s].data_offset > data_len || steps[s].data_length > data_len - steps[s].data_offset) return RFPERR_INVALID_ARG;
    if (rsa_pub_len || rsa_priv_len) flags |= KEY_RSA;
    if (session_key) flags |= KEY_SESSION;
    if (private_key) flags |= KEY_PRIVATE;

    out_t o = { code, *size, 0 };
    put(&o, "ACT1", 4);
    put32(&o, mark); put32(&o, flags);
    put32(&o, map_len); put(&o, map, map_len);
    put32(&o, nrec);
    const act_step_t *st = steps;
    for (uint32_t r = 0; r < nrec; r++) {
        put32(&o, recs[r].app_id); put32(&o, recs[r].extended); put32(&o, recs[r].mode);
        for (int i = 0; i < 3; i++) put32(&o, recs[r].new_ram[i]);
        for (int i = 0; i < 3; i++) put32(&o, recs[r].check_ram[i]);
        put32(&o, recs[r].step_count);
        for (uint32_t s = 0; s < recs[r].step_count; s++, st++) {
            put32(&o, st->handle); put32(&o, st->do_type); put32(&o, st->action); put32(&o, st->ram);
            put32(&o, st->offset); put32(&o, st->parameter); put32(&o, st->data_length);
            put(&o, data + st->data_offset, st->data_length);
        }
    }
    return finish(&o, size);
}

/* ---- requests ---- */
#define REQUEST_TRANS_MARK 0x1u
#define REQUEST_USER_ID    0x2u
#define REQUEST_PROJ_ID    0x4u
#define REQUEST_PARAM      0x8u

typedef struct { uint8_t guid[16]; uint32_t encrypted, length; const uint8_t *data; } req_param_t;
typedef struct { uint32_t mask, transaction_mark, user_id, project_id, user_parameter; } req_info_t;

/* Request: "REQ1", box name, developer id, mask, then the value of each field in the mask in the
 * order transaction mark, user id, project id, user parameter, then the parameter count and per
 * parameter its 16-byte id, encrypted flag, length and value. The password is not stored. */
uint32_t RFP_MakeRequest(uint32_t box_name, uint32_t developer_id, uint32_t mask, uint32_t user_id,
    uint32_t project_id, uint32_t user_parameter, const uint8_t *pw, uint32_t pw_len,
    const req_param_t *params, uint32_t nparams, uint8_t *buf, uint32_t *size)
{
    (void)pw; (void)pw_len;
    if (!size || (nparams && !params)) return RFPERR_INVALID_ARG;
    mask &= ~REQUEST_TRANS_MARK; /* the box's transaction mark is not readable without a box */
    out_t o = { buf, *size, 0 };
    put(&o, "REQ1", 4);
    put32(&o, box_name); put32(&o, developer_id); put32(&o, mask);
    if (mask & REQUEST_USER_ID) put32(&o, user_id);
    if (mask & REQUEST_PROJ_ID) put32(&o, project_id);
    if (mask & REQUEST_PARAM) put32(&o, user_parameter);
    put32(&o, nparams);
    for (uint32_t i = 0; i < nparams; i++) {
        put(&o, params[i].guid, 16); put32(&o, params[i].encrypted); put32(&o, params[i].length);
        put(&o, params[i].data, params[i].length);
    }
    return finish(&o, size);
}

typedef struct request { struct request *next; } request_t;
static request_t *requests; /* live handles, so that a bad or second free is refused */
static pthread_mutex_t requests_lock = PTHREAD_MUTEX_INITIALIZER;

static int get32(const uint8_t **p, const uint8_t *end, uint32_t *v)
{
    if (end - *p < 4) return 0;
    *v = (*p)[0] | (*p)[1] << 8 | (*p)[2] << 16 | (uint32_t)(*p)[3] << 24;
    *p += 4;
    return 1;
}

uint32_t RFP_RequestLoad(const uint8_t *data, uint32_t len, const uint8_t *rsa_pub, uint32_t rsa_pub_len,
    const uint8_t *rsa_priv, uint32_t rsa_priv_len, void **handle, req_info_t *info)
{
    (void)rsa_pub; (void)rsa_pub_len; (void)rsa_priv; (void)rsa_priv_len;
    const uint8_t *p = data, *end = data + len;
    uint32_t box_name, developer_id, n, v;
    req_info_t ri = { 0 };
    if (!data || !handle || !info) return RFPERR_INVALID_ARG;
    if (len < 4 || memcmp(p, "REQ1", 4)) return RFPERR_BAD_DATA;
    p += 4;
    if (!get32(&p, end, &box_name) || !get32(&p, end, &developer_id) || !get32(&p, end, &ri.mask) || ri.mask > 0xF)
        return RFPERR_BAD_DATA;
    if ((ri.mask & REQUEST_TRANS_MARK) && !get32(&p, end, &ri.transaction_mark)) return RFPERR_BAD_DATA;
    if ((ri.mask & REQUEST_USER_ID) && !get32(&p, end, &ri.user_id)) return RFPERR_BAD_DATA;
    if ((ri.mask & REQUEST_PROJ_ID) && !get32(&p, end, &ri.project_id)) return RFPERR_BAD_DATA;
    if ((ri.mask & REQUEST_PARAM) && !get32(&p, end, &ri.user_parameter)) return RFPERR_BAD_DATA;
    if (!get32(&p, end, &n)) return RFPERR_BAD_DATA;
    for (uint32_t i = 0; i < n; i++) {
        if (end - p < 16) return RFPERR_BAD_DATA;
        p += 16;
        if (!get32(&p, end, &v) || !get32(&p, end, &v) || (uint32_t)(end - p) < v) return RFPERR_BAD_DATA;
        p += v;
    }
    if (p != end) return RFPERR_BAD_DATA;
    request_t *r = malloc(sizeof *r);
    if (!r) return CBIOSERR_NO_MEMORY;
    pthread_mutex_lock(&requests_lock);
    r->next = requests;
    requests = r;
    pthread_mutex_unlock(&requests_lock);
    *handle = r;
    *info = ri;
    return 0;
}

uint32_t RFP_RequestFree(void *handle)
{
    request_t *r = NULL;
    pthread_mutex_lock(&requests_lock);
    for (request_t **pp = &requests; *pp; pp = &(*pp)->next) {
        if (*pp == handle) {
            r = *pp;
            *pp = r->next;
            break;
        }
    }
    pthread_mutex_unlock(&requests_lock);
    if (!r) return RFPERR_INVALID_ARG;
    free(r);
    return 0;
}
