/*
 * Stand-in for felica_for_vb.dll, the Windows library of a FeliCa card reader, which is not to be
 * had here; it has only the functions that Common calls, and no reader behind them. A card lies
 * on the reader while the file named by the environment variable FELICA_CARD holds its IDm as 16
 * hex digits. Each function returns 1 for success and 0 for failure.
 *
 * FeliCa_Polling hands the pinned buffers' addresses as Int32, as written for a 32-bit process.
 * Under 64-bit Mono those are only the low halves; the bytNumberOfCards argument arrives as a
 * whole pointer into the same managed heap, so its high half completes them.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

/* FelicaLibrary.vb's StructurePolling and StructureCardInformation */
typedef struct {
    int32_t system_code;
    uint8_t time_slot;
} polling_t;

typedef struct {
    int32_t card_idm;
    int32_t card_pmm;
} card_information_t;

static int initialized, opened;

unsigned char initialize_library(void)
{
    initialized = 1;
    return 1;
}

unsigned char dispose_library(void)
{
    if (!initialized)
        return 0;
    initialized = opened = 0;
    return 1;
}

unsigned char open_reader_writer_auto(void)
{
    if (!initialized)
        return 0;
    opened = 1;
    return 1;
}

unsigned char close_reader_writer(void)
{
    if (!opened)
        return 0;
    opened = 0;
    return 1;
}

static uint8_t *address(int32_t low, const void *near)
{
    return (uint8_t *)(((uintptr_t)near & ~(uintptr_t)0xFFFFFFFFu) | (uint32_t)low);
}

unsigned char polling_and_get_card_information(polling_t *polling, uint8_t *number_of_cards,
                                               card_information_t *information)
{
    const char *name = getenv("FELICA_CARD");
    char hex[32] = "";
    uint8_t *idm;
    unsigned int byte;
    FILE *f;
    int i;

    (void)polling;
    if (!opened || name == NULL || (f = fopen(name, "r")) == NULL)
        return 0;
    if (fscanf(f, "%31s", hex) != 1)
        hex[0] = '\0';
    fclose(f);
    if (strlen(hex) != 16 || strspn(hex, "0123456789abcdefABCDEF") != 16)
        return 0;

    idm = address(information->card_idm, number_of_cards);
    for (i = 0; i < 8; i++) {
        sscanf(hex + 2 * i, "%2x", &byte);
        idm[i] = (uint8_t)byte;
    }
    *number_of_cards = 1;
    return 1;
}
