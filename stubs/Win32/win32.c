/* Stand-in for the Windows API entry points that IXVEBEX imports from advapi32, kernel32, user32 and gdi32, which
 * Mono can't load on Linux. IXVEBEX.dll.config (Mono dllmaps, beside IXVEBEX.dll) sends those imports here.
 * LogonUserA checks the user name and password against this machine's accounts through PAM (service "login", the
 * domain ignored; pam_unix checks other users' passwords only for root); its token is a handle CloseHandle frees.
 * GDI is a renderer and is not rebuilt: drawing succeeds and draws nothing, SetBkMode and SetTextColor answer a new
 * DC's defaults; CreateFontIndirectA keeps the LOGFONT in a handle that DeleteObject frees, SelectObject selects it
 * into a DC, and GetTextExtentPoint32A measures by the selected font's height and width (the System font's 16 x 8
 * when none), which is also the one font EnumFontsA lists. RtlMoveMemory copies; GetLastError, SetLastError and
 * FormatMessageA keep and tell the thread's last error.
 * Built by .ci/run:  gcc -shared -fPIC -o win32.so win32.c -lpam */
#include <errno.h>
#include <security/pam_appl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define ERROR_INVALID_HANDLE 6
#define ERROR_MR_MID_NOT_FOUND 317
#define ERROR_LOGON_FAILURE 1326

typedef struct { int Height, Width, Escapement, Orientation, Weight; unsigned char Flags[8]; char FaceName[32]; } LOGFONTA;
typedef struct { int cx, cy; } SIZE;
enum kind { FONT, TOKEN };
typedef struct handle { struct handle *next; enum kind kind; void *hdc; LOGFONTA font; } handle;

static handle *handles;
static __thread int last_error;
static const LOGFONTA system_font = { 16, 8, 0, 0, 400, { 0 }, "System" };

static int fail(int error) { last_error = errno = error; return 0; }
void SetLastError(int error) { last_error = errno = error; }
int GetLastError(void) { return last_error; }

static handle *new_handle(enum kind kind) {
    handle *h = calloc(1, sizeof *h);
    h->kind = kind;
    h->next = handles;
    return handles = h;
}

static handle *find(void *p, void *hdc) {
    for (handle *h = handles; h; h = h->next)
        if (h->kind == FONT && (p ? h == p : hdc && h->hdc == hdc)) return h;
    return NULL;
}

static int free_handle(void *p, enum kind kind) {
    for (handle **h = &handles; *h; h = &(*h)->next)
        if (*h == p && (*h)->kind == kind) { handle *gone = *h; *h = gone->next; free(gone); return 1; }
    return fail(ERROR_INVALID_HANDLE);
}

/* PAM asks for the user name (echo on) and the password (echo off) */
static int answer(int n, const struct pam_message **msg, struct pam_response **resp, void *data) {
    const char **cred = data;
    struct pam_response *r = calloc(n, sizeof *r);
    for (int i = 0; i < n; i++)
        if (msg[i]->msg_style == PAM_PROMPT_ECHO_ON || msg[i]->msg_style == PAM_PROMPT_ECHO_OFF)
            r[i].resp = strdup(cred[msg[i]->msg_style == PAM_PROMPT_ECHO_OFF]);
    *resp = r;
    return PAM_SUCCESS;
}

static void no_delay(int status, unsigned delay, void *data) {}

int LogonUserA(const char *user, const char *domain, const char *password, int type, int provider, void **token) {
    const char *cred[] = { user, password };
    struct pam_conv conv = { answer, cred };
    pam_handle_t *pamh;
    *token = NULL;
    if (!user || !password || pam_start("login", user, &conv, &pamh) != PAM_SUCCESS) return fail(ERROR_LOGON_FAILURE);
    pam_set_item(pamh, PAM_FAIL_DELAY, (const void *)no_delay);
    int r = pam_authenticate(pamh, PAM_SILENT);
    if (r == PAM_SUCCESS) r = pam_acct_mgmt(pamh, PAM_SILENT);
    pam_end(pamh, r);
    if (r != PAM_SUCCESS) return fail(ERROR_LOGON_FAILURE);
    *token = new_handle(TOKEN);
    return 1;
}

int CloseHandle(void *h) { return free_handle(h, TOKEN); }

int FormatMessageA(int flags, void *source, int id, int lang, char *buffer, int size, void *args) {
    const char *text = id == 0 ? "The operation completed successfully."
                     : id == ERROR_INVALID_HANDLE ? "The handle is invalid."
                     : id == ERROR_LOGON_FAILURE ? "The user name or password is incorrect." : NULL;
    if (!text) return fail(ERROR_MR_MID_NOT_FOUND);
    if (flags & 0x100) *(char **)buffer = strdup(text); /* FORMAT_MESSAGE_ALLOCATE_BUFFER */
    else snprintf(buffer, size, "%s", text);
    return strlen(text);
}

void RtlMoveMemory(void *dst, const void *src, size_t n) { memmove(dst, src, n); }

int LockWindowUpdate(void *hwnd) { return 1; }

void *CreateFontIndirectA(const LOGFONTA *lf) {
    handle *h = new_handle(FONT);
    h->font = *lf;
    return h;
}

int DeleteObject(void *obj) { return free_handle(obj, FONT); }

void *SelectObject(void *hdc, void *obj) {
    handle *font = find(obj, NULL), *old = find(NULL, hdc);
    if (!font) { fail(ERROR_INVALID_HANDLE); return NULL; }
    if (old) old->hdc = NULL;
    font->hdc = hdc;
    return old;
}

static const LOGFONTA *selected(void *hdc) {
    handle *h = find(NULL, hdc);
    return h ? &h->font : &system_font;
}

int GetTextExtentPoint32A(void *hdc, const char *text, int len, SIZE *size) {
    const LOGFONTA *f = selected(hdc);
    size->cy = abs(f->Height);
    size->cx = len * (f->Width ? abs(f->Width) : (size->cy + 1) / 2);
    return 1;
}

int SetBkMode(void *hdc, int mode) { return 2; /* OPAQUE */ }
int SetTextColor(void *hdc, int color) { return 0; /* black */ }
int TextOutA(void *hdc, int x, int y, const char *text, int len) { return 1; }
int ExtTextOutA(void *hdc, int x, int y, int options, const void *rect, const char *text, int len, const int *dx) { return 1; }
int DrawTextA(void *hdc, const char *text, int len, void *rect, int format) { return abs(selected(hdc)->Height); }

int EnumFontsA(void *hdc, const char *face, int (*proc)(const LOGFONTA *, const void *, int, long), long data) {
    static const char metric[60];
    if (face && *face && strcasecmp(face, system_font.FaceName)) return 1;
    return proc(&system_font, metric, 0, data);
}
