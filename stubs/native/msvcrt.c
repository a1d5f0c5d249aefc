/* Stand-in for msvcrt.dll _controlfp (Windows C runtime) on Linux/Mono, used by
 * frmKPayIngenicoPos around the Ingenico driver calls. Mono's own /etc/mono/config maps msvcrt.dll
 * to libc.so.6, which has no _controlfp, so AlviDor.exe.config maps it here.
 *
 * Windows control word: exception mask bits (bit set = exception masked) _EM_INEXACT 0x1,
 * _EM_UNDERFLOW 0x2, _EM_OVERFLOW 0x4, _EM_ZERODIVIDE 0x8, _EM_INVALID 0x10, _EM_DENORMAL 0x80000;
 * rounding _MCW_RC 0x300 (_RC_NEAR 0, _RC_DOWN 0x100, _RC_UP 0x200, _RC_CHOP 0x300).
 * The word is read from and written to the real floating-point environment (glibc fenv; the
 * denormal mask through MXCSR on x86-64). Precision and infinity control are not kept (as on x64
 * Windows, where _controlfp ignores _MCW_PC). */
#define _GNU_SOURCE
#include <fenv.h>
#if defined(__x86_64__) || defined(__i386__)
#include <xmmintrin.h>
#endif

#define EM_INEXACT    0x00000001u
#define EM_UNDERFLOW  0x00000002u
#define EM_OVERFLOW   0x00000004u
#define EM_ZERODIVIDE 0x00000008u
#define EM_INVALID    0x00000010u
#define EM_DENORMAL   0x00080000u
#define MCW_RC        0x00000300u
#define RC_NEAR       0x00000000u
#define RC_DOWN       0x00000100u
#define RC_UP         0x00000200u
#define RC_CHOP       0x00000300u

static const struct { unsigned int em; int fe; } eccezioni[] = {
    { EM_INEXACT, FE_INEXACT }, { EM_UNDERFLOW, FE_UNDERFLOW }, { EM_OVERFLOW, FE_OVERFLOW },
    { EM_ZERODIVIDE, FE_DIVBYZERO }, { EM_INVALID, FE_INVALID },
};
#define N_ECC (sizeof eccezioni / sizeof eccezioni[0])

static unsigned int leggi(void)
{
    unsigned int cw = 0;
    int abilitate = fegetexcept();
    for (unsigned int i = 0; i < N_ECC; i++)
        if (!(abilitate & eccezioni[i].fe))
            cw |= eccezioni[i].em;
#if defined(__x86_64__) || defined(__i386__)
    if (_mm_getcsr() & 0x100)     /* MXCSR DM */
        cw |= EM_DENORMAL;
#else
    cw |= EM_DENORMAL;
#endif
    switch (fegetround()) {
    case FE_DOWNWARD: cw |= RC_DOWN; break;
    case FE_UPWARD: cw |= RC_UP; break;
    case FE_TOWARDZERO: cw |= RC_CHOP; break;
    default: cw |= RC_NEAR; break;
    }
    return cw;
}

unsigned int _controlfp(unsigned int nuovo, unsigned int maschera)
{
    unsigned int cw = leggi();

    if (maschera == 0)
        return cw;
    cw = (cw & ~maschera) | (nuovo & maschera);

    for (unsigned int i = 0; i < N_ECC; i++) {
        if (!(maschera & eccezioni[i].em))
            continue;
        feclearexcept(eccezioni[i].fe);   /* a pending flag would trap at once when unmasked */
        if (cw & eccezioni[i].em)
            fedisableexcept(eccezioni[i].fe);
        else
            feenableexcept(eccezioni[i].fe);
    }
#if defined(__x86_64__) || defined(__i386__)
    if (maschera & EM_DENORMAL) {
        unsigned int csr = _mm_getcsr() & ~0x1u;   /* clear the DE flag too */
        _mm_setcsr((cw & EM_DENORMAL) ? (csr | 0x100) : (csr & ~0x100u));
    }
#endif
    if (maschera & MCW_RC) {
        switch (cw & MCW_RC) {
        case RC_DOWN: fesetround(FE_DOWNWARD); break;
        case RC_UP: fesetround(FE_UPWARD); break;
        case RC_CHOP: fesetround(FE_TOWARDZERO); break;
        default: fesetround(FE_TONEAREST); break;
        }
    }
    return leggi();
}
