/* Stand-in for winmm.dll's mixer API: two sound cards kept in memory, each line with a volume
   control (0 to 65535) and a mute control (0 to 1) that keep the value last set. Structures as
   in the Windows SDK, byte-packed; only what mMixer calls. */
#include <stdint.h>
#include <string.h>

#pragma pack(push, 1)
typedef struct { uint16_t wMid, wPid; uint32_t vDriverVersion; char szPname[32]; uint32_t fdwSupport, cDestinations; } MIXERCAPS;
typedef struct {
    uint32_t cbStruct, dwDestination, dwSource, dwLineID, fdwLine; uintptr_t dwUser;
    uint32_t dwComponentType, cChannels, cConnections, cControls; char szShortName[16], szName[64];
    uint32_t dwType, dwDeviceID; uint16_t wMid, wPid; uint32_t vDriverVersion; char szPname[32];
} MIXERLINE;
typedef struct { uint32_t cbStruct, dwLineID, dwControlType, cControls, cbmxctrl; void *pamxctrl; } MIXERLINECONTROLS;
typedef struct {
    uint32_t cbStruct, dwControlID, dwControlType, fdwControl, cMultipleItems; char szShortName[16], szName[64];
    int32_t lMinimum, lMaximum; uint32_t dwReserved[4], Metrics[6];
} MIXERCONTROL;
typedef struct { uint32_t cbStruct, dwControlID, cChannels; void *hwndOwner; uint32_t cbDetails; void *paDetails; } MIXERCONTROLDETAILS;
#pragma pack(pop)

#define VOLUME 0x50030001u
#define MUTE 0x20010002u
#define LINES 4

struct line { uint32_t type; const char *name; uint32_t value[2]; };
struct card { const char *name; struct line lines[LINES]; };

/* Component types: 4 speakers, 0x1002 line in, 0x1003 microphone, 0x1008 wave out. */
static struct card cards[2] = {
    { "Stand-in Card 1", { { 4, "Master" }, { 0x1002, "Line In" }, { 0x1003, "Microphone" }, { 0x1008, "Wave" } } },
    { "Stand-in Card 2", { { 4, "Speakers" }, { 0x1008, "Wave" } } },
};

/* A handle is the card's index + 1; a line ID is card * 100 + line; a control ID is line ID * 2
   plus 0 for volume, 1 for mute. */
static struct card *card_of(void *h)
{
    uintptr_t n = (uintptr_t)h;
    return n >= 1 && n <= 2 ? &cards[n - 1] : 0;
}

static struct line *line_of(struct card *c, uint32_t id)
{
    return c && id / 100 == (uint32_t)(c - cards) && id % 100 < LINES && c->lines[id % 100].name ? &c->lines[id % 100] : 0;
}

unsigned mixerGetNumDevs(void) { return 2; }

unsigned mixerGetDevCapsA(uintptr_t id, MIXERCAPS *caps, unsigned size)
{
    if (id >= 2 || size < sizeof *caps) return 2;
    memset(caps, 0, sizeof *caps);
    strcpy(caps->szPname, cards[id].name);
    caps->cDestinations = 1;
    return 0;
}

unsigned mixerOpen(void **h, unsigned id, void *callback, void *instance, unsigned flags)
{
    if (id >= 2) return 2;
    *h = (void *)(uintptr_t)(id + 1);
    return 0;
}

unsigned mixerClose(void *h) { return card_of(h) ? 0 : 5; }

unsigned mixerGetLineInfoA(void *h, MIXERLINE *ml, unsigned flags)
{
    struct card *c = card_of(h);
    if (!c) return 5;
    for (int i = 0; i < LINES; i++) {
        struct line *l = &c->lines[i];
        if (l->name && l->type == ml->dwComponentType) {
            ml->dwLineID = (uint32_t)(c - cards) * 100 + i;
            ml->cChannels = 1;
            ml->cControls = 2;
            strcpy(ml->szName, l->name);
            return 0;
        }
    }
    return 1024; /* MIXERR_INVALLINE */
}

unsigned mixerGetLineControlsA(void *h, MIXERLINECONTROLS *mlc, unsigned flags)
{
    struct line *l = line_of(card_of(h), mlc->dwLineID);
    MIXERCONTROL *mc = mlc->pamxctrl;
    int mute = mlc->dwControlType == MUTE;
    if (!l) return 1024;
    if (!mute && mlc->dwControlType != VOLUME) return 1025; /* MIXERR_INVALCONTROL */
    memset(mc, 0, sizeof *mc);
    mc->cbStruct = sizeof *mc;
    mc->dwControlID = mlc->dwLineID * 2 + mute;
    mc->dwControlType = mlc->dwControlType;
    strcpy(mc->szName, l->name);
    if (mute) strcat(mc->szName, " Mute");
    mc->lMaximum = mute ? 1 : 65535;
    return 0;
}

static uint32_t *value_of(void *h, uint32_t control)
{
    struct line *l = line_of(card_of(h), control / 2);
    return l ? &l->value[control % 2] : 0;
}

unsigned mixerGetControlDetailsA(void *h, MIXERCONTROLDETAILS *d, unsigned flags)
{
    uint32_t *v = value_of(h, d->dwControlID);
    if (!v) return 1025;
    *(uint32_t *)d->paDetails = *v;
    return 0;
}

unsigned mixerSetControlDetails(void *h, MIXERCONTROLDETAILS *d, unsigned flags)
{
    uint32_t *v = value_of(h, d->dwControlID);
    if (!v) return 1025;
    *v = *(uint32_t *)d->paDetails;
    return 0;
}
