/* Stand-in for Windows' advapi32 / advapi32.dll (built as libadvapi32.so).
   - OpenProcessToken, LookupPrivilegeValue, AdjustTokenPrivileges (001 frmEditUser.vb,
     frmRestrictedSites.vb; 005 Installer1.vb; 007 frmUninstall.vb): there are no token
     privileges to switch on here, so they succeed (the last error is 0, ERROR_SUCCESS).
   - RegLoadKey / RegUnLoadKey (same files): a user's hive is the key HKEY_USERS\<name> of Mono's
     registry (Mono keeps the registry in files: a directory per key, lower-cased, holding its
     values in values.xml); loading makes that key exist, unloading leaves it as the hive file
     would stay on disk.
   - RegCreateKeyExA, RegOpenKeyExA, RegSetValueExA, RegQueryValueExA, RegDeleteKeyA,
     RegDeleteValueA, RegCloseKey (008 Common.vb): act on that same store, so that what they
     write is what Microsoft.Win32.Registry reads. Handles, lengths and types are taken as the
     32-bit values those declarations pass (some declare them Long, some Integer).
   The store is the one Mono uses: MONO_REGISTRY_PATH or /etc/mono/registry for the machine
   (LocalMachine, Users, ClassesRoot), ~/.mono/registry for CurrentUser. */
#include <ctype.h>
#include <dirent.h>
#include <errno.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_INVALID_PARAMETER 87
#define ERROR_MORE_DATA 234
#define ERROR_NO_SUCH_PRIVILEGE 1313
#define REG_SZ 1
#define REG_EXPAND_SZ 2
#define REG_DWORD 4

typedef struct { uint32_t LowPart; int32_t HighPart; } LUID;

/* ---- privileges ---- */

int OpenProcessToken(void *process, uint32_t access, intptr_t *token)
{
    (void)process;
    (void)access;
    *token = 1;
    errno = 0;
    return 1;
}

/* The privileges the code asks for, with their Windows LUIDs. */
int LookupPrivilegeValue(const char *system, const char *name, LUID *luid)
{
    static const char *names[] = {"SeBackupPrivilege", "SeRestorePrivilege"};
    unsigned i;
    (void)system;
    for (i = 0; i < 2; i++)
        if (name && strcmp(name, names[i]) == 0) {
            luid->LowPart = 17 + i;
            luid->HighPart = 0;
            errno = 0;
            return 1;
        }
    errno = ERROR_NO_SUCH_PRIVILEGE;
    return 0;
}

int AdjustTokenPrivileges(intptr_t token, int disableAll, void *newState, int bufferLength,
                          void *previousState, int *returnLength)
{
    (void)token;
    (void)disableAll;
    (void)newState;
    (void)bufferLength;
    (void)previousState;
    if (returnLength)
        *returnLength = 0;
    errno = 0;
    return 1;
}

/* ---- the registry store ---- */

static char root_dir[4][4096];

/* The directory of a predefined key (HKEY_CLASSES_ROOT .. HKEY_USERS), or NULL. */
static const char *root(uint32_t hkey)
{
    static const char *names[] = {"ClassesRoot", "CurrentUser", "LocalMachine", "Users"};
    unsigned i = hkey - 0x80000000u;
    const char *base = getenv("MONO_REGISTRY_PATH");
    if (hkey < 0x80000000u || i > 3)
        return NULL;
    if (i == 1)
        snprintf(root_dir[i], sizeof root_dir[i], "%s/.mono/registry/%s", getenv("HOME"), names[i]);
    else
        snprintf(root_dir[i], sizeof root_dir[i], "%s/%s", base ? base : "/etc/mono/registry", names[i]);
    return root_dir[i];
}

/* Open keys: handle h (from 1) is the directory open_keys[h - 1]. */
static char *open_keys[256];

static const char *key_dir(uint32_t hkey)
{
    if (hkey >= 1 && hkey <= 256)
        return open_keys[hkey - 1];
    return root(hkey);
}

/* dir + "/" + sub with backslashes as slashes, lower-cased as Mono names key directories. */
static char *sub_dir(uint32_t hkey, const char *sub)
{
    const char *dir = key_dir(hkey);
    char *path, *p;
    if (!dir)
        return NULL;
    if (!sub)
        sub = "";
    path = malloc(strlen(dir) + strlen(sub) + 2);
    sprintf(path, "%s/%s", dir, sub);
    for (p = path + strlen(dir); *p; p++)
        *p = *p == '\\' ? '/' : (char)tolower((unsigned char)*p);
    while (p > path && p[-1] == '/')
        *--p = 0;
    return path;
}

static int make_dirs(char *path)
{
    char *p;
    for (p = path + 1; *p; p++)
        if (*p == '/') {
            *p = 0;
            mkdir(path, 0755);
            *p = '/';
        }
    return mkdir(path, 0755) == 0 || errno == EEXIST ? 0 : ERROR_ACCESS_DENIED;
}

static int is_dir(const char *path)
{
    struct stat st;
    return stat(path, &st) == 0 && S_ISDIR(st.st_mode);
}

static int new_handle(char *dir, int32_t *result)
{
    int i;
    for (i = 0; i < 256; i++)
        if (!open_keys[i]) {
            open_keys[i] = dir;
            *result = i + 1;
            return 0;
        }
    free(dir);
    return ERROR_ACCESS_DENIED;
}

long RegCreateKeyExA(uint32_t hkey, const char *sub, uint32_t reserved, const char *cls,
                     uint32_t options, uint32_t sam, void *security, int32_t *result,
                     int32_t *disposition)
{
    char *dir = sub_dir(hkey, sub);
    int existed, status;
    (void)reserved; (void)cls; (void)options; (void)sam; (void)security;
    if (!dir)
        return ERROR_INVALID_HANDLE;
    existed = is_dir(dir);
    status = make_dirs(dir);
    if (status) {
        free(dir);
        return status;
    }
    if (disposition)
        *disposition = existed ? 2 : 1; /* REG_OPENED_EXISTING_KEY : REG_CREATED_NEW_KEY */
    return new_handle(dir, result);
}

long RegOpenKeyExA(uint32_t hkey, const char *sub, uint32_t options, uint32_t sam, int32_t *result)
{
    char *dir = sub_dir(hkey, sub);
    (void)options; (void)sam;
    if (!dir)
        return ERROR_INVALID_HANDLE;
    if (!is_dir(dir)) {
        free(dir);
        return ERROR_FILE_NOT_FOUND;
    }
    return new_handle(dir, result);
}

long RegCloseKey(uint32_t hkey)
{
    if (hkey >= 1 && hkey <= 256 && open_keys[hkey - 1]) {
        free(open_keys[hkey - 1]);
        open_keys[hkey - 1] = NULL;
        return 0;
    }
    return root(hkey) ? 0 : ERROR_INVALID_HANDLE;
}

long RegDeleteKeyA(uint32_t hkey, const char *sub)
{
    char *dir = sub_dir(hkey, sub), *values;
    DIR *d;
    struct dirent *e;
    long status = 0;
    if (!dir)
        return ERROR_INVALID_HANDLE;
    if (!sub || !*sub || !(d = opendir(dir))) {
        free(dir);
        return sub && *sub ? ERROR_FILE_NOT_FOUND : ERROR_ACCESS_DENIED;
    }
    while ((e = readdir(d)))  /* a key with subkeys is not deleted, as on Windows */
        if (e->d_name[0] != '.' && strcmp(e->d_name, "values.xml") != 0)
            status = ERROR_ACCESS_DENIED;
    closedir(d);
    if (!status) {
        values = malloc(strlen(dir) + 12);
        sprintf(values, "%s/values.xml", dir);
        unlink(values);
        free(values);
        status = rmdir(dir) == 0 ? 0 : ERROR_ACCESS_DENIED;
    }
    free(dir);
    return status;
}

/* ---- values.xml: <values><value name="N"\ntype="string">text</value>...</values> ---- */

static char *read_file(const char *path)
{
    FILE *f = fopen(path, "rb");
    char *text;
    long n;
    if (!f)
        return strdup("");
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    text = malloc((size_t)n + 1);
    n = (long)fread(text, 1, (size_t)n, f);
    text[n] = 0;
    fclose(f);
    return text;
}

static char *values_path(uint32_t hkey)
{
    const char *dir = key_dir(hkey);
    char *path;
    if (!dir || !is_dir(dir))
        return NULL;
    path = malloc(strlen(dir) + 12);
    sprintf(path, "%s/values.xml", dir);
    return path;
}

/* XML escaping as Mono's registry writes and reads it. */
static void put_escaped(FILE *f, const char *s, size_t n)
{
    for (; n--; s++)
        switch (*s) {
        case '&': fputs("&amp;", f); break;
        case '<': fputs("&lt;", f); break;
        case '>': fputs("&gt;", f); break;
        case '"': fputs("&quot;", f); break;
        case '\'': fputs("&apos;", f); break;
        default: fputc(*s, f);
        }
}

static size_t unescape(char *s, size_t n)
{
    static const char *from[] = {"&amp;", "&lt;", "&gt;", "&quot;", "&apos;"};
    static const char to[] = "&<>\"'";
    size_t i, o = 0, k;
    for (i = 0; i < n; i++) {
        for (k = 0; k < 5; k++)
            if (strncmp(s + i, from[k], strlen(from[k])) == 0)
                break;
        if (k < 5) {
            s[o++] = to[k];
            i += strlen(from[k]) - 1;
        } else
            s[o++] = s[i];
    }
    s[o] = 0;
    return o;
}

/* Finds the <value> element named name in text: its start and end (past </value>), its type
   attribute and its content. Returns 0 when there is none. */
static int find_value(char *text, const char *name, char **start, char **end, char *type,
                      char **content, size_t *length)
{
    char *p = text;
    while ((p = strstr(p, "<value "))) {
        char *close = strstr(p, "</value>"), *q, *gt;
        char attr[1024];
        size_t n;
        if (!close)
            return 0;
        gt = strchr(p, '>');
        q = strstr(p, "name=\"");
        if (q && q < gt) {
            q += 6;
            n = (size_t)(strchr(q, '"') - q);
            if (n < sizeof attr) {
                memcpy(attr, q, n);
                unescape(attr, n);
                if (strcasecmp(attr, name) == 0) {
                    q = strstr(p, "type=\"");
                    type[0] = 0;
                    if (q && q < gt)
                        sscanf(q + 6, "%31[^\"]", type);
                    *start = p;
                    *end = close + 8;
                    *content = gt + 1;
                    *length = (size_t)(close - gt - 1);
                    return 1;
                }
            }
        }
        p = close;
    }
    return 0;
}

/* Rewrites values.xml without the value named name and, when data is given, with it anew. */
static long write_value(uint32_t hkey, const char *name, const char *type, const char *data, size_t n)
{
    char *path = values_path(hkey), *text, *start, *end, *content, *list, old[32];
    size_t length;
    FILE *f;
    if (!path)
        return ERROR_INVALID_HANDLE;
    if (!name)
        name = "";
    text = read_file(path);
    if (find_value(text, name, &start, &end, old, &content, &length)) {
        while (*end == '\n')
            end++;
        memmove(start, end, strlen(end) + 1);
    } else if (!data) {
        free(text);
        free(path);
        return ERROR_FILE_NOT_FOUND;
    }
    list = strstr(text, "<values>");
    list = list ? list + 8 : text;
    while (*list == '\n')
        list++;
    end = strstr(list, "</values>");
    f = fopen(path, "w");
    if (!f) {
        free(text);
        free(path);
        return ERROR_ACCESS_DENIED;
    }
    fputs("<values>\n", f);
    if (end)
        fwrite(list, 1, (size_t)(end - list), f);
    if (data) {
        fputs("<value name=\"", f);
        put_escaped(f, name, strlen(name));
        fprintf(f, "\"\ntype=\"%s\">", type);
        put_escaped(f, data, n);
        fputs("</value>\n", f);
    }
    fputs("</values>\n", f);
    fclose(f);
    free(text);
    free(path);
    return 0;
}

long RegSetValueExA(uint32_t hkey, const char *name, uint32_t reserved, uint32_t type,
                    const uint8_t *data, uint32_t size)
{
    char number[16];
    (void)reserved;
    if (type == REG_SZ || type == REG_EXPAND_SZ) {
        size_t n = data ? strnlen((const char *)data, size) : 0;
        return write_value(hkey, name, type == REG_SZ ? "string" : "expand", data ? (const char *)data : "", n);
    }
    if (type == REG_DWORD && size == 4) {
        int32_t v;
        memcpy(&v, data, 4);
        snprintf(number, sizeof number, "%d", v);
        return write_value(hkey, name, "int", number, strlen(number));
    }
    return ERROR_INVALID_PARAMETER;
}

long RegQueryValueExA(uint32_t hkey, const char *name, void *reserved, uint32_t *type,
                      uint8_t *data, uint32_t *size)
{
    char *path = values_path(hkey), *text, *start, *end, *content, kind[32];
    size_t length;
    uint32_t t, need;
    long status = 0;
    int32_t v;
    (void)reserved;
    if (!path)
        return ERROR_INVALID_HANDLE;
    text = read_file(path);
    free(path);
    if (!find_value(text, name ? name : "", &start, &end, kind, &content, &length)) {
        free(text);
        return ERROR_FILE_NOT_FOUND;
    }
    length = unescape(content, length);
    if (strcmp(kind, "int") == 0) {
        t = REG_DWORD;
        need = 4;
        v = atoi(content);
    } else if (strcmp(kind, "string") == 0 || strcmp(kind, "expand") == 0) {
        t = kind[0] == 's' ? REG_SZ : REG_EXPAND_SZ;
        need = (uint32_t)length + 1;
    } else {
        free(text);
        return ERROR_INVALID_PARAMETER;
    }
    if (type)
        *type = t;
    if (data && size && *size < need)
        status = ERROR_MORE_DATA;
    else if (data)
        memcpy(data, t == REG_DWORD ? (char *)&v : content, need);
    if (size)
        *size = need;
    free(text);
    return status;
}

long RegDeleteValueA(uint32_t hkey, const char *name)
{
    return write_value(hkey, name, NULL, NULL, 0);
}

/* ---- hives ---- */

int RegLoadKey(uint32_t hkey, const char *sub, const char *file)
{
    char *dir;
    int status;
    (void)file;
    if (hkey != 0x80000003u || !sub || !*sub || strchr(sub, '\\'))
        return ERROR_INVALID_PARAMETER;
    dir = sub_dir(hkey, sub);
    status = make_dirs(dir);
    free(dir);
    return status;
}

int RegUnLoadKey(uint32_t hkey, const char *sub)
{
    char *dir;
    int status;
    if (hkey != 0x80000003u || !sub || !*sub)
        return ERROR_INVALID_PARAMETER;
    dir = sub_dir(hkey, sub);
    status = is_dir(dir) ? 0 : ERROR_INVALID_PARAMETER;
    free(dir);
    return status;
}
