/* Stand-in for coredll.dll, the Windows CE system library the program calls through
 * Declare/DllImport (AllKeys, FindWindow, ShowWindow, EnableWindow, SetSystemPowerState,
 * MessageBeep). There is no CE shell, taskbar, keyboard lock or power manager here: each call
 * returns at once without effect. Built by Stubs.vbproj as libcoredll.so and libcoredll.dll.so,
 * the names Mono probes for "coredll" and "coredll.dll". FindWindow is also exported with the
 * W and A suffixes that a CharSet.Auto / Declare Auto import may be looked up by. */

#include <stdint.h>

typedef int32_t BOOL;

/* Keyboard lock on or off: nothing to lock; reports success. */
BOOL AllKeys(BOOL all_keys) { (void)all_keys; return 1; }

/* No window of another process exists here: not found. */
void *FindWindow(const void *class_name, const void *window_name) { (void)class_name; (void)window_name; return 0; }
void *FindWindowW(const void *class_name, const void *window_name) { return FindWindow(class_name, window_name); }
void *FindWindowA(const void *class_name, const void *window_name) { return FindWindow(class_name, window_name); }

/* Previous visibility / enabled state: 0 (there is no such window). */
BOOL ShowWindow(void *hwnd, int32_t cmd) { (void)hwnd; (void)cmd; return 0; }
BOOL EnableWindow(void *hwnd, BOOL enable) { (void)hwnd; (void)enable; return 0; }

/* The power state is the device's part; nothing is reset. Returns ERROR_SUCCESS. */
int32_t SetSystemPowerState(const void *state, int32_t flags, int32_t options) { (void)state; (void)flags; (void)options; return 0; }

/* No speaker: reports success. */
BOOL MessageBeep(int32_t type) { (void)type; return 1; }
