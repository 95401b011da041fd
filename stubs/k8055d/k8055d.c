/* Stand-in for the K8055 card and its driver K8055D.dll, for running the program without the card.
 * Built into libk8055d.so, which Mono loads for the program's Declare ... Lib "k8055d.dll".
 * One card at a time. The card at address N is present while the file k8055-cardN exists in the
 * folder named by K8055_CARDS (else the current folder). Its one line gives the inputs: five 0/1
 * digits for inputs 1-5, then AD1 and AD2 (0-255), e.g. "10010 200 35"; it is read on each call.
 * Each change of the outputs is printed, e.g. "card 0 outputs 10100000". */
#include <stdio.h>
#include <stdlib.h>

static int card = -1;
static unsigned char outputs;

static FILE *card_file(int address)
{
    char path[4096];
    const char *dir = getenv("K8055_CARDS");
    snprintf(path, sizeof path, "%s/k8055-card%d", dir ? dir : ".", address);
    return fopen(path, "r");
}

/* the card's inputs: digits[0..4] for inputs 1-5, ad[0..1] for AD1 and AD2 */
static int read_inputs(char digits[6], int ad[2])
{
    FILE *f;
    int ok;
    if (card < 0 || !(f = card_file(card)))
        return 0;
    ok = fscanf(f, "%5s %d %d", digits, &ad[0], &ad[1]) == 3;
    fclose(f);
    return ok;
}

static void print_outputs(void)
{
    int i;
    printf("card %d outputs ", card);
    for (i = 0; i < 8; i++)
        putchar(outputs & (1 << i) ? '1' : '0');
    putchar('\n');
    fflush(stdout);
}

int OpenDevice(int address)
{
    FILE *f = card_file(address);
    if (!f)
        return -1;
    fclose(f);
    card = address;
    return address;
}

void CloseDevice(void)
{
    card = -1;
}

int ReadAnalogChannel(int channel)
{
    char digits[6] = "";
    int ad[2];
    if (channel < 1 || channel > 2 || !read_inputs(digits, ad))
        return 0;
    return ad[channel - 1];
}

int ReadDigitalChannel(int channel)
{
    char digits[6] = "";
    int ad[2];
    if (channel < 1 || channel > 5 || !read_inputs(digits, ad))
        return 0;
    return digits[channel - 1] == '1';
}

static void set_outputs(unsigned char value)
{
    if (card < 0 || value == outputs)
        return;
    outputs = value;
    print_outputs();
}

void SetDigitalChannel(int channel)
{
    if (channel >= 1 && channel <= 8)
        set_outputs(outputs | 1 << (channel - 1));
}

void ClearDigitalChannel(int channel)
{
    if (channel >= 1 && channel <= 8)
        set_outputs(outputs & ~(1 << (channel - 1)));
}

void ClearAllDigital(void)
{
    set_outputs(0);
}
