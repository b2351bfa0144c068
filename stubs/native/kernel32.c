/* Stand-in for the Windows kernel32 function GetLocaleInfoA. It answers LOCALE_IMEASURE
   only: "1" (U.S. units) for en-US, "0" (metric) for every other LCID. */
#define LOCALE_IMEASURE 0x0D
#define LCID_EN_US 0x0409

int GetLocaleInfoA(int Locale, int LCType, char *lpLCData, int cchData)
{
    if (LCType != LOCALE_IMEASURE) return 0;
    /* The value and its terminating null: a size of 0 asks for this length. */
    if (cchData == 0) return 2;
    /* A buffer with no room for both fails, as in Windows. */
    if (!lpLCData || cchData < 2) return 0;
    lpLCData[0] = Locale == LCID_EN_US ? '1' : '0';
    lpLCData[1] = 0;
    return 2;
}
