/*
 * Stand-in for COMM32.dll, the dynamometer controller on a serial port.
 *
 * It simulates the machine: a crank driven by the motor moves the rod, a
 * damper gives a force that follows the rod speed, and the oil warms up with
 * the work done.  While recording it queues 1000 samples per second of wall
 * clock time, generated when the program polls.
 *
 * Environment:
 *   SHK_DYNO_PORT        port number the device sits on (default 2)
 *   SHK_DYNO_FULL_SPEED  peak rod speed in mm/s at PWM 1023 (default 400)
 *
 * Channels (system units): 0 = position mm, 1 = force in load-cell counts
 * (LC_ZERO + kg * 100), 2 = temperature degC.  value = (raw - offset) * scale.
 */
#include <math.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define NCH        3
#define FIFO_CAP   30000
#define CENTER     60.0     /* mm */
#define AMPLITUDE  25.0     /* mm, half the stroke */
#define MOTOR_TAU  0.25     /* s, motor speed lag */
#define K_REBOUND  0.30     /* kg per mm/s, rod moving out */
#define K_COMPRESS 0.15     /* kg per mm/s, rod moving in */
#define LC_ZERO    2000.0   /* load-cell counts at no force */
#define LC_PER_KG  100.0
#define T_AMBIENT  25.0     /* degC */

#define CMD_PWM    207
#define CMD_SALIR  250

typedef struct { float raw[NCH]; } sample_t;

static int connected;
static int recording;
static double full_speed = 400.0;

static float scale[NCH] = { 1, 1, 1 };
static float offset[NCH];

static sample_t fifo[FIFO_CAP];
static int head, count;
static sample_t current = { { CENTER, LC_ZERO, T_AMBIENT } };

/* machine state */
static int pwm;
static double theta, omega, temperature = T_AMBIENT;
static long long gen_ms;          /* ms simulated since connection */
static struct timespec t0;
static double last_msg_s;
static unsigned int rnd = 12345;

/* frame parser for COMM_Output */
static int frame_len;
static unsigned char frame[4];

static double now_s(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (t.tv_sec - t0.tv_sec) + (t.tv_nsec - t0.tv_nsec) / 1e9;
}

/* small load-cell noise, -2..+2 counts */
static int noise(void)
{
    rnd = rnd * 1103515245u + 12345u;
    return (int)((rnd >> 16) % 5) - 2;
}

/* advance the machine by one millisecond and produce a sample */
static void step(void)
{
    const double dt = 0.001;
    double target = pwm / 1023.0 * full_speed / AMPLITUDE;   /* rad/s */
    double v, force, power;

    omega += (target - omega) * dt / MOTOR_TAU;
    theta += omega * dt;
    if (theta > 2 * M_PI)
        theta -= 2 * M_PI;

    v = -AMPLITUDE * omega * cos(theta);   /* mm/s, > 0 (rebound) while the position decreases */
    force = v > 0 ? K_REBOUND * v : K_COMPRESS * v;           /* kg */

    power = fabs(force * 9.81 * v / 1000.0);                  /* W */
    temperature += dt * (0.0005 * power - 0.005 * (temperature - T_AMBIENT));

    current.raw[0] = (float)(CENTER + AMPLITUDE * sin(theta));
    current.raw[1] = (float)lround(LC_ZERO + force * LC_PER_KG + noise());
    current.raw[2] = (float)temperature;

    if (recording) {
        if (count == FIFO_CAP) {          /* full: drop the oldest */
            head = (head + 1) % FIFO_CAP;
            count--;
        }
        fifo[(head + count) % FIFO_CAP] = current;
        count++;
    }
}

/* catch the simulation up with the wall clock */
static void update(void)
{
    long long now_ms;

    if (!connected)
        return;
    now_ms = (long long)(now_s() * 1000.0);
    while (gen_ms < now_ms) {
        step();
        gen_ms++;
    }
}

static const sample_t *oldest(void)
{
    return count > 0 ? &fifo[head] : &current;
}

short COMM_Open_Connection(short port)
{
    const char *s = getenv("SHK_DYNO_PORT");
    int dev_port = s ? atoi(s) : 2;

    if (port != dev_port) {
        connected = 0;
        return 0;
    }
    if (!connected) {
        s = getenv("SHK_DYNO_FULL_SPEED");
        full_speed = s ? atof(s) : 400.0;
        clock_gettime(CLOCK_MONOTONIC, &t0);
        gen_ms = 0;
        last_msg_s = -1.0;              /* first status message right away */
        frame_len = 0;
        connected = 1;
    }
    return 1;
}

void COMM_Close_Connection(void)
{
    connected = 0;
}

short COMM_Is_Connected(void)
{
    return connected ? 1 : 0;
}

short COMM_Get_Text_Msg(char *buf)
{
    double t;

    if (!connected)
        return 0;
    t = now_s();
    if (t - last_msg_s < 1.0)
        return 0;
    last_msg_s = t;
    strcpy(buf, "SHK v2.0 simulated dyno");   /* Mid(s, 6, 3) = "2.0" */
    return 1;
}

void COMM_Start_Record(void)
{
    update();
    recording = 1;
}

void COMM_Stop_Record(void)
{
    update();
    recording = 0;
    head = count = 0;
}

short COMM_Get_FIFO_Size(void)
{
    update();
    return (short)count;
}

float COMM_Get_CH_Value(short ch, int pNext)
{
    float v = 0;

    update();
    if (ch >= 0 && ch < NCH)
        v = (oldest()->raw[ch] - offset[ch]) * scale[ch];
    if (pNext && count > 0) {
        head = (head + 1) % FIFO_CAP;
        count--;
    }
    return v;
}

int COMM_Get_CH_Raw(short ch)
{
    update();
    if (ch < 0 || ch >= NCH)
        return 0;
    return (int)lround(oldest()->raw[ch]);
}

void COMM_Set_Scales(short ch, float newScale, float newOffset)
{
    if (ch < 0 || ch >= NCH)
        return;
    scale[ch] = newScale;
    offset[ch] = newOffset;
}

/* Windows-1252 code points for bytes 0x80..0x9F (0 = undefined, same value) */
static const unsigned short cp1252[32] = {
    0x20AC, 0, 0x201A, 0x0192, 0x201E, 0x2026, 0x2020, 0x2021,
    0x02C6, 0x2030, 0x0160, 0x2039, 0x0152, 0, 0x017D, 0,
    0, 0x2018, 0x2019, 0x201C, 0x201D, 0x2022, 0x2013, 0x2014,
    0x02DC, 0x2122, 0x0161, 0x203A, 0x0153, 0, 0x017E, 0x0178
};

/* one character as UTF-8 back to its Windows-1252 byte, -1 if it has none */
static int decode_char(const unsigned char *s)
{
    unsigned int cp;
    int i;

    if (s[0] < 0x80)
        cp = s[0];                                  /* "" is Chr(0) */
    else if ((s[0] & 0xE0) == 0xC0)
        cp = ((s[0] & 0x1Fu) << 6) | (s[1] & 0x3Fu);
    else if ((s[0] & 0xF0) == 0xE0)
        cp = ((s[0] & 0x0Fu) << 12) | ((s[1] & 0x3Fu) << 6) | (s[2] & 0x3Fu);
    else
        return -1;
    if (cp <= 0xFF)
        return (int)cp;
    for (i = 0; i < 32; i++)
        if (cp1252[i] == cp)
            return 0x80 + i;
    return -1;
}

static void run_frame(void)
{
    int value = frame[1] | (frame[2] << 8);

    if ((frame[0] ^ frame[1] ^ frame[2]) != frame[3])
        return;                                     /* bad check: drop */
    if (frame[0] == CMD_PWM)
        pwm = value > 1023 ? 1023 : value;
    else if (frame[0] == CMD_SALIR)
        pwm = 0;
    /* 212, 218, 219: accepted, nothing to simulate */
}

void COMM_Output(const char *c)
{
    int b = decode_char((const unsigned char *)(c ? c : ""));

    if (!connected)
        return;
    if (b < 0)
        b = '?';                    /* what Windows sends for it */
    update();                       /* the motor changes from now on */
    if (frame_len > 0) {
        frame[frame_len++] = (unsigned char)b;
        if (frame_len == 4) {
            run_frame();
            frame_len = 0;
        }
    } else if (b == 207 || b == 212 || b == 218 || b == 219 || b == CMD_SALIR) {
        frame[0] = (unsigned char)b;
        frame_len = 1;
    } else if (b == 'S') {
        pwm = 0;                    /* stop: motor off */
    }
    /* 'R' (run mode) needs nothing here */
}
