/*
 * Stand-in for the card reader and its vendor library ssse32.dll: no device is driven here.
 * Built with `gcc -shared -fPIC -o libssse32.so ssse32.c`; Mono loads it for Lib "ssse32.dll".
 * It holds only the eight calls that Form1 makes. One reader, opened by the name "AUTO", with a
 * contact CPU card in the main slot (1), a contactless CPU card in the field (slot 0 or 49) and
 * empty SAM slots (17-20). A negative return is a failure.
 */
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define ERR_HANDLE -1
#define ERR_NO_CARD -2
#define ERR_NOT_POWERED -3

static const unsigned char contact_atr[] = {0x3B, 0x68, 0x00, 0x00, 0x53, 0x54, 0x55, 0x42, 0x43, 0x50, 0x55, 0x31};
static const unsigned char contactless_type[] = {0x04, 0x00};
static const unsigned char contactless_uid[] = {0x04, 0xA3, 0xB2, 0xC1};
static const unsigned char contactless_ats[] = {0x06, 0x75, 0x77, 0x81, 0x02, 0x80};
static const char dev_id[] = "SSSE32-STUB-0001";

static int open_handle, last_handle;
static int contact_powered, contactless_powered;

static int valid(int handle) { return handle != 0 && handle == open_handle; }

/* The powered flag of the card in a slot, or NULL for an empty or unknown slot. */
static int *card(unsigned char slot)
{
    if (slot == 1) return &contact_powered;
    if (slot == 0 || slot == 49) return &contactless_powered;
    return NULL;
}

int ICC_Reader_Open(const char *dev_name)
{
    if (strcmp(dev_name, "AUTO") != 0) return ERR_HANDLE;
    srand((unsigned)time(NULL));
    contact_powered = contactless_powered = 0;
    return open_handle = ++last_handle;
}

int ICC_Reader_Close(int handle)
{
    if (!valid(handle)) return ERR_HANDLE;
    open_handle = contact_powered = contactless_powered = 0;
    return 0;
}

int ICC_Reader_GetStatus(int handle, unsigned char slot)
{
    if (!valid(handle)) return ERR_HANDLE;
    return card(slot) ? 0 : ERR_NO_CARD;
}

int ICC_Reader_PowerOn(int handle, unsigned char slot, unsigned char *response)
{
    if (!valid(handle)) return ERR_HANDLE;
    int *powered = card(slot);
    if (!powered) return ERR_NO_CARD;
    *powered = 1;
    if (slot == 1) {
        memcpy(response, contact_atr, sizeof contact_atr);
        return sizeof contact_atr;
    }
    memcpy(response, contactless_ats, sizeof contactless_ats);
    return sizeof contactless_ats;
}

int ICC_Reader_PowerOff(int handle, unsigned char slot)
{
    if (!valid(handle)) return ERR_HANDLE;
    int *powered = card(slot);
    if (!powered) return ERR_NO_CARD;
    *powered = 0;
    return 0;
}

int ICC_Reader_Application(int handle, unsigned char slot, int length, unsigned char *command,
                           unsigned char *response)
{
    if (!valid(handle)) return ERR_HANDLE;
    int *powered = card(slot);
    if (!powered) return ERR_NO_CARD;
    if (!*powered) return ERR_NOT_POWERED;
    int n = 0;
    unsigned char sw1 = 0x6D; /* instruction not supported */
    if (length < 4) {
        sw1 = 0x67; /* wrong length */
    } else if (command[1] == 0x84) {
        int le = length > 4 ? command[4] : 0;
        while (n < le) response[n++] = (unsigned char)rand();
        sw1 = 0x90;
    }
    response[n++] = sw1;
    response[n++] = 0x00;
    return n;
}

int ICC_Reader_GetDevID(int handle, unsigned char *response)
{
    if (!valid(handle)) return ERR_HANDLE;
    memcpy(response, dev_id, sizeof dev_id);
    return 0;
}

int Rfc_Activate_CPUCard(int handle, unsigned short delaytime, unsigned char *card_type, int *ulen,
                         unsigned char *card_uid, int *rlen, unsigned char *rec_data)
{
    (void)delaytime; /* the card is always in the field, so there is no wait */
    if (!valid(handle)) return ERR_HANDLE;
    contactless_powered = 1;
    memcpy(card_type, contactless_type, sizeof contactless_type);
    *ulen = sizeof contactless_uid;
    memcpy(card_uid, contactless_uid, sizeof contactless_uid);
    *rlen = sizeof contactless_ats;
    memcpy(rec_data, contactless_ats, sizeof contactless_ats);
    return 0;
}
