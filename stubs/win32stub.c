/* Stand-in for the few Windows DLL functions that LorlaVex declares (kernel32, winmm.dll,
   user32), mapped by the dllmap entries in LorlaVex's App.config. The clock functions read the
   machine's clock plus an offset kept in this process; SetSystemTime only moves that offset and
   never touches the machine's clock. The window functions change nothing. */
#define _GNU_SOURCE
#include <time.h>

typedef struct {
    short wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds;
} SYSTEMTIME;

static long long offset_ms;
static long long loaded_ms;

static long long now_ms(clockid_t clock)
{
    struct timespec ts;
    clock_gettime(clock, &ts);
    return (long long)ts.tv_sec * 1000 + ts.tv_nsec / 1000000;
}

__attribute__((constructor)) static void on_load(void)
{
    loaded_ms = now_ms(CLOCK_MONOTONIC);
}

static void fill(SYSTEMTIME *st, int local)
{
    long long ms = now_ms(CLOCK_REALTIME) + offset_ms;
    time_t secs = (time_t)(ms / 1000);
    struct tm tm;
    if (local)
        localtime_r(&secs, &tm);
    else
        gmtime_r(&secs, &tm);
    st->wYear = tm.tm_year + 1900;
    st->wMonth = tm.tm_mon + 1;
    st->wDayOfWeek = tm.tm_wday;
    st->wDay = tm.tm_mday;
    st->wHour = tm.tm_hour;
    st->wMinute = tm.tm_min;
    st->wSecond = tm.tm_sec;
    st->wMilliseconds = ms % 1000;
}

void GetSystemTime(SYSTEMTIME *st) { fill(st, 0); }

void GetLocalTime(SYSTEMTIME *st) { fill(st, 1); }

int SetSystemTime(const SYSTEMTIME *st)
{
    struct tm tm = {0};
    tm.tm_year = st->wYear - 1900;
    tm.tm_mon = st->wMonth - 1;
    tm.tm_mday = st->wDay;
    tm.tm_hour = st->wHour;
    tm.tm_min = st->wMinute;
    tm.tm_sec = st->wSecond;
    offset_ms = (long long)timegm(&tm) * 1000 + st->wMilliseconds - now_ms(CLOCK_REALTIME);
    return 1;
}

int timeGetTime(void) { return (int)(now_ms(CLOCK_MONOTONIC) - loaded_ms); }

int SendMessageA(int hwnd, int msg, int wparam, int lparam) { return 0; }

void ReleaseCapture(void) { }

int SetParent(int child, int parent) { return 0; }

int FindWindowA(const char *cls, const char *name) { return 0; }
