/*
 * Stand-in for EXTCOMMS40.dll, the infrared temperature module(s).
 * While a module is open it reads about 30 degC with a slow drift.
 */
#include <math.h>
#include <time.h>

#define MODULES 3

static int is_open[MODULES];
static double opened_at[MODULES];

static double now_s(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return t.tv_sec + t.tv_nsec / 1e9;
}

int COMM_Open_Connection(int com_type, int port, int opts)
{
    (void)opts;
    if (com_type < 0 || com_type >= MODULES || port <= 0)
        return 0;
    is_open[com_type] = 1;
    opened_at[com_type] = now_s();
    return 1;
}

int COMM_Close_Connection(int com_type)
{
    if (com_type < 0 || com_type >= MODULES)
        return 0;
    is_open[com_type] = 0;
    return 1;
}

float COMM_Get_CH_Value(int com_type, int channel)
{
    (void)channel;
    if (com_type < 0 || com_type >= MODULES || !is_open[com_type])
        return 0;
    /* +-2 degC over a ten-minute cycle */
    return (float)(30.0 + 2.0 * sin((now_s() - opened_at[com_type]) * 2 * M_PI / 600.0));
}
