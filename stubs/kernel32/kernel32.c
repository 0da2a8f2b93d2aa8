/* Stand-in for the one KERNEL32 function the project calls (GetLocaleInfoA, used by
 * PublicDefine.FormatNumber): answers the decimal and thousand separators of the user's locale,
 * read with setlocale and localeconv. Mono loads it for "KERNEL32" through PublicDefine.dll.config. */
#include <locale.h>
#include <string.h>

#define LOCALE_SDECIMAL 14
#define LOCALE_STHOUSAND 15

/* Win32 convention: returns the characters written, terminating null included; 0 on failure. */
int GetLocaleInfoA(int locale, int lctype, char *data, int cch)
{
    const char *value;
    struct lconv *lc;
    int n;
    (void)locale;
    setlocale(LC_NUMERIC, "");
    lc = localeconv();
    if (lctype == LOCALE_SDECIMAL)
        value = lc->decimal_point;
    else if (lctype == LOCALE_STHOUSAND)
        value = lc->thousands_sep;
    else
        return 0;
    n = (int)strlen(value) + 1;
    if (cch == 0)
        return n;
    if (data == NULL || cch < n)
        return 0;
    memcpy(data, value, n);
    return n;
}
