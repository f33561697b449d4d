/*
 * Stand-in for RefrigXL, the Windows refrigerant property library that RefrigerantCalc_cls
 * declares. It exports only the entry points the program calls, with the parameter types that
 * RefrigerantCalc_cls declares for them:
 *   SetRNumberPas(name)             selects the refrigerant by its catalogue name (R22, R134A, ...)
 *   PDewTPas(T)                     dew pressure at T
 *   HBubTPas(T, VGuess)             enthalpy of the saturated liquid at T
 *   HTPPas(T, P, xLiqGas, VGuess)   enthalpy at T and P, of the gas (xLiqGas 1) or the liquid (0)
 *   VTPPas(T, P, xLiqGas, VGuess)   specific volume at T and P, likewise
 * Units: T in K, P in Pa, h in J/kg, v in m3/kg. The guesses are not needed here and are ignored.
 *
 * Model: the Peng-Robinson cubic equation of state (D.-Y. Peng, D. B. Robinson, Ind. Eng. Chem.
 * Fundam. 15 (1976) 59-64) from each fluid's critical temperature, critical pressure and acentric
 * factor, with an ideal-gas heat capacity cp0 = c0 + c1 (T - 300 K). Saturation is found where the
 * fugacities of liquid and gas are equal. The blends R404A, R507 and R407C are taken as
 * pseudo-pure fluids at their pseudo-critical points, so the glide of R407C is ignored. Enthalpies
 * are referred to 200 kJ/kg for the saturated liquid at 0 degC (the IIR convention).
 * Constants: critical points, acentric factors and molar masses as published in the common
 * refrigerant property tables (ASHRAE Handbook - Fundamentals, NIST Chemistry WebBook); cp0 at
 * 300 K and its slope from the ideal-gas heat capacities of the same tables (of the components,
 * mass-weighted, for the blends), rounded.
 */
#include <math.h>
#include <strings.h>

#define RGAS 8.314462618 /* J/(mol K) */
#define T0 273.15

typedef struct {
    const char *name;
    double Tc, Pc, w, M;    /* K, Pa, -, kg/mol */
    double c0, c1;          /* cp0 in J/(mol K) at 300 K, and its slope in J/(mol K2) */
} fluid;

static const fluid fluids[] = {
    {"R22", 369.30, 4.990e6, 0.2208, 86.468e-3, 56.1, 0.107},
    {"R134A", 374.21, 4.0593e6, 0.3268, 102.03e-3, 86.9, 0.165},
    {"R404A", 345.27, 3.7349e6, 0.2926, 97.604e-3, 85.2, 0.160},
    {"R507", 343.77, 3.7049e6, 0.2862, 98.859e-3, 85.8, 0.160},
    {"R407C", 359.35, 4.6317e6, 0.3629, 86.204e-3, 71.7, 0.140},
};

static const fluid *cur = 0;
static double href; /* J/mol added so that the saturated liquid at 0 degC has 200 kJ/kg */

/* a(T), da/dT and b of Peng-Robinson */
static void pr(double T, double *a, double *dadT, double *b)
{
    double k = 0.37464 + 1.54226 * cur->w - 0.26992 * cur->w * cur->w;
    double ac = 0.45724 * RGAS * RGAS * cur->Tc * cur->Tc / cur->Pc;
    double s = 1 + k * (1 - sqrt(T / cur->Tc));
    *a = ac * s * s;
    *dadT = -ac * k * s / sqrt(T * cur->Tc);
    *b = 0.07780 * RGAS * cur->Tc / cur->Pc;
}

/* Compressibility factor at T and P: the largest root for the gas, the smallest above B for
 * the liquid. *roots tells how many real roots the cubic has. */
static double zfactor(double T, double P, int gas, int *roots)
{
    double a, dadT, b, A, B, a2, a1, a0, q, r, d, z[3];
    int n, i;
    pr(T, &a, &dadT, &b);
    A = a * P / (RGAS * RGAS * T * T);
    B = b * P / (RGAS * T);
    a2 = -(1 - B);
    a1 = A - 3 * B * B - 2 * B;
    a0 = -(A * B - B * B - B * B * B);
    q = (3 * a1 - a2 * a2) / 9;
    r = (9 * a2 * a1 - 27 * a0 - 2 * a2 * a2 * a2) / 54;
    d = q * q * q + r * r;
    if (d > 0 || q == 0) {
        z[0] = cbrt(r + sqrt(d > 0 ? d : 0)) + cbrt(r - sqrt(d > 0 ? d : 0)) - a2 / 3;
        n = 1;
    } else {
        double th = acos(fmax(-1, fmin(1, r / sqrt(-q * q * q))));
        for (i = 0; i < 3; i++)
            z[i] = 2 * sqrt(-q) * cos((th + 2 * M_PI * i) / 3) - a2 / 3;
        n = 3;
    }
    *roots = n;
    double best = gas ? -1 : 1e300;
    for (i = 0; i < n; i++) {
        if (z[i] <= B) continue;
        if (gas ? z[i] > best : z[i] < best) best = z[i];
    }
    return best;
}

static double lnphi(double T, double P, double Z)
{
    double a, dadT, b, A, B;
    pr(T, &a, &dadT, &b);
    A = a * P / (RGAS * RGAS * T * T);
    B = b * P / (RGAS * T);
    return Z - 1 - log(Z - B) - A / (2 * M_SQRT2 * B) * log((Z + (1 + M_SQRT2) * B) / (Z + (1 - M_SQRT2) * B));
}

/* Molar enthalpy at T, P and Z, before the reference offset */
static double hmolar(double T, double P, double Z)
{
    double a, dadT, b, B, hig, hdep;
    pr(T, &a, &dadT, &b);
    B = b * P / (RGAS * T);
    hig = cur->c0 * (T - T0) + cur->c1 / 2 * ((T - 300) * (T - 300) - (T0 - 300) * (T0 - 300));
    hdep = RGAS * T * (Z - 1) + (T * dadT - a) / (2 * M_SQRT2 * b) * log((Z + (1 + M_SQRT2) * B) / (Z + (1 - M_SQRT2) * B));
    return hig + hdep;
}

/* Saturation pressure at T: start from Wilson's estimate and correct by the fugacity ratio */
static double psat(double T)
{
    double a, dadT, b, P;
    int i, n;
    if (T >= cur->Tc) return NAN;
    pr(T, &a, &dadT, &b);
    P = cur->Pc * exp(5.373 * (1 + cur->w) * (1 - cur->Tc / T));
    for (i = 0; i < 500; i++) {
        double zl = zfactor(T, P, 0, &n), zv;
        if (n == 1) {
            /* One phase only: a liquid-like volume means the pressure is too high */
            double v = zl * RGAS * T / P;
            P *= v < 3.95 * b ? 0.9 : 1.1;
            continue;
        }
        zv = zfactor(T, P, 1, &n);
        double f = lnphi(T, P, zl) - lnphi(T, P, zv);
        P *= exp(f);
        if (fabs(f) < 1e-12) break;
    }
    return P;
}

static double hliqsat(double T)
{
    int n;
    double P = psat(T);
    return hmolar(T, P, zfactor(T, P, 0, &n));
}

void SetRNumberPas(const char *name)
{
    unsigned i;
    cur = 0;
    for (i = 0; i < sizeof fluids / sizeof fluids[0]; i++)
        if (name && strcasecmp(name, fluids[i].name) == 0) cur = &fluids[i];
    if (cur) {
        href = 0;
        href = 200.0 * cur->M * 1000 - hliqsat(T0);
    }
}

double PDewTPas(double T)
{
    return cur ? psat(T) : NAN;
}

double HBubTPas(double T, double VGuess)
{
    (void)VGuess;
    return cur ? (hliqsat(T) + href) / cur->M : NAN;
}

double HTPPas(double T, double P, unsigned char xLiqGas, double VGuess)
{
    int n;
    (void)VGuess;
    if (!cur) return NAN;
    return (hmolar(T, P, zfactor(T, P, xLiqGas != 0, &n)) + href) / cur->M;
}

double VTPPas(double T, double P, unsigned char xLiqGas, double VGuess)
{
    int n;
    (void)VGuess;
    if (!cur) return NAN;
    return zfactor(T, P, xLiqGas != 0, &n) * RGAS * T / P / cur->M;
}
