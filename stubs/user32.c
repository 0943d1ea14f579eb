/* Stand-in for ShowCursor of the Windows DLL user32, which the display program calls to hide and
   show the mouse pointer. Built into libuser32.so beside smstv.exe. It keeps Windows' display
   counter (the pointer shows while it is 0 or more) and returns the new count; there is no pointer
   to hide here. */
static int display_count = 0;

int ShowCursor(int bShow)
{
    display_count += bShow ? 1 : -1;
    return display_count;
}
