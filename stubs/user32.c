/* Stand-in for the Windows user32.dll: only the two calls 万年历窗口 makes to drag its
   borderless window. There is no Win32 window to move here, so nothing moves. */

int ReleaseCapture(void) { return 1; }

int SendMessageA(int hWnd, int msg, int wParam, int lParam) { return 0; }
