/* Stand-in for IAE17.dll, the Ingenico ECR driver (Windows) used by frmKPayIngenicoPos, built as
 * libIAE17.so for Mono on Linux. Only the entry points the app calls: IAE17AX_InitEth,
 * IAE17AX_Payment, IAE17AX_Free. The structures are the app's (Pack 1, fixed byte arrays).
 *
 * It talks to the terminal stand-in (stubs/IngenicoTerminal) over TCP at the IP/port given to
 * InitEth, with a plain line protocol of this project (not Ingenico's):
 *   driver -> terminal   PAY <amount in cents, digits>\n
 *   terminal -> driver   <result code>;KEY=value;...\n      e.g.
 *       00;TID=00000001;ACQ=00000000001;STAN=000007;AUT=123456;PAN=************0001;DATA=25061230;AMT=00001250
 *       05;KO=TRANSAZIONE NEGATA;AMT=00001250
 * The result code goes to TransactionResult ("00" = approved), KO to KODescription, TID TerminalId,
 * ACQ AcquirerId, STAN STAN, AUT AuthorizationCode, PAN PAN, DATA DataTrs, AMT AmountEcho.
 * Only loopback addresses (127.0.0.0/8) are accepted.
 * Return value of IAE17AX_Payment: 0 dialogue completed, -1 not initialised / bad input,
 * -2 no dialogue with the terminal (KODescription says why, TransactionResult stays empty). */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <ctype.h>
#include <errno.h>
#include <poll.h>
#include <unistd.h>
#include <sys/socket.h>
#include <sys/time.h>
#include <netinet/in.h>
#include <arpa/inet.h>

#pragma pack(push, 1)
typedef struct {
    char IPAddress[16];
    char Port[6];
} TETHParameters;

typedef struct {
    char Amount[9];
    char ECRId[9];
    char PaymentType[2];
    char TerminalId[9];
    char Contract[129];
    char PreauthorizationCode[10];
    char STAN[7];
    char Ticket2Ecr[2];
    char DatiAgg[2];
    char TypeReprint[2];
    char TipoStornoR[2];
    char PANABI[6];
    char IdAcquirer[12];
    char DataStornoR[11];
    char AuthorizationCode[7];
    char DllType[2];
    char DatiAggiuntiviIsoRisposta[3];
    char DatiAggiuntiviTagRisposta[9];
    char DatiAggiuntiviNumeroTag[5];
    char DatiAggiuntiviTag1[101];
    char DatiAggiuntiviTag2[101];
    char DatiAggiuntiviTag3[101];
    char DatiAggiuntiviTag4[101];
    char ExtendedPaymentType[2];
} TECRData;

typedef struct {
    char TerminalId[9];
    char AcquirerId[12];
    char TransactionType[4];
    char TransactionResult[3];
    char KODescription[25];
    char CardType[2];
    char STAN[7];
    char POSBalance[17];
    char BankBalance[17];
    char PAN[20];
    char AuthorizationCode[7];
    char OperationNumber[7];
    char AmountAuth[7];
    char PreauthorizationCode[7];
    char ActionCode[4];
    char DataTrs[8];
    char AmountEcho[9];
    char Ticket[4097];
    char EsitoLetturaTrk2[4];
    char Trk2[41];
    char EsitoLetturaTrk1[4];
    char Trk1[255];
    char StatoPos[2];
    char InfoRelease[65];
    char DatiAggiuntiviDaGT[256];
} TPOSData;
#pragma pack(pop)

#define TIMEOUT_S 120

static char g_ip[17];
static char g_porta[7];
static int g_inizializzato;

/* Fixed-width field: copy at most its size, zero the rest. */
#define METTI(campo, s) metti((campo), sizeof(campo), (s))
static void metti(char *campo, size_t dim, const char *s)
{
    size_t n = strlen(s);
    memset(campo, 0, dim);
    memcpy(campo, s, n < dim ? n : dim);
}

/* Text of a fixed-width field (may lack the terminating zero). */
static void leggi_campo(char *dst, size_t dimdst, const char *campo, size_t dim)
{
    size_t n = 0;
    while (n < dim && campo[n])
        n++;
    if (n >= dimdst)
        n = dimdst - 1;
    memcpy(dst, campo, n);
    dst[n] = 0;
}

void IAE17AX_InitEth(const TETHParameters *p)
{
    if (!p)
        return;
    leggi_campo(g_ip, sizeof g_ip, p->IPAddress, sizeof p->IPAddress);
    leggi_campo(g_porta, sizeof g_porta, p->Port, sizeof p->Port);
    g_inizializzato = 1;
}

void IAE17AX_Free(void)
{
    g_inizializzato = 0;
    g_ip[0] = g_porta[0] = 0;
}

/* The calling process (Mono) stops threads with signals for its garbage collector: a blocking call
 * then fails with EINTR (also under SA_RESTART, since the socket has timeouts) and is carried on. */
static int connessione_finita(int s)
{
    struct pollfd p = { s, POLLOUT, 0 };
    int errore = 0;
    socklen_t n = sizeof errore;
    int r;

    while ((r = poll(&p, 1, TIMEOUT_S * 1000)) < 0 && errno == EINTR)
        ;
    return r == 1 && getsockopt(s, SOL_SOCKET, SO_ERROR, &errore, &n) == 0 && errore == 0;
}

static int connetti(void)
{
    struct sockaddr_in sa;
    struct timeval tv = { TIMEOUT_S, 0 };
    char *fine;
    long porta = strtol(g_porta, &fine, 10);
    int s;

    memset(&sa, 0, sizeof sa);
    sa.sin_family = AF_INET;
    if (*g_porta == 0 || *fine || porta <= 0 || porta > 65535 || inet_pton(AF_INET, g_ip, &sa.sin_addr) != 1
        || (ntohl(sa.sin_addr.s_addr) >> 24) != 127)
        return -2;
    sa.sin_port = htons((unsigned short)porta);
    s = socket(AF_INET, SOCK_STREAM, 0);
    if (s < 0)
        return -1;
    setsockopt(s, SOL_SOCKET, SO_RCVTIMEO, &tv, sizeof tv);
    setsockopt(s, SOL_SOCKET, SO_SNDTIMEO, &tv, sizeof tv);
    if (connect(s, (struct sockaddr *)&sa, sizeof sa) != 0 && !(errno == EINTR && connessione_finita(s))) {
        close(s);
        return -1;
    }
    return s;
}

static int leggi_riga(int s, char *buf, size_t dim)
{
    size_t n = 0;
    while (n + 1 < dim) {
        ssize_t r = recv(s, buf + n, 1, 0);
        if (r < 0 && errno == EINTR)
            continue;
        if (r <= 0)
            return -1;
        if (buf[n] == '\n')
            break;
        n++;
    }
    if (n > 0 && buf[n - 1] == '\r')
        n--;
    buf[n] = 0;
    return (int)n;
}

int IAE17AX_Payment(TECRData *ecr, TPOSData *pos)
{
    char importo[10], riga[1024], *campo, *salva;
    int s;

    if (!ecr || !pos)
        return -1;
    memset(pos, 0, sizeof *pos);
    if (!g_inizializzato) {
        METTI(pos->KODescription, "POS NON INIZIALIZZATO");
        return -1;
    }
    leggi_campo(importo, sizeof importo, ecr->Amount, sizeof ecr->Amount);
    for (size_t i = 0; importo[i]; i++)
        if (!isdigit((unsigned char)importo[i]))
            importo[0] = 0;
    if (!importo[0]) {
        METTI(pos->KODescription, "IMPORTO NON VALIDO");
        return -1;
    }

    s = connetti();
    if (s == -2) {
        METTI(pos->KODescription, "INDIRIZZO POS ERRATO");
        return -1;
    }
    if (s < 0) {
        METTI(pos->KODescription, "POS NON RAGGIUNGIBILE");
        return -2;
    }
    snprintf(riga, sizeof riga, "PAY %s\n", importo);
    ssize_t inviati;
    while ((inviati = send(s, riga, strlen(riga), MSG_NOSIGNAL)) < 0 && errno == EINTR)
        ;
    if (inviati != (ssize_t)strlen(riga) || leggi_riga(s, riga, sizeof riga) < 0) {
        close(s);
        METTI(pos->KODescription, "NESSUNA RISPOSTA POS");
        return -2;
    }
    close(s);

    campo = strtok_r(riga, ";", &salva);
    if (!campo || strlen(campo) != 2 || !isdigit((unsigned char)campo[0]) || !isdigit((unsigned char)campo[1])) {
        METTI(pos->KODescription, "RISPOSTA POS ERRATA");
        return -2;
    }
    METTI(pos->TransactionResult, campo);
    while ((campo = strtok_r(NULL, ";", &salva)) != NULL) {
        char *val = strchr(campo, '=');
        if (!val)
            continue;
        *val++ = 0;
        if (!strcmp(campo, "KO")) METTI(pos->KODescription, val);
        else if (!strcmp(campo, "TID")) METTI(pos->TerminalId, val);
        else if (!strcmp(campo, "ACQ")) METTI(pos->AcquirerId, val);
        else if (!strcmp(campo, "STAN")) METTI(pos->STAN, val);
        else if (!strcmp(campo, "AUT")) METTI(pos->AuthorizationCode, val);
        else if (!strcmp(campo, "PAN")) METTI(pos->PAN, val);
        else if (!strcmp(campo, "DATA")) METTI(pos->DataTrs, val);
        else if (!strcmp(campo, "AMT")) METTI(pos->AmountEcho, val);
    }
    return 0;
}
