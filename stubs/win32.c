/*
 * Stand-in for the Windows DLLs the program calls, for running it under Mono, where user32.dll does
 * not exist and kernel32.dll lacks the profile functions. It is not Windows and not the game
 * client: Mono maps user32.dll and kernel32.dll to this library (src/App.config, dllmap, ignored on
 * Windows).
 *
 * Its only windows are those of a stand-in game client: a login dialog and a settings dialog, with
 * the controls the program sets. The client's starter (stubs/client/QQSpeed.exe) asks for the login
 * dialog by writing its folder into $HOME/.standin-client-request; the next FindWindowW for the
 * dialog opens it. Clicking its login button appends what the dialog holds to login.log in that
 * folder, hides the dialog and closes it a second later. Of the program's own windows, which Mono
 * keeps, ShowWindow only restores (see restore_mono_window); other calls on them do nothing.
 */
#define _GNU_SOURCE
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>
#include <uchar.h>
#include <dlfcn.h>

typedef uint16_t wchar16;

enum { LOGIN_DIALOG = 1, SETTING_DIALOG, CONTROL };
enum { IDC_ACCOUNT = 1001, IDC_PASSWORD, IDC_NETWORK, IDC_OPTIMIZATION, IDC_WINDOWMODE, IDC_DISPLAYMODE,
       IDC_GAMEPROTOCOL, IDC_SYSTEMSETTING, IDC_LOGIN };
enum { IDC_MUSIC = 1101, IDC_SOUND, IDC_ACCELERATE, IDC_APPLY };
enum { WM_SETTEXT = 0x0C, BM_SETCHECK = 0xF1, BM_CLICK = 0xF5, CB_SETCURSEL = 0x14E };

#define MAX_WINDOWS 4096
#define HANDLE_BASE 0x5100

static const char16_t LOGIN_TITLE[] = u"QQ飞车登录";
static const char16_t SETTING_TITLE[] = u"QQ飞车系统设置";

struct window {
    int kind, parent, id, visible, destroyed;
    double close_at;
    wchar16 text[256];
    long value;
    char dir[1024];
    int has_settings, music, sound, accelerate;
};

static struct window windows[MAX_WINDOWS];
static int window_count;

static double now(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return ts.tv_sec + ts.tv_nsec / 1e9;
}

static size_t wlen(const wchar16 *s)
{
    size_t n = 0;
    while (s[n]) n++;
    return n;
}

static int wequal(const wchar16 *a, const char16_t *b)
{
    size_t i = 0;
    for (; a[i] && b[i]; i++)
        if (a[i] != b[i]) return 0;
    return a[i] == b[i];
}

/* UTF-16 to UTF-8, at most size - 1 bytes and a terminator. */
static void to_utf8(const wchar16 *s, char *out, size_t size)
{
    size_t o = 0;
    for (; *s; s++) {
        uint32_t c = *s;
        char b[4];
        int n;
        if (c >= 0xD800 && c < 0xDC00 && s[1] >= 0xDC00 && s[1] < 0xE000) {
            c = 0x10000 + ((c - 0xD800) << 10) + (s[1] - 0xDC00);
            s++;
        }
        if (c < 0x80) { b[0] = c; n = 1; }
        else if (c < 0x800) { b[0] = 0xC0 | c >> 6; b[1] = 0x80 | (c & 0x3F); n = 2; }
        else if (c < 0x10000) { b[0] = 0xE0 | c >> 12; b[1] = 0x80 | (c >> 6 & 0x3F); b[2] = 0x80 | (c & 0x3F); n = 3; }
        else { b[0] = 0xF0 | c >> 18; b[1] = 0x80 | (c >> 12 & 0x3F); b[2] = 0x80 | (c >> 6 & 0x3F); b[3] = 0x80 | (c & 0x3F); n = 4; }
        if (o + n >= size) break;
        memcpy(out + o, b, n);
        o += n;
    }
    out[o] = 0;
}

static struct window *lookup(intptr_t handle)
{
    intptr_t i = handle - HANDLE_BASE;
    struct window *w;
    if (i < 0 || i >= window_count) return NULL;
    w = &windows[i];
    if (w->close_at > 0 && now() >= w->close_at) w->destroyed = 1;
    return w->destroyed ? NULL : w;
}

static int create(int kind, int parent, int id, const char16_t *title)
{
    struct window *w;
    size_t i;
    if (window_count == MAX_WINDOWS) return -1;
    w = &windows[window_count];
    memset(w, 0, sizeof *w);
    w->kind = kind;
    w->parent = parent;
    w->id = id;
    w->visible = 1;
    w->value = kind == CONTROL ? -1 : 0;
    for (i = 0; title && title[i] && i < 255; i++) w->text[i] = title[i];
    return window_count++;
}

static int create_dialog(int kind, int parent, const char16_t *title, int first_id, int last_id)
{
    int dialog = create(kind, parent, 0, title), id;
    for (id = first_id; dialog >= 0 && id <= last_id; id++) {
        create(CONTROL, dialog, id, NULL);
        if (id == IDC_WINDOWMODE || id == IDC_GAMEPROTOCOL || id >= IDC_MUSIC) windows[window_count - 1].value = 0;
    }
    return dialog;
}

static struct window *control(int dialog, int id)
{
    int i;
    for (i = 0; i < window_count; i++)
        if (windows[i].kind == CONTROL && windows[i].parent == dialog && windows[i].id == id) return &windows[i];
    return NULL;
}

/* The starter's request: the folder it was started from, or 0 when there is none. */
static int take_request(char *dir, size_t size)
{
    char path[1024];
    FILE *f;
    const char *home = getenv("HOME");
    snprintf(path, sizeof path, "%s/.standin-client-request", home ? home : ".");
    f = fopen(path, "r");
    if (!f) return 0;
    if (!fgets(dir, size, f)) dir[0] = 0;
    fclose(f);
    unlink(path);
    dir[strcspn(dir, "\r\n")] = 0;
    return 1;
}

static void log_login(struct window *dialog)
{
    int d = dialog - windows;
    char path[1100], account[768], password[768];
    FILE *f;
    to_utf8(control(d, IDC_ACCOUNT)->text, account, sizeof account);
    to_utf8(control(d, IDC_PASSWORD)->text, password, sizeof password);
    snprintf(path, sizeof path, "%s/login.log", dialog->dir);
    f = fopen(path, "a");
    if (!f) return;
    fprintf(f, "account=%s password=%s protocol=%ld network=%ld optimization=%ld windowmode=%ld displaymode=%ld",
            account, password, control(d, IDC_GAMEPROTOCOL)->value, control(d, IDC_NETWORK)->value,
            control(d, IDC_OPTIMIZATION)->value, control(d, IDC_WINDOWMODE)->value, control(d, IDC_DISPLAYMODE)->value);
    if (dialog->has_settings)
        fprintf(f, " music=%d sound=%d accelerate=%d", dialog->music, dialog->sound, dialog->accelerate);
    fputc('\n', f);
    fclose(f);
}

static void click(struct window *button)
{
    struct window *dialog = &windows[button->parent];
    if (button->id == IDC_SYSTEMSETTING) {
        create_dialog(SETTING_DIALOG, button->parent, SETTING_TITLE, IDC_MUSIC, IDC_APPLY);
    } else if (button->id == IDC_APPLY) {
        struct window *owner = &windows[dialog->parent];
        int d = button->parent;
        owner->has_settings = 1;
        owner->music = control(d, IDC_MUSIC)->value;
        owner->sound = control(d, IDC_SOUND)->value;
        owner->accelerate = control(d, IDC_ACCELERATE)->value;
        dialog->destroyed = 1;
    } else if (button->id == IDC_LOGIN) {
        log_login(dialog);
        dialog->visible = 0;
        dialog->close_at = now() + 1.0;
    }
}

intptr_t FindWindowW(const wchar16 *class_name, const wchar16 *window_name)
{
    int i;
    char dir[1024];
    (void)class_name;
    if (!window_name) return 0;
    for (i = 0; i < window_count; i++)
        if (windows[i].kind != CONTROL && lookup(HANDLE_BASE + i) && wequal(window_name, windows[i].text))
            return HANDLE_BASE + i;
    if (wequal(window_name, LOGIN_TITLE) && take_request(dir, sizeof dir)) {
        i = create_dialog(LOGIN_DIALOG, -1, LOGIN_TITLE, IDC_ACCOUNT, IDC_LOGIN);
        if (i < 0) return 0;
        snprintf(windows[i].dir, sizeof windows[i].dir, "%s", dir);
        return HANDLE_BASE + i;
    }
    return 0;
}

intptr_t GetDlgItem(intptr_t dialog, int id)
{
    struct window *c;
    if (!lookup(dialog)) return 0;
    c = control(dialog - HANDLE_BASE, id);
    return c ? HANDLE_BASE + (c - windows) : 0;
}

intptr_t SendMessageW(intptr_t handle, int message, intptr_t wparam, intptr_t lparam)
{
    struct window *w = lookup(handle);
    if (!w) return 0;
    switch (message) {
    case WM_SETTEXT: {
        const wchar16 *text = (const wchar16 *)lparam;
        size_t n = text ? wlen(text) : 0;
        if (n > 255) n = 255;
        memcpy(w->text, text, n * sizeof *text);
        w->text[n] = 0;
        return 1;
    }
    case BM_SETCHECK:
    case CB_SETCURSEL:
        w->value = (long)wparam;
        return wparam;
    case BM_CLICK:
        click(w);
        return 0;
    }
    return 0;
}

int PostMessageW(intptr_t handle, int message, intptr_t wparam, intptr_t lparam)
{
    if (!lookup(handle)) return 0;
    SendMessageW(handle, message, wparam, lparam);
    return 1;
}

int IsWindow(intptr_t handle)
{
    return lookup(handle) != NULL;
}

int IsWindowVisible(intptr_t handle)
{
    struct window *w = lookup(handle);
    return w && w->visible;
}

/*
 * Any other window is one of the program's own, which only Mono's Windows Forms knows. SW_RESTORE
 * shows it and takes it out of the minimized state, as on Windows: through Mono's embedding API it
 * lets the form handle for 300 ms what the window manager sends (Application.DoEvents), then sets
 * its WindowState to Normal and Visible to True. Should the form be closed in those 300 ms, the
 * quit message that closing the main form posts has been taken by DoEvents, where the program's
 * message loop never sees it, so it is posted again (to Mono's own hidden window, which outlives
 * the form) and the form is left alone.
 */
static int restore_mono_window(intptr_t handle)
{
    typedef void *(*image_fn)(const char *);
    typedef void *(*class_fn)(void *, const char *, const char *);
    typedef void *(*method_fn)(void *, const char *, int);
    typedef void *(*invoke_fn)(void *, void *, void **, void **);
    typedef void *(*pointer_fn)(void *);
    typedef void *(*domain_fn)(void);
    typedef void *(*vtable_fn)(void *, void *);
    typedef void *(*field_fn)(void *, const char *);
    typedef void (*static_value_fn)(void *, void *, void *);
    image_fn image_loaded = (image_fn)dlsym(RTLD_DEFAULT, "mono_image_loaded");
    class_fn class_from_name = (class_fn)dlsym(RTLD_DEFAULT, "mono_class_from_name");
    method_fn method_from_name = (method_fn)dlsym(RTLD_DEFAULT, "mono_class_get_method_from_name");
    invoke_fn invoke = (invoke_fn)dlsym(RTLD_DEFAULT, "mono_runtime_invoke");
    pointer_fn unbox = (pointer_fn)dlsym(RTLD_DEFAULT, "mono_object_unbox");
    domain_fn domain_get = (domain_fn)dlsym(RTLD_DEFAULT, "mono_domain_get");
    vtable_fn class_vtable = (vtable_fn)dlsym(RTLD_DEFAULT, "mono_class_vtable");
    field_fn field_from_name = (field_fn)dlsym(RTLD_DEFAULT, "mono_class_get_field_from_name");
    static_value_fn static_get_value = (static_value_fn)dlsym(RTLD_DEFAULT, "mono_field_static_get_value");
    void *forms, *control, *form, *do_events, *is_disposed, *x11, *args[4];
    int normal = 0, visible = 1, quit = 0x12, i;
    intptr_t foster = 0, zero = 0;
    if (!image_loaded || !(forms = image_loaded("System.Windows.Forms"))) return 0;
    control = class_from_name(forms, "System.Windows.Forms", "Control");
    do_events = method_from_name(class_from_name(forms, "System.Windows.Forms", "Application"), "DoEvents", 0);
    is_disposed = method_from_name(control, "get_IsDisposed", 0);
    args[0] = &handle;
    form = invoke(method_from_name(control, "FromHandle", 1), NULL, args, NULL);
    if (!form) return 0;
    for (i = 0; i < 30; i++) {
        invoke(do_events, NULL, NULL, NULL);
        if (*(char *)unbox(invoke(is_disposed, form, NULL, NULL))) {
            x11 = class_from_name(forms, "System.Windows.Forms", "XplatUIX11");
            static_get_value(class_vtable(domain_get(), x11), field_from_name(x11, "FosterParent"), &foster);
            args[0] = &foster; args[1] = &quit; args[2] = &zero; args[3] = &zero;
            invoke(method_from_name(class_from_name(forms, "System.Windows.Forms", "XplatUI"), "PostMessage", 4), NULL, args, NULL);
            return 0;
        }
        usleep(10000);
    }
    args[0] = &normal;
    invoke(method_from_name(class_from_name(forms, "System.Windows.Forms", "Form"), "set_WindowState", 1), form, args, NULL);
    args[0] = &visible;
    invoke(method_from_name(control, "set_Visible", 1), form, args, NULL);
    return 1;
}

int ShowWindow(intptr_t handle, int command)
{
    struct window *w = lookup(handle);
    int was_visible;
    if (!w) return command == 9 ? restore_mono_window(handle) : 0;
    was_visible = w->visible;
    w->visible = command != 0;
    return was_visible;
}

/*
 * kernel32's profile functions that IniFile calls to read Tools.ini. Mono passes the strings of
 * VB's Declare Unicode as UTF-8 and copies the buffer back from UTF-8, so text stays UTF-8 here,
 * while lengths are counted in UTF-16 characters as Windows counts them. Sections and keys are
 * matched without regard to case; a missing file, section or key gives the default. A path may
 * use '\' as Windows paths do.
 */
static char *read_ini(const char *file_name)
{
    char path[4096], *text;
    size_t i, n;
    long size;
    FILE *f;
    for (i = 0; file_name[i] && i < sizeof path - 1; i++) path[i] = file_name[i] == '\\' ? '/' : file_name[i];
    path[i] = 0;
    if (!(f = fopen(path, "rb"))) return NULL;
    fseek(f, 0, SEEK_END);
    size = ftell(f);
    fseek(f, 0, SEEK_SET);
    text = malloc(size + 1);
    n = fread(text, 1, size, f);
    text[n] = 0;
    fclose(f);
    if (n >= 3 && memcmp(text, "\xEF\xBB\xBF", 3) == 0) memmove(text, text + 3, n - 2);
    return text;
}

/* Trims a [start, end) range of spaces and tabs. */
static void trim(char **start, char **end)
{
    while (*start < *end && (**start == ' ' || **start == '\t')) (*start)++;
    while (*end > *start && ((*end)[-1] == ' ' || (*end)[-1] == '\t' || (*end)[-1] == '\r')) (*end)--;
}

static int same_name(const char *start, const char *end, const char *name)
{
    size_t n = strlen(name);
    return (size_t)(end - start) == n && strncasecmp(start, name, n) == 0;
}

/* Calls found(section, section end, key, key end, value, value end) for each line of the file. */
static void each_entry(char *text, int (*found)(char *, char *, char *, char *, char *, char *, void *), void *state)
{
    char *line = text, *section = NULL, *section_end = NULL;
    while (line && *line) {
        char *next = strchr(line, '\n'), *end = next ? next : line + strlen(line), *equals;
        trim(&line, &end);
        if (line < end && *line == '[' && end[-1] == ']') {
            section = line + 1;
            section_end = end - 1;
            trim(&section, &section_end);
            if (found(section, section_end, NULL, NULL, NULL, NULL, state)) return;
        } else if (section && line < end && *line != ';' && (equals = memchr(line, '=', end - line))) {
            char *key_end = equals, *value = equals + 1;
            trim(&line, &key_end);
            trim(&value, &end);
            if (found(section, section_end, line, key_end, value, end, state)) return;
        }
        line = next ? next + 1 : NULL;
    }
}

static int utf16_length(const char *s, size_t n)
{
    int count = 0;
    size_t i;
    for (i = 0; i < n; i++) {
        unsigned char c = s[i];
        if ((c & 0xC0) != 0x80) count += c >= 0xF0 ? 2 : 1;
    }
    return count;
}

/* How many bytes of s fit in room bytes without cutting a character. */
static size_t fitting(const char *s, size_t n, size_t room)
{
    if (n <= room) return n;
    while (room > 0 && ((unsigned char)s[room] & 0xC0) == 0x80) room--;
    return room;
}

/*
 * Mono copies every Declare string argument back from only as many UTF-8 bytes as the string has
 * characters, which fails on Chinese text ("Partial byte sequence"). So a non-ASCII argument is
 * replaced in its own buffer by an ASCII token of that many bytes, which Mono copies back into the
 * caller's variable, and the token stands for the text when IniFile passes it again (as its
 * buffer-growing loops do).
 */
#define TOKENS 31
static struct { char *token, *text; } tokens[TOKENS];
static int next_token;

static const char *argument(char *s)
{
    size_t n, chars;
    int i;
    if (!s) return NULL;
    for (i = 0; i < TOKENS; i++)
        if (tokens[i].token && strcmp(tokens[i].token, s) == 0) return tokens[i].text;
    n = strlen(s);
    chars = utf16_length(s, n);
    if (chars == n) return s;
    i = next_token++ % TOKENS;
    free(tokens[i].token);
    free(tokens[i].text);
    tokens[i].text = strdup(s);
    memset(s, 0x1F, chars);
    s[0] = 0x01 + i;
    s[chars] = 0;
    tokens[i].token = strdup(s);
    return tokens[i].text;
}

struct names { char *buffer; size_t used, room; int full; };

static int add_section_name(char *section, char *section_end, char *key, char *key_end, char *value, char *value_end, void *state)
{
    struct names *names = state;
    size_t n = section_end - section, take;
    (void)key; (void)key_end; (void)value; (void)value_end;
    if (key) return 0;
    take = fitting(section, n, names->room > names->used + 1 ? names->room - names->used - 1 : 0);
    memcpy(names->buffer + names->used, section, take);
    names->used += take;
    names->buffer[names->used++] = 0;
    if (take < n) names->full = 1;
    return names->full;
}

int GetPrivateProfileSectionNamesW(char *buffer, int size, char *file_name)
{
    struct names names = { buffer, 0, size > 1 ? (size_t)size - 1 : 0, 0 };
    char *text = read_ini(argument(file_name));
    if (size <= 0) return 0;
    if (text) each_entry(text, add_section_name, &names);
    free(text);
    buffer[names.used] = 0;
    if (names.full) {
        /* Emptied, so that Mono gives IniFile back a buffer as long as it was, which its loop compares. */
        memset(buffer, 0, size);
        return size - 2;
    }
    return utf16_length(buffer, names.used);
}

struct lookup_key { const char *section, *key; char *value, *value_end; };

static int match_key(char *section, char *section_end, char *key, char *key_end, char *value, char *value_end, void *state)
{
    struct lookup_key *wanted = state;
    if (!key || !same_name(section, section_end, wanted->section) || !same_name(key, key_end, wanted->key)) return 0;
    wanted->value = value;
    wanted->value_end = value_end;
    return 1;
}

int GetPrivateProfileStringW(char *section, char *key, char *default_value, char *buffer, int size, char *file_name)
{
    struct lookup_key wanted = { section ? argument(section) : "", key ? argument(key) : "", NULL, NULL };
    char *text = read_ini(argument(file_name));
    const char *value = default_value ? argument(default_value) : "";
    size_t n = strlen(value), take;
    if (size <= 0) { free(text); return 0; }
    if (text) each_entry(text, match_key, &wanted);
    if (wanted.value) {
        value = wanted.value;
        n = wanted.value_end - wanted.value;
    }
    take = fitting(value, n, (size_t)size - 1);
    if (take < n) {
        /* Too small: emptied, as in GetPrivateProfileSectionNamesW. */
        memset(buffer, 0, size);
        free(text);
        return size - 1;
    }
    memmove(buffer, value, take);
    buffer[take] = 0;
    free(text);
    return utf16_length(buffer, take);
}

int GetPrivateProfileIntW(char *section, char *key, int default_value, char *file_name)
{
    struct lookup_key wanted = { section ? argument(section) : "", key ? argument(key) : "", NULL, NULL };
    char *text = read_ini(argument(file_name));
    int value = default_value;
    if (text) each_entry(text, match_key, &wanted);
    if (wanted.value) value = (int)strtol(wanted.value, NULL, 10);
    free(text);
    return value;
}
