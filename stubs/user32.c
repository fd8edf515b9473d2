/* Stand-in for user32.dll on this machine: LockWindowUpdate, which MiviRio calls around long
 * refills. There is no window to lock here, so it only reports success. */
int LockWindowUpdate(int hwndLock)
{
    (void)hwndLock;
    return 1;
}
