/* Stand-in for the NMC driver DLL (nmclib04.dll) and the modules on its network.
   Neither the Windows DLL nor a PIC-STEP board can be had here; this plays both.
   NMC_MODULES, read at NmcInit, lists the module types on the network, from address 1,
   separated by commas (default "3": one PIC-STEP board; "none" puts no module on it).
   Each status exchange moves an enabled, started motor one step of its speed. */
#include <stdlib.h>

struct module {
    unsigned char type, param[5], outputs, enabled, moving, status, speed, acc;
    int pos, target, readpos;
};

static struct module modules[256];
static int nummod;

static struct module *mod(unsigned char addr)
{
    return addr >= 1 && addr <= nummod ? &modules[addr] : NULL;
}

int NmcInit(char *portname, int baudrate)
{
    const char *types = getenv("NMC_MODULES");
    char *end;
    nummod = 0;
    if (!types) types = "3";
    while (*types && nummod < 255) {
        long type = strtol(types, &end, 10);
        if (end == types) { types++; continue; }
        modules[++nummod] = (struct module){0};
        modules[nummod].type = (unsigned char)type;
        types = end;
    }
    return nummod;
}

unsigned char NmcGetModType(unsigned char addr)
{
    return mod(addr) ? mod(addr)->type : 0;
}

static int exchange(unsigned char addr)
{
    struct module *m = mod(addr);
    int left;
    if (!m) return 0;
    if (m->moving) {
        left = m->target - m->pos;
        if (abs(left) > m->speed) left = left > 0 ? m->speed : -m->speed;
        m->pos += left;
        m->moving = m->pos != m->target;
    }
    m->status = m->moving;
    return 1;
}

int NmcNoOp(unsigned char addr)
{
    return exchange(addr);
}

unsigned char NmcGetStat(unsigned char addr)
{
    return mod(addr) ? mod(addr)->status : 0;
}

int NmcReadStatus(unsigned char addr, unsigned char statusitems)
{
    if (!exchange(addr)) return 0;
    if (statusitems & 0x01) modules[addr].readpos = modules[addr].pos;
    return 1;
}

void NmcShutdown(void)
{
    nummod = 0;
}

int StepSetParam(unsigned char addr, unsigned char param1, unsigned char param2,
                 unsigned char param3, unsigned char param4, unsigned char param5)
{
    struct module *m = mod(addr);
    if (!m) return 0;
    m->param[0] = param1; m->param[1] = param2; m->param[2] = param3;
    m->param[3] = param4; m->param[4] = param5;
    return 1;
}

int StepSetOutputs(unsigned char addr, unsigned char outbyte)
{
    if (!mod(addr)) return 0;
    modules[addr].outputs = outbyte;
    return 1;
}

int StepStopMotor(unsigned char addr, unsigned char mode)
{
    struct module *m = mod(addr);
    if (!m) return 0;
    m->enabled = mode & 0x01;
    m->moving = 0;
    return 1;
}

int StepResetPos(unsigned char addr)
{
    if (!mod(addr)) return 0;
    modules[addr].pos = 0;
    return 1;
}

int StepLoadTraj(unsigned char addr, unsigned char mode, int pos,
                 unsigned char speed, unsigned char acc, float raw_speed)
{
    struct module *m = mod(addr);
    if (!m) return 0;
    if (mode & 0x01) m->target = pos;
    if (mode & 0x02) m->speed = speed;
    if (mode & 0x04) m->acc = acc;
    if (mode & 0x80) m->moving = m->enabled;
    return 1;
}

int StepGetPos(unsigned char addr)
{
    return mod(addr) ? mod(addr)->readpos : 0;
}
