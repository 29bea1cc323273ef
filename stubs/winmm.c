/* Stand-in for winmm's PlaySoundA (Mono looks up "winmm.dll" as libwinmm.so): a sound device is not
   rebuilt here, so it plays nothing and reports success. */
long PlaySoundA(const char *sound, long module, long flags)
{
    (void)sound; (void)module; (void)flags;
    return 1;
}
