/* Stand-in for Windows' user32, which these machines lack: the four functions that the program
 * calls through DllImport. There is no Windows message loop to hand them to, so the hot key and
 * the title-bar drag answer as Windows does on success and do nothing more. Mono finds it as
 * libuser32.so beside App.exe. */

int RegisterHotKey(void *hwnd, int id, int modifiers, int key) { return 1; }

int UnregisterHotKey(void *hwnd, int id) { return 1; }

int ReleaseCapture(void) { return 1; }

int SendMessageA(void *hwnd, int message, int wparam, int lparam) { return 0; }
