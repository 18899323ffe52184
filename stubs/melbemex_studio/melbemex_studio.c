/*
 * melbemex_studio.c -- STAND-IN for the calculation engine library melbemex_studio.dll.
 *
 * Written from the program's callers only (the VB DllImports in src/ and the call sequences
 * in them); nothing of the real engine was used. It holds only the entry points the program
 * calls, and computes every answer from its inputs and its own plain-text database files.
 *
 * Licence: initialise_melbemex_dll ALWAYS returns -2 ("permit file could not be found");
 * permit_info gives blank fields. There is no key and no way round it. Initialise still
 * records the paths and loads the <prefix>/databases/ .tdb files so every other call works when the
 * program's code calls it directly.
 *
 * Equilibrium model (deliberately simple, NOT real thermodynamics):
 *  - At temperature T each component's amount goes whole into the phase of its own pure
 *    unary (a unary made of that one element only), choosing among the system's unaries of
 *    class Normal whose phase is not Absent: the first (in database order) whose
 *    [Tmin, Tmax] holds T, else the one whose range is nearest to T.
 *  - Phases holding an amount > 0 form the ACTIVE list and are stable.
 *  - Masses come from the ELEMENT molar masses (g/mol; masses are in kg).
 *  - One constant molar heat capacity Cp = 30 J/(mol K) for every component:
 *      H = sum n*Cp*(T - 298.15), S = sum n*Cp*ln(T/298.15), G = H - T*S, Cp_sys = sum n*Cp.
 *  - Temperature class Free (-1): T is found from the set system enthalpy by inverting H.
 *  - A component with no pure unary in any normal phase puts a message in the error queue
 *    and is left out.
 *  - Isopleth: the boundaries are the temperatures, inside the temperature range, where the
 *    stable phase set of the components present on the composition line changes; each is
 *    handed back as one horizontal line across the composition line.
 *
 * Database file (<folder>/<name>.tdb), one record a line, '!' starts a comment:
 *   TITLE <prefix>|<title>
 *   ELEMENT <symbol> <molar mass g/mol>
 *   PHASE <name> <model name> <model number> <has pressure 0|1>
 *   UNARY <name> <phase> <Tmin K> <Tmax K> <element> <count> [<element> <count> ...]
 *
 * Build: gcc -shared -fPIC -O2 -o melbemex_studio.dll melbemex_studio.c -lm
 */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>
#include <math.h>
#include <locale.h>
#include <pthread.h>
#include <dirent.h>
#include <dlfcn.h>
#include <unistd.h>
#include <pwd.h>
#include <sys/types.h>
#include <sys/socket.h>
#include <sys/utsname.h>
#include <ifaddrs.h>
#include <netinet/in.h>
#include <arpa/inet.h>
#include <netpacket/packet.h>

#define EXPORT __attribute__((visibility("default")))

#define NL 40          /* name field size */
#define MAXEL 8        /* elements in one unary */
#define MAXDB 32
#define MAXC 32
#define MAXPH 64
#define MAXUN 1024
#define MAXERR 100
#define MAXLINES 256
#define CP_MOLAR 30.0
#define TREF 298.15
#define PATHL 1024

/* ------------------------------------------------------------------ data */
typedef struct { char sym[NL]; double mm; } Elem;
typedef struct { char name[NL], model[NL]; int modelno, haspres; } DPhase;
typedef struct {
    char name[NL], phase[NL]; double tmin, tmax;
    int nel; char el[MAXEL][NL]; double cnt[MAXEL];
} DUnary;
typedef struct {
    char name[NL * 2], title[200];
    int ne, np, nu, cape, capp, capu;
    Elem *e; DPhase *p; DUnary *u;
} Dbase;

typedef struct { char name[NL]; double mm; int ref; double n; } Comp;
typedef struct { char name[NL], model[NL]; int modelno, haspres, cls, misc; } SPhase;
typedef struct {
    char name[NL], phase[NL], src[NL * 2]; double tmin, tmax;
    int cls, ph, pure, nel; char el[MAXEL][NL]; double cnt[MAXEL];
} SUnary;

static pthread_mutex_t mtx = PTHREAD_RECURSIVE_MUTEX_INITIALIZER_NP;
#define LOCK pthread_mutex_lock(&mtx)
#define UNLOCK pthread_mutex_unlock(&mtx)

static locale_t cloc;                 /* "C" numeric locale for files (Mono may set another) */
static char prefix_dir[PATHL], log_path[PATHL], db_dir[PATHL];
static int dbs_loaded;

static Dbase *dbs[MAXDB]; static int ndb;
static int chosen[MAXDB]; static int nchosen;

/* the system (from a search or an opened MPI file) */
static Comp comps[MAXC + 1]; static int nc;
static SPhase phs[MAXPH + 1]; static int nph;
static SUnary uns[MAXUN + 1]; static int nun;
static char last_key[512];

/* calculation state */
static double T = TREF, P = 101325.0, Hset, resize = -1;
static int comptype = 1, tclass = 1, pclass = 1, stepmode, nsteps = 20;
static double groups[17][MAXC + 1]; static int ngroups, grp_a, grp_b;
static double trange_lo, trange_hi; static int have_trange;
static double stepT[3];

/* results */
static double pamt[MAXPH + 1], pmass[MAXPH + 1], pcamt[MAXPH + 1][MAXC + 1];
static int act[MAXPH + 1], nact;
static double resH, resS, resG, resCp;

/* errors */
static char errs[MAXERR][201]; static int nerr, errpos;

/* gph writing */
static char gph_name[PATHL]; static int gph_started, gph_unit = 1, gph_fixed;
/* gph reading */
static char (*gnames[3])[NL]; static int gcount[3];
static int *gsubph, *gpresent, g_tempfixed, g_unit = 1;

/* isopleth */
static double iso_y[MAXLINES]; static int iso_n, iso_cursor, iso_cur = -1, iso_spit;

/* ------------------------------------------------------------------ helpers */
static void put_str(char *buf, int len, const char *s)
{   /* exactly len bytes: text then spaces, never a NUL */
    int i, n;
    if (!buf || len <= 0) return;
    n = s ? (int)strlen(s) : 0;
    if (n > len) n = len;
    for (i = 0; i < n; i++) buf[i] = s[i];
    for (; i < len; i++) buf[i] = ' ';
}

static void get_str(const char *s, int len, char *out, size_t outsz)
{   /* explicit-length input, trimmed */
    size_t n = 0; int i = 0;
    if (s) for (; i < len && s[i] && n + 1 < outsz; i++) out[n++] = s[i];
    out[n] = 0;
    while (n > 0 && isspace((unsigned char)out[n - 1])) out[--n] = 0;
    i = 0; while (out[i] && isspace((unsigned char)out[i])) i++;
    if (i) memmove(out, out + i, strlen(out + i) + 1);
}

static void copyn(char *d, const char *s, size_t sz) { snprintf(d, sz, "%s", s ? s : ""); }

static void join_path(char *out, size_t sz, const char *dir, const char *name)
{
    size_t n = strlen(dir);
    if (n && (dir[n - 1] == '/' || dir[n - 1] == '\\')) snprintf(out, sz, "%s%s", dir, name);
    else if (n) snprintf(out, sz, "%s/%s", dir, name);
    else snprintf(out, sz, "%s", name);
}

static locale_t cbegin(void)
{
    if (!cloc) cloc = newlocale(LC_ALL_MASK, "C", (locale_t)0);
    return cloc ? uselocale(cloc) : (locale_t)0;
}
static void cend(locale_t old) { if (old) uselocale(old); }

static void push_err(const char *msg)
{
    int i;
    for (i = 0; i < nerr; i++) if (!strcmp(errs[i], msg)) return;   /* no repeats */
    if (nerr < MAXERR) copyn(errs[nerr++], msg, sizeof errs[0]);
}

static void log_line(const char *s)
{
    FILE *f;
    if (!log_path[0]) return;
    f = fopen(log_path, "a");
    if (!f) return;
    fprintf(f, "%s\n", s);
    fclose(f);
}

static int tokenize(char *line, char **tok, int maxt)
{
    int n = 0; char *p = strchr(line, '!');
    if (p) *p = 0;
    for (p = strtok(line, " \t\r\n"); p && n < maxt; p = strtok(NULL, " \t\r\n")) tok[n++] = p;
    return n;
}

static int num_ok(const char *s, double *v)
{
    char *e; *v = strtod(s, &e);
    return e != s && *e == 0 && isfinite(*v);
}

/* ------------------------------------------------------------------ databases */
#define GROW(arr, n, cap) do { if ((n) >= (cap)) { (cap) = (cap) ? 2 * (cap) : 16; \
    (arr) = realloc((arr), (size_t)(cap) * sizeof *(arr)); } } while (0)

static void free_dbs(void)
{
    int i;
    for (i = 0; i < ndb; i++) { free(dbs[i]->e); free(dbs[i]->p); free(dbs[i]->u); free(dbs[i]); }
    ndb = 0; nchosen = 0;
}

static int cmpdbl(const void *a, const void *b)
{ double x = *(const double *)a, y = *(const double *)b; return (x > y) - (x < y); }
static int cmpstr(const void *a, const void *b) { return strcmp(*(char * const *)a, *(char * const *)b); }

static void load_db_file(const char *path, const char *name)
{
    FILE *f = fopen(path, "r"); char line[1024], *tok[64]; int nt, i; double v, v2;
    Dbase *d;
    if (!f || ndb >= MAXDB) { if (f) fclose(f); return; }
    d = calloc(1, sizeof *d);
    copyn(d->name, name, sizeof d->name);
    copyn(d->title, name, sizeof d->title);
    while (fgets(line, sizeof line, f)) {
        char raw[1024]; copyn(raw, line, sizeof raw);
        nt = tokenize(line, tok, 64);
        if (!nt) continue;
        if (!strcasecmp(tok[0], "TITLE")) {
            char *t = strstr(raw, tok[0]) + strlen(tok[0]), *c = strchr(t, '!');
            if (c) *c = 0;
            get_str(t, (int)strlen(t), d->title, sizeof d->title);
        } else if (!strcasecmp(tok[0], "ELEMENT") && nt >= 3 && num_ok(tok[2], &v)) {
            GROW(d->e, d->ne, d->cape);
            copyn(d->e[d->ne].sym, tok[1], NL); d->e[d->ne++].mm = v;
        } else if (!strcasecmp(tok[0], "PHASE") && nt >= 5) {
            GROW(d->p, d->np, d->capp);
            copyn(d->p[d->np].name, tok[1], NL); copyn(d->p[d->np].model, tok[2], NL);
            d->p[d->np].modelno = atoi(tok[3]); d->p[d->np].haspres = atoi(tok[4]) != 0; d->np++;
        } else if (!strcasecmp(tok[0], "UNARY") && nt >= 7 && (nt - 5) % 2 == 0
                   && num_ok(tok[3], &v) && num_ok(tok[4], &v2) && (nt - 5) / 2 <= MAXEL) {
            DUnary *u;
            GROW(d->u, d->nu, d->capu);
            u = &d->u[d->nu]; memset(u, 0, sizeof *u);
            copyn(u->name, tok[1], NL); copyn(u->phase, tok[2], NL); u->tmin = v; u->tmax = v2;
            for (i = 5; i + 1 < nt; i += 2) {
                copyn(u->el[u->nel], tok[i], NL); u->cnt[u->nel++] = atof(tok[i + 1]);
            }
            d->nu++;
        }
    }
    fclose(f);
    dbs[ndb++] = d;
}

static void load_dbs(const char *dir)
{
    DIR *dd; struct dirent *de; char *names[256]; int n = 0, i; locale_t old;
    free_dbs();
    dbs_loaded = 1;
    copyn(db_dir, dir, sizeof db_dir);
    dd = opendir(dir);
    if (!dd) return;
    while ((de = readdir(dd)) && n < 256) {
        size_t l = strlen(de->d_name);
        if (l > 4 && !strcasecmp(de->d_name + l - 4, ".tdb")) names[n++] = strdup(de->d_name);
    }
    closedir(dd);
    qsort(names, (size_t)n, sizeof names[0], cmpstr);
    old = cbegin();
    for (i = 0; i < n; i++) {
        char path[PATHL], nm[NL * 2];
        join_path(path, sizeof path, dir, names[i]);
        copyn(nm, names[i], sizeof nm); nm[strlen(nm) - 4] = 0;
        load_db_file(path, nm);
        free(names[i]);
    }
    cend(old);
}

static void ensure_dbs(void)
{   /* without initialise: the databases folder beside this library */
    Dl_info info; char dir[PATHL], *s;
    if (dbs_loaded) return;
    if (dladdr((void *)ensure_dbs, &info) && info.dli_fname) {
        copyn(dir, info.dli_fname, sizeof dir);
        s = strrchr(dir, '/');
        if (s) *s = 0; else strcpy(dir, ".");
        copyn(prefix_dir, dir, sizeof prefix_dir);
        strncat(dir, "/databases", sizeof dir - strlen(dir) - 1);
        load_dbs(dir);
    } else dbs_loaded = 1;
}

static Elem *find_elem(const char *sym, int *dbidx)
{
    int i, j;
    for (i = 0; i < nchosen; i++) {
        Dbase *d = dbs[chosen[i]];
        for (j = 0; j < d->ne; j++)
            if (!strcasecmp(d->e[j].sym, sym)) { if (dbidx) *dbidx = chosen[i]; return &d->e[j]; }
    }
    return NULL;
}

/* ------------------------------------------------------------------ system helpers */
static int comp_index(const char *sym)
{
    int i;
    for (i = 1; i <= nc; i++) if (!strcasecmp(comps[i].name, sym)) return i;
    return 0;
}
static int phase_index(const char *name)
{
    int i;
    for (i = 1; i <= nph; i++) if (!strcasecmp(phs[i].name, name)) return i;
    return 0;
}
static void link_unaries(void)
{   /* phase number and "pure unary of component" for every unary */
    int i;
    for (i = 1; i <= nun; i++) {
        SUnary *u = &uns[i];
        u->ph = phase_index(u->phase);
        u->pure = (u->nel == 1) ? comp_index(u->el[0]) : 0;
    }
}
static void clear_results(void)
{
    memset(pamt, 0, sizeof pamt); memset(pmass, 0, sizeof pmass); memset(pcamt, 0, sizeof pcamt);
    nact = 0; resH = resS = resG = resCp = 0;
}
static void reset_calc(void)
{
    int i;
    T = TREF; P = 101325.0; Hset = 0; resize = -1; comptype = 1; tclass = 1; pclass = 1;
    stepmode = 0; nsteps = 20; ngroups = grp_a = grp_b = 0; have_trange = 0;
    for (i = 1; i <= nc; i++) comps[i].n = 0;
    iso_n = iso_cursor = 0; iso_cur = -1;
    clear_results();
}
/* k-th substance = k-th unary of the system that is not Ex-System */
static SUnary *substance(int k)
{
    int i, j = 0;
    for (i = 1; i <= nun; i++) if (uns[i].cls != 3 && ++j == k) return &uns[i];
    return NULL;
}
static int num_substances(void)
{
    int i, j = 0;
    for (i = 1; i <= nun; i++) if (uns[i].cls != 3) j++;
    return j;
}

/* ------------------------------------------------------------------ the model */
static int choose_unary(int c, double t)
{
    int i, best = 0; double bd = HUGE_VAL, d;
    for (i = 1; i <= nun; i++) {
        SUnary *u = &uns[i];
        if (u->cls != 1 || u->pure != c || u->ph < 1 || phs[u->ph].cls == 0) continue;
        d = (t < u->tmin) ? u->tmin - t : (t > u->tmax ? t - u->tmax : 0.0);
        if (d < bd) { bd = d; best = i; }
    }
    return best;
}

static void compute(void)
{
    int c, p, u; double ntot = 0; char msg[201];
    clear_results();
    for (c = 1; c <= nc; c++) {
        if (comps[c].n <= 0) continue;
        if (choose_unary(c, T)) ntot += comps[c].n;
        else {
            snprintf(msg, sizeof msg, "Component %s has no unary in any normal phase; its amount is left out.",
                     comps[c].name);
            push_err(msg);
        }
    }
    if (tclass == -1 && ntot > 0) {
        T = TREF + Hset / (CP_MOLAR * ntot);
        if (T < 1.0) {
            T = 1.0;
            push_err("Set enthalpy is below the model's range; temperature held at 1 K.");
        }
    }
    for (c = 1; c <= nc; c++) {
        if (comps[c].n <= 0 || !(u = choose_unary(c, T))) continue;
        p = uns[u].ph;
        pcamt[p][c] += comps[c].n;
        pamt[p] += comps[c].n;
        pmass[p] += comps[c].n * comps[c].mm / 1000.0;
    }
    for (p = 1; p <= nph; p++) if (pamt[p] > 0) act[++nact] = p;
    resCp = CP_MOLAR * ntot;
    resH = resCp * (T - TREF);
    resS = resCp * log(T / TREF);
    resG = resH - T * resS;
}

/* ------------------------------------------------------------------ start-up, version, permit */
EXPORT int initialise_melbemex_dll(int *AppCode, const char *prefpath, int prefpathlen,
                                   const char *logpath, int logpathlen, const char *dbpath, int dbpathlen)
{
    char dir[PATHL], dbp[PATHL];
    (void)AppCode;
    LOCK;
    get_str(prefpath, prefpathlen, prefix_dir, sizeof prefix_dir);
    get_str(logpath, logpathlen, dir, sizeof dir);
    if (!dir[0]) copyn(dir, prefix_dir, sizeof dir);
    join_path(log_path, sizeof log_path, dir, "melbemex.log");
    get_str(dbpath, dbpathlen, dbp, sizeof dbp);
    if (!dbp[0]) join_path(dbp, sizeof dbp, prefix_dir, "databases");
    load_dbs(dbp);
    log_line("MELBEMEX engine stand-in: permit file could not be found (-2); licensed functions disabled.");
    UNLOCK;
    return -2;   /* the licence stays in force: always "permit file not found" */
}

EXPORT void deinitialise_melbemex(void)
{
    LOCK; log_line("MELBEMEX engine stand-in: deinitialised."); UNLOCK;
}

EXPORT void get_item_name_lengths(int *CompNameLen, int *PhaseNameLen, int *SubstanceNameLen)
{
    int c = 24, p = 24, s = 24, i, j, l;
    LOCK;
    for (i = 0; i < ndb; i++) {
        for (j = 0; j < dbs[i]->ne; j++) if ((l = (int)strlen(dbs[i]->e[j].sym)) > c) c = l;
        for (j = 0; j < dbs[i]->np; j++) if ((l = (int)strlen(dbs[i]->p[j].name)) > p) p = l;
        for (j = 0; j < dbs[i]->nu; j++) if ((l = (int)strlen(dbs[i]->u[j].name)) > s) s = l;
    }
    UNLOCK;
    if (CompNameLen) *CompNameLen = c;
    if (PhaseNameLen) *PhaseNameLen = p;
    if (SubstanceNameLen) *SubstanceNameLen = s;
}

EXPORT void sgumen(int *MenuNumber) { (void)MenuNumber; }

EXPORT void mt_version(int *Major, int *Minor, int *Build, int *Revision, char *Version, int VersLen12,
                       char *Copyright, int CopyLen22, char *BuildDate, int BuildDateLen10,
                       char *BuildTime, int BuildTimeLen5, int *BuildType, char *OpSys, int OpSysLen10)
{
    if (Major) *Major = 1;
    if (Minor) *Minor = 0;
    if (Build) *Build = 0;
    if (Revision) *Revision = 0;
    put_str(Version, VersLen12, "1.0.0.0");
    /* the program binds its 60-character "link date" buffer here */
    put_str(Copyright, CopyLen22, "stand-in built " __DATE__ " " __TIME__);
    put_str(BuildDate, BuildDateLen10, "stand-in");
    put_str(BuildTime, BuildTimeLen5, __TIME__);
    if (BuildType) *BuildType = 0;
    put_str(OpSys, OpSysLen10, "Linux");
}

EXPORT void permit_info(char *ProjectOfficer, int ProjectOfficerLength, char *Organisation,
                        int OrganisationLength, char *ExpiryDate, int ExpiryDateLength,
                        char *Contract, int ContractLength)
{   /* no permit: every field blank */
    put_str(ProjectOfficer, ProjectOfficerLength, "");
    put_str(Organisation, OrganisationLength, "");
    put_str(ExpiryDate, ExpiryDateLength, "");
    put_str(Contract, ContractLength, "");
}

EXPORT void get_permit_info(char *ComputerType, int ComputerTypeLength, char *UserID, int UserIDLength,
                            char *ComputerName, int ComputerNameLength)
{
    struct utsname un; char host[256] = ""; const char *user = NULL; struct passwd *pw;
    char lb[256];
    if (uname(&un) == 0) put_str(ComputerType, ComputerTypeLength, un.machine);
    else put_str(ComputerType, ComputerTypeLength, "");
    if (getlogin_r(lb, sizeof lb) == 0) user = lb;
    else if ((pw = getpwuid(geteuid())) != NULL) user = pw->pw_name;
    else user = getenv("USER");
    put_str(UserID, UserIDLength, user ? user : "");
    if (gethostname(host, sizeof host - 1) != 0) host[0] = 0;
    host[sizeof host - 1] = 0;
    put_str(ComputerName, ComputerNameLength, host);
}

EXPORT void get_adapter_info(int *Number, char *AdapterAddress, int AddrLength, char *AdapterDescription,
                             int DescLength, char *AdapterIPAddress, int IPAddrLength)
{
    struct ifaddrs *ifa = NULL, *a; char names[20][64]; int n = 0, i, k;
    char mac[64] = "", ip[INET_ADDRSTRLEN] = "";
    if (!Number) return;
    if (getifaddrs(&ifa) == 0) {
        for (a = ifa; a; a = a->ifa_next) {
            if (!a->ifa_name) continue;
            for (i = 0; i < n && strcmp(names[i], a->ifa_name); i++) ;
            if (i == n && n < 20) copyn(names[n++], a->ifa_name, sizeof names[0]);
        }
    }
    k = *Number;
    if (k == 0) {
        put_str(AdapterAddress, AddrLength, ""); put_str(AdapterDescription, DescLength, "");
        put_str(AdapterIPAddress, IPAddrLength, "");
        *Number = n;                       /* count out only when 0 came in */
    } else if (k >= 1 && k <= n) {
        for (a = ifa; a; a = a->ifa_next) {
            if (!a->ifa_name || strcmp(a->ifa_name, names[k - 1]) || !a->ifa_addr) continue;
            if (a->ifa_addr->sa_family == AF_PACKET && !mac[0]) {
                struct sockaddr_ll *ll = (struct sockaddr_ll *)a->ifa_addr;
                for (i = 0; i < ll->sll_halen && i < 8; i++) sprintf(mac + 2 * i, "%02X", ll->sll_addr[i]);
            } else if (a->ifa_addr->sa_family == AF_INET && !ip[0]) {
                inet_ntop(AF_INET, &((struct sockaddr_in *)a->ifa_addr)->sin_addr, ip, sizeof ip);
            }
        }
        put_str(AdapterAddress, AddrLength, mac);
        put_str(AdapterDescription, DescLength, names[k - 1]);
        put_str(AdapterIPAddress, IPAddrLength, ip);
    } else {
        put_str(AdapterAddress, AddrLength, ""); put_str(AdapterDescription, DescLength, "");
        put_str(AdapterIPAddress, IPAddrLength, "");
    }
    if (ifa) freeifaddrs(ifa);
}

/* ------------------------------------------------------------------ log and errors */
EXPORT void write_to_log_file(const char *Message, int MessageLen)
{
    char *s = malloc((size_t)(MessageLen > 0 ? MessageLen : 0) + 1); int i, n = 0;
    if (!s) return;
    for (i = 0; Message && i < MessageLen && Message[i]; i++) s[n++] = Message[i];
    s[n] = 0;
    LOCK; log_line(s); UNLOCK;
    free(s);
}
EXPORT int log_file(void) { return 10; }
EXPORT void log_file_name(char *Name, int NameLength) { LOCK; put_str(Name, NameLength, log_path); UNLOCK; }

EXPORT int total_errors(void) { int n; LOCK; n = nerr; UNLOCK; return n; }
EXPORT void get_error(char *ErrorMessage, int ErrorMessageLen)
{
    LOCK;
    put_str(ErrorMessage, ErrorMessageLen, errpos < nerr ? errs[errpos] : "");
    if (errpos < nerr) errpos++;
    UNLOCK;
}
EXPORT void init_error(void) { LOCK; nerr = errpos = 0; UNLOCK; }
EXPORT void log_error(int *OutputUnit)
{
    int i; char line[240];
    (void)OutputUnit;
    LOCK;
    for (i = 0; i < nerr; i++) { snprintf(line, sizeof line, "Error: %.200s", errs[i]); log_line(line); }
    UNLOCK;
}

/* ------------------------------------------------------------------ databases and search */
EXPORT int mt_no_available_dbases(void) { int n; LOCK; ensure_dbs(); n = ndb; UNLOCK; return n; }
EXPORT void mt_name_available_dbase(char *DBName, int DBNameLen, int *DBNum)
{
    LOCK; ensure_dbs();
    put_str(DBName, DBNameLen, (DBNum && *DBNum >= 1 && *DBNum <= ndb) ? dbs[*DBNum - 1]->name : "");
    UNLOCK;
}
EXPORT void mt_title_available_dbase(char *DBTitle, int DBTitleLen, int *DBNum)
{
    LOCK; ensure_dbs();
    put_str(DBTitle, DBTitleLen, (DBNum && *DBNum >= 1 && *DBNum <= ndb) ? dbs[*DBNum - 1]->title : "");
    UNLOCK;
}
EXPORT void mt_clear_chosen_dbase_list(void) { LOCK; nchosen = 0; UNLOCK; }
EXPORT void mt_add_chosen_dbase_num(int *DBNum, int *Position, int *ErrFlag)
{
    int d, i, pos, err = 0;
    LOCK; ensure_dbs();
    d = DBNum ? *DBNum : 0;
    pos = Position ? *Position : 0;
    if (d < 1 || d > ndb || nchosen >= MAXDB) err = 1;
    else {
        for (i = 0; i < nchosen; i++) if (chosen[i] == d - 1) break;
        if (i == nchosen) {                       /* not chosen yet */
            if (pos < 1 || pos > nchosen) pos = nchosen + 1;
            for (i = nchosen; i >= pos; i--) chosen[i] = chosen[i - 1];
            chosen[pos - 1] = d - 1; nchosen++;
        }
    }
    UNLOCK;
    if (ErrFlag) *ErrFlag = err;
}

EXPORT void mt_search_for_system(char *SystemName, int SystemNameLen, int *ErrPos, int *ErrFlag)
{
    char name[512], *tok[MAXC + 1], key[512], oldnames[MAXPH + 1][NL];
    int ntok = 0, i, j, k, e = 0, epos = 0, oldmisc[MAXPH + 1], noldph = nph, dbi;
    char *p, *q;
    LOCK; ensure_dbs();
    for (i = 1; i <= nph; i++) { copyn(oldnames[i], phs[i].name, NL); oldmisc[i] = phs[i].misc; }
    nc = nph = nun = 0;
    get_str(SystemName, SystemNameLen, name, sizeof name);
    for (p = name; p; p = q) {                   /* split at commas, trim */
        q = strchr(p, ',');
        if (q) *q++ = 0;
        while (isspace((unsigned char)*p)) p++;
        for (i = (int)strlen(p); i > 0 && isspace((unsigned char)p[i - 1]); i--) p[i - 1] = 0;
        if (*p) { if (ntok >= MAXC) { e = 2; epos = ntok + 1; break; } tok[ntok++] = p; }
    }
    if (!e && ntok == 0) { e = 1; epos = 1; }
    for (k = 0; !e && k < ntok; k++) {
        Elem *el;
        for (j = 0; j < k; j++) if (!strcasecmp(tok[j], tok[k])) break;
        if (j < k) { e = 3; epos = k + 1; break; }
        if (!(el = find_elem(tok[k], NULL))) { e = 1; epos = k + 1; break; }
        nc++;
        copyn(comps[nc].name, el->sym, NL); comps[nc].mm = el->mm; comps[nc].ref = 0; comps[nc].n = 0;
    }
    if (e) nc = 0;
    else {
        for (dbi = 0; dbi < nchosen; dbi++) {
            Dbase *d = dbs[chosen[dbi]];
            for (j = 0; j < d->nu && nun < MAXUN; j++) {
                DUnary *du = &d->u[j]; SUnary *u = &uns[++nun]; int all = 1, dup = 0, c2, j2;
                memset(u, 0, sizeof *u);
                copyn(u->name, du->name, NL); copyn(u->phase, du->phase, NL); copyn(u->src, d->name, sizeof u->src);
                u->tmin = du->tmin; u->tmax = du->tmax; u->nel = du->nel;
                for (k = 0; k < du->nel; k++) {
                    copyn(u->el[k], du->el[k], NL); u->cnt[k] = du->cnt[k];
                    if (!comp_index(du->el[k])) all = 0;
                }
                for (c2 = 0; c2 < dbi && !dup; c2++) {
                    Dbase *d2 = dbs[chosen[c2]];
                    for (j2 = 0; j2 < d2->nu; j2++)
                        if (!strcasecmp(d2->u[j2].name, du->name) && !strcasecmp(d2->u[j2].phase, du->phase)) { dup = 1; break; }
                }
                u->cls = !all ? 3 : (dup ? 0 : 1);
                if (u->cls == 1 && !phase_index(u->phase) && nph < MAXPH) {
                    SPhase *sp = &phs[++nph];
                    copyn(sp->name, du->phase, NL); copyn(sp->model, "UNKNOWN", NL);
                    sp->modelno = 0; sp->haspres = 0; sp->cls = 1; sp->misc = 0;
                    for (k = 0; k < d->np; k++)
                        if (!strcasecmp(d->p[k].name, du->phase)) {
                            copyn(sp->model, d->p[k].model, NL);
                            sp->modelno = d->p[k].modelno; sp->haspres = d->p[k].haspres; break;
                        }
                }
            }
        }
        link_unaries();
        /* the same search again keeps the miscibility-gap counts set meanwhile */
        key[0] = 0;
        for (k = 1; k <= nc; k++) { strncat(key, comps[k].name, 40); strcat(key, ","); }
        for (dbi = 0; dbi < nchosen && strlen(key) < 480; dbi++) {
            snprintf(key + strlen(key), 12, "#%d", chosen[dbi]);
        }
        if (!strcmp(key, last_key))
            for (i = 1; i <= noldph; i++) if ((k = phase_index(oldnames[i])) > 0) phs[k].misc = oldmisc[i];
        copyn(last_key, key, sizeof last_key);
    }
    reset_calc();
    UNLOCK;
    if (ErrPos) *ErrPos = epos;
    if (ErrFlag) *ErrFlag = e;
}

/* ------------------------------------------------------------------ MPI files */
EXPORT void mt_save_mpi_file(const char *DataFile, int DataFileLen, int *ErrFlag)
{
    char path[PATHL]; FILE *f; int i, k, err = 0; locale_t old;
    get_str(DataFile, DataFileLen, path, sizeof path);
    LOCK;
    old = cbegin();
    if (nc < 1 || !(f = fopen(path, "w"))) err = 1;
    else {
        fprintf(f, "! MELBEMEX engine stand-in data file\nMPI 1\n");
        for (i = 1; i <= nc; i++)
            fprintf(f, "COMPONENT %s %.10g %d\n", comps[i].name, comps[i].mm, comps[i].ref);
        for (i = 1; i <= nph; i++)
            fprintf(f, "PHASE %s %s %d %d %d %d\n", phs[i].name, phs[i].model, phs[i].modelno,
                    phs[i].haspres, phs[i].cls ? 1 : 0, phs[i].misc);
        for (i = 1; i <= nun; i++) {
            if (uns[i].cls == 3) continue;
            fprintf(f, "UNARY %s %s %.10g %.10g %s %d", uns[i].name, uns[i].phase, uns[i].tmin,
                    uns[i].tmax, uns[i].src, uns[i].cls);
            for (k = 0; k < uns[i].nel; k++) fprintf(f, " %s %.10g", uns[i].el[k], uns[i].cnt[k]);
            fprintf(f, "\n");
        }
        if (fclose(f) != 0) err = 1;
    }
    cend(old);
    UNLOCK;
    if (ErrFlag) *ErrFlag = err;
}

EXPORT void open_mpi_file(const char *mpiName, int mpiNameLen, const char *mprName, int mprNameLen, int *ErrFlag)
{
    static Comp tc[MAXC + 1]; static SPhase tp[MAXPH + 1]; static SUnary tu[MAXUN + 1];
    char path[PATHL], mpr[PATHL], line[1024], raw[1024], *tok[64], msg[201];
    int tnc = 0, tnp = 0, tnu = 0, nt, lineno = 0, err = 0, k; double v, v2;
    FILE *f; locale_t old;
    get_str(mpiName, mpiNameLen, path, sizeof path);
    get_str(mprName, mprNameLen, mpr, sizeof mpr);
    LOCK;
    old = cbegin();
    if (!(f = fopen(path, "r"))) {
        err = 1;
        snprintf(msg, sizeof msg, "MPI file %.150s cannot be read.", path); push_err(msg);
    }
    while (!err && fgets(line, sizeof line, f)) {
        lineno++;
        copyn(raw, line, sizeof raw); raw[strcspn(raw, "\r\n")] = 0;
        nt = tokenize(line, tok, 64);
        if (!nt) continue;
        if (!strcasecmp(tok[0], "MPI") && nt == 2) continue;
        if (!strcasecmp(tok[0], "COMPONENT") && nt == 4 && num_ok(tok[2], &v) && tnc < MAXC) {
            tnc++; copyn(tc[tnc].name, tok[1], NL); tc[tnc].mm = v; tc[tnc].ref = atoi(tok[3]); tc[tnc].n = 0;
        } else if (!strcasecmp(tok[0], "PHASE") && nt == 7 && tnp < MAXPH) {
            tnp++; copyn(tp[tnp].name, tok[1], NL); copyn(tp[tnp].model, tok[2], NL);
            tp[tnp].modelno = atoi(tok[3]); tp[tnp].haspres = atoi(tok[4]) != 0;
            tp[tnp].cls = atoi(tok[5]) != 0; tp[tnp].misc = atoi(tok[6]);
        } else if (!strcasecmp(tok[0], "UNARY") && nt >= 9 && (nt - 7) % 2 == 0 && (nt - 7) / 2 <= MAXEL
                   && num_ok(tok[3], &v) && num_ok(tok[4], &v2) && tnu < MAXUN) {
            SUnary *u = &tu[++tnu];
            memset(u, 0, sizeof *u);
            copyn(u->name, tok[1], NL); copyn(u->phase, tok[2], NL); u->tmin = v; u->tmax = v2;
            copyn(u->src, tok[5], sizeof u->src); u->cls = atoi(tok[6]);
            for (k = 7; k + 1 < nt; k += 2) { copyn(u->el[u->nel], tok[k], NL); u->cnt[u->nel++] = atof(tok[k + 1]); }
        } else {
            err = 2;
            snprintf(msg, sizeof msg, "MPI file %.90s: line %d is malformed: %.60s", path, lineno, raw);
            push_err(msg);
        }
    }
    if (f) fclose(f);
    if (!err && tnc < 1) {
        err = 2;
        snprintf(msg, sizeof msg, "MPI file %.150s holds no components.", path); push_err(msg);
    }
    if (!err) {
        nc = tnc; nph = tnp; nun = tnu;
        memcpy(comps, tc, sizeof comps); memcpy(phs, tp, sizeof phs); memcpy(uns, tu, sizeof uns);
        link_unaries();
        reset_calc();
        if (mpr[0]) {                                   /* the results file */
            FILE *r = fopen(mpr, "w");
            if (r) {
                fprintf(r, "! MELBEMEX engine stand-in results file\nMPI %s\nCOMPONENTS %d\nPHASES %d\n", path, nc, nph);
                fclose(r);
            } else {
                err = 1;
                snprintf(msg, sizeof msg, "Results file %.150s cannot be created.", mpr); push_err(msg);
            }
        }
    }
    cend(old);
    UNLOCK;
    if (ErrFlag) *ErrFlag = err;
}

EXPORT void close_results_file(void) { /* the .mpr file is written and closed at open_mpi_file */ }

/* ------------------------------------------------------------------ components, phases, substances, unaries */
#define IDX(p, n) ((p) && *(p) >= 1 && *(p) <= (n))

EXPORT int num_components(void) { int n; LOCK; n = nc; UNLOCK; return n; }
EXPORT void component_name(char *CompName, int CompNameLen, int *CompNum)
{ LOCK; put_str(CompName, CompNameLen, IDX(CompNum, nc) ? comps[*CompNum].name : ""); UNLOCK; }
EXPORT double component_amount(int *CompNum)
{ double v; LOCK; v = IDX(CompNum, nc) ? comps[*CompNum].n : 0; UNLOCK; return v; }
EXPORT double component_mass(int *CompNum)
{ double v; LOCK; v = IDX(CompNum, nc) ? comps[*CompNum].n * comps[*CompNum].mm / 1000.0 : 0; UNLOCK; return v; }
EXPORT int component_reference(int *CompNum)
{ int v; LOCK; v = IDX(CompNum, nc) ? comps[*CompNum].ref : 0; UNLOCK; return v; }
EXPORT void set_component_reference(int *CompNum, int *Reference)
{ LOCK; if (IDX(CompNum, nc) && Reference) comps[*CompNum].ref = *Reference; UNLOCK; }
EXPORT void set_component_amount(int *CompNum, double *Amount)
{ LOCK; if (IDX(CompNum, nc) && Amount) comps[*CompNum].n = *Amount > 0 ? *Amount : 0; UNLOCK; }
EXPORT void set_component_mass(int *CompNum, double *Mass)
{
    LOCK;
    if (IDX(CompNum, nc) && Mass && comps[*CompNum].mm > 0)
        comps[*CompNum].n = *Mass > 0 ? *Mass * 1000.0 / comps[*CompNum].mm : 0;
    UNLOCK;
}

EXPORT int num_phases(int *List)
{ int n; LOCK; n = (List && *List == 2) ? nact : nph; UNLOCK; return n; }
EXPORT int phase_class(int *PhaseNum) { int v; LOCK; v = IDX(PhaseNum, nph) ? phs[*PhaseNum].cls : 3; UNLOCK; return v; }
EXPORT int phase_misc(int *PhaseNum) { int v; LOCK; v = IDX(PhaseNum, nph) ? phs[*PhaseNum].misc : 0; UNLOCK; return v; }
EXPORT int phase_stable(int *PhaseNum)
{ int v; LOCK; v = IDX(PhaseNum, nact) && pamt[act[*PhaseNum]] > 0; UNLOCK; return v; }
EXPORT void phase_name(char *PhaseName, int PhaseNameLen, int *PhaseNum, int *List)
{
    LOCK;
    if (List && *List == 2) put_str(PhaseName, PhaseNameLen, IDX(PhaseNum, nact) ? phs[act[*PhaseNum]].name : "");
    else put_str(PhaseName, PhaseNameLen, IDX(PhaseNum, nph) ? phs[*PhaseNum].name : "");
    UNLOCK;
}
EXPORT int phase_model(int *PhaseNum, int *ModelNumber, char *ModelName, int ModelNameLen)
{
    LOCK;
    if (IDX(PhaseNum, nph)) {
        if (ModelNumber) *ModelNumber = phs[*PhaseNum].modelno;
        put_str(ModelName, ModelNameLen, phs[*PhaseNum].model);
    } else {
        if (ModelNumber) *ModelNumber = 0;
        put_str(ModelName, ModelNameLen, "");
    }
    UNLOCK;
    return 0;
}
EXPORT int phase_has_pressure(int *PhaseNum)
{ int v; LOCK; v = IDX(PhaseNum, nph) ? phs[*PhaseNum].haspres : 0; UNLOCK; return v; }
EXPORT void set_phase_class(int *PhaseNum, int *Status)
{ LOCK; if (IDX(PhaseNum, nph) && Status) phs[*PhaseNum].cls = *Status; UNLOCK; }
EXPORT void set_phase_misc(int *PhaseNum, int *MiscGaps)
{ LOCK; if (IDX(PhaseNum, nph) && MiscGaps) phs[*PhaseNum].misc = *MiscGaps; UNLOCK; }

EXPORT int num_species(int *PhaseNum, int *List)
{
    int n = 0, i, ph;
    LOCK;
    ph = PhaseNum ? *PhaseNum : 0;
    if (ph > 0 && List && *List == 2) ph = (ph <= nact) ? act[ph] : -1;
    if (ph == 0) n = num_substances();
    else for (i = 1; i <= nun; i++) if (uns[i].cls != 3 && uns[i].ph == ph) n++;
    UNLOCK;
    return n;
}
EXPORT int species_class(int *SubstanceNum)
{ SUnary *u; int v; LOCK; u = SubstanceNum ? substance(*SubstanceNum) : NULL; v = u ? u->cls : 3; UNLOCK; return v; }
EXPORT void species_name(char *SubstanceName, int SubstanceNameLen, int *SubstanceNum, int *List)
{
    SUnary *u; (void)List;
    LOCK; u = SubstanceNum ? substance(*SubstanceNum) : NULL;
    put_str(SubstanceName, SubstanceNameLen, u ? u->name : ""); UNLOCK;
}
EXPORT void set_species_class(int *SubstanceNum, int *Status)
{ SUnary *u; LOCK; u = SubstanceNum ? substance(*SubstanceNum) : NULL; if (u && Status) u->cls = *Status; UNLOCK; }

EXPORT int num_unaries(int *PhaseNum)
{
    int n = 0, i, ph;
    LOCK;
    ph = PhaseNum ? *PhaseNum : 0;
    if (ph == 0 || ph == -99) n = nun;
    else for (i = 1; i <= nun; i++) if (uns[i].cls != 3 && uns[i].ph == ph) n++;
    UNLOCK;
    return n;
}
EXPORT void unary_name(char *UnaryName, int NameLen, int *UnaryNum)
{ LOCK; put_str(UnaryName, NameLen, IDX(UnaryNum, nun) ? uns[*UnaryNum].name : ""); UNLOCK; }
EXPORT int unary_class(int *UnaryNum) { int v; LOCK; v = IDX(UnaryNum, nun) ? uns[*UnaryNum].cls : 100; UNLOCK; return v; }
EXPORT void get_unary_source(int *UnaryNum, char *UnaryName, int NameLen)
{ LOCK; put_str(UnaryName, NameLen, IDX(UnaryNum, nun) ? uns[*UnaryNum].src : ""); UNLOCK; }
EXPORT double unary_tmin(int *UnaryNum) { double v; LOCK; v = IDX(UnaryNum, nun) ? uns[*UnaryNum].tmin : 0; UNLOCK; return v; }
EXPORT double unary_tmax(int *UnaryNum) { double v; LOCK; v = IDX(UnaryNum, nun) ? uns[*UnaryNum].tmax : 0; UNLOCK; return v; }
EXPORT int unary_phase_num(int *UnaryNum)
{   /* always a valid index into the phase list: 1..nph (0 only when there are no phases) */
    int v = 0;
    LOCK;
    if (IDX(UnaryNum, nun) && uns[*UnaryNum].ph > 0) v = uns[*UnaryNum].ph;
    else if (nph > 0) v = 1;
    UNLOCK;
    return v;
}

/* ------------------------------------------------------------------ conditions */
EXPORT void set_temperature(double *Temperature) { LOCK; if (Temperature && *Temperature > 0) T = *Temperature; UNLOCK; }
EXPORT void set_pressure(double *Pressure) { LOCK; if (Pressure) P = *Pressure; UNLOCK; }
EXPORT void set_volume_of_gas(double *GasVolume) { (void)GasVolume; /* no volumes in this model */ }
EXPORT void set_system_volume(double *SystemVolume) { (void)SystemVolume; }
EXPORT void set_system_enthalpy(double *SystemEnthalpy) { LOCK; if (SystemEnthalpy) Hset = *SystemEnthalpy; UNLOCK; }
EXPORT void set_temperature_class(int *TemperatureClass) { LOCK; if (TemperatureClass) tclass = *TemperatureClass; UNLOCK; }
EXPORT void set_pressure_class(int *PressureClass) { LOCK; if (PressureClass) pclass = *PressureClass; UNLOCK; }
EXPORT void set_comp_type(int *type) { LOCK; if (type) comptype = *type; UNLOCK; }
EXPORT void set_system_resize(double *SystemResize) { LOCK; if (SystemResize) resize = *SystemResize; UNLOCK; }
EXPORT void set_init_point_option(int *InitPoint) { (void)InitPoint; }
EXPORT void set_stages_required(int *StagesRequired) { (void)StagesRequired; }
EXPORT void set_refine_nodes(int *RefineNodes) { (void)RefineNodes; }
EXPORT void set_print_level(int *PrintLevel) { (void)PrintLevel; }
EXPORT void mt_set_module(int *MODULE_NUM) { (void)MODULE_NUM; }
EXPORT void initialise_multiphase(void) { }

EXPORT void create_composition_group(const char *GroupName, int GroupNameLen, int *GroupNum)
{
    (void)GroupName; (void)GroupNameLen;
    LOCK;
    if (ngroups >= 16) ngroups = 0;
    ngroups++;
    memset(groups[ngroups], 0, sizeof groups[0]);
    if (GroupNum) *GroupNum = ngroups;
    UNLOCK;
}
EXPORT void set_group_composition(int *GroupNum, int *CompNum, double *Composition)
{ LOCK; if (IDX(GroupNum, ngroups) && IDX(CompNum, nc) && Composition) groups[*GroupNum][*CompNum] = *Composition; UNLOCK; }
EXPORT void range_composition(int *Group1, int *Group2, double *Accuracy)
{ (void)Accuracy; LOCK; grp_a = Group1 ? *Group1 : 0; grp_b = Group2 ? *Group2 : 0; UNLOCK; }
EXPORT void set_number_of_group_steps(int *NumSteps)
{ LOCK; if (NumSteps && *NumSteps > 0) nsteps = *NumSteps; stepmode = 2; UNLOCK; }
EXPORT void set_temperature_range(double *StartTemp, double *EndTemp, double *Tol)
{
    (void)Tol;
    LOCK;
    if (StartTemp && EndTemp) { trange_lo = *StartTemp; trange_hi = *EndTemp; have_trange = 1; }
    UNLOCK;
}
EXPORT void step_temperature(double *TEMP_MIN, double *TEMP_MAX, double *TEMP_STEP)
{
    LOCK;
    if (TEMP_MIN) stepT[0] = *TEMP_MIN;
    if (TEMP_MAX) stepT[1] = *TEMP_MAX;
    if (TEMP_STEP) stepT[2] = *TEMP_STEP;
    stepmode = 1;
    UNLOCK;
}

EXPORT void compute_equilibrium(void) { locale_t o; LOCK; o = cbegin(); compute(); cend(o); UNLOCK; }

/* ------------------------------------------------------------------ stepped results (.gph) */
EXPORT void set_gph_file_root(const char *FileRoot, int FileRootLen)
{
    char root[PATHL], cwd[PATHL], *dot, *sl, *bs;
    get_str(FileRoot, FileRootLen, root, sizeof root);
    LOCK;
    if (!root[0]) copyn(root, "untitled.mpi", sizeof root);
    if (root[0] != '/' && !(isalpha((unsigned char)root[0]) && root[1] == ':') && getcwd(cwd, sizeof cwd)) {
        char full[PATHL]; join_path(full, sizeof full, cwd, root); copyn(root, full, sizeof root);
    }
    sl = strrchr(root, '/'); bs = strrchr(root, '\\');
    if (bs > sl) sl = bs;
    dot = strrchr(root, '.');
    if (dot && (!sl || dot > sl)) *dot = 0;
    snprintf(gph_name, sizeof gph_name, "%.1000s.gph", root);
    gph_started = 0;
    UNLOCK;
}
EXPORT void set_gph_units(int *Prop, int *Unit)
{ LOCK; if (Prop && Unit && *Prop == 2 && *Unit >= 1 && *Unit <= 4) gph_unit = *Unit; UNLOCK; }
EXPORT void mt_get_gph_file_name(char *GPH_Filename, int Len) { LOCK; put_str(GPH_Filename, Len, gph_name); UNLOCK; }

EXPORT void store_plot(int *CalculationNumber)
{
    int k = CalculationNumber ? *CalculationNumber : 0, i, p, c; FILE *f; locale_t old;
    if (k < 1) return;                 /* -1 ends a cancelled run: the file is already complete */
    LOCK;
    old = cbegin();
    if (!gph_name[0]) {
        char cwd[PATHL] = ".";
        if (!getcwd(cwd, sizeof cwd)) strcpy(cwd, ".");
        join_path(gph_name, sizeof gph_name, cwd, "untitled.gph");
    }
    if (k == 1 || !gph_started) {
        gph_fixed = (stepmode == 2 && tclass != -1);
        if ((f = fopen(gph_name, "w")) != NULL) {
            fprintf(f, "GPH 1\nTEMPUNIT %d\nTEMPFIXED %d\n", gph_unit, gph_fixed);
            for (c = 1; c <= nc; c++) fprintf(f, "COMPONENT %s\n", comps[c].name);
            for (p = 1; p <= nph; p++) fprintf(f, "PHASE %s\n", phs[p].name);
            for (i = 1; i <= nun; i++)
                if (uns[i].cls != 3) fprintf(f, "SUBSTANCE %d %s\n", uns[i].ph, uns[i].name);
            fclose(f);
            gph_started = 1;
        }
    }
    if (gph_started && (f = fopen(gph_name, "a")) != NULL) {
        fprintf(f, "ROW %d %.10g %.10g", k, T, P);
        for (p = 1; p <= nph; p++) fprintf(f, " %.10g %.10g", pamt[p], pmass[p]);
        for (p = 1; p <= nph; p++)
            for (c = 1; c <= nc; c++)
                fprintf(f, " %.10g %.10g", pcamt[p][c], pcamt[p][c] * comps[c].mm / 1000.0);
        fprintf(f, " %.10g %.10g %.10g %.10g\n", resH, resS, resG, resCp);
        fclose(f);
    }
    cend(old);
    UNLOCK;
}

static void gph_clear(void)
{
    int i;
    for (i = 0; i < 3; i++) { free(gnames[i]); gnames[i] = NULL; gcount[i] = 0; }
    free(gsubph); free(gpresent); gsubph = gpresent = NULL;
    g_tempfixed = 0; g_unit = 1;
}

static int gph_add(int list, const char *name)
{
    void *n = realloc(gnames[list], (size_t)(gcount[list] + 1) * sizeof *gnames[list]);
    if (!n) return 0;
    gnames[list] = n;
    copyn(gnames[list][gcount[list]++], name, NL);
    return 1;
}

EXPORT int gph_load_file(const char *FileName, int FileNameLen)
{
    char path[PATHL], *line, **tok; FILE *f; int nt, err = 0, seen = 0, rows = 0, i, need; double v;
    locale_t old; size_t cap = 1 << 16;
    get_str(FileName, FileNameLen, path, sizeof path);
    LOCK;
    gph_clear();
    old = cbegin();
    if (!(f = fopen(path, "r"))) { cend(old); UNLOCK; return 1; }
    line = malloc(cap); tok = malloc(sizeof(char *) * 20000);
    while (!err && line && tok && fgets(line, (int)cap, f)) {
        while (!strchr(line, '\n') && strlen(line) == cap - 1) {      /* long ROW lines */
            char *nl = realloc(line, cap * 2);
            if (!nl) { err = 2; break; }
            line = nl;
            if (!fgets(line + cap - 1, (int)(cap + 1), f)) { cap *= 2; break; }
            cap *= 2;
        }
        nt = tokenize(line, tok, 20000);
        if (!nt) continue;
        if (!seen) { if (strcmp(tok[0], "GPH") || nt < 2) err = 2; seen = 1; continue; }
        if (!strcmp(tok[0], "TEMPUNIT") && nt == 2) g_unit = atoi(tok[1]);
        else if (!strcmp(tok[0], "TEMPFIXED") && nt == 2) g_tempfixed = atoi(tok[1]) != 0;
        else if (!strcmp(tok[0], "COMPONENT") && nt == 2 && !rows) gph_add(0, tok[1]);
        else if (!strcmp(tok[0], "PHASE") && nt == 2 && !rows) gph_add(1, tok[1]);
        else if (!strcmp(tok[0], "SUBSTANCE") && nt == 3 && !rows) {
            int *n = realloc(gsubph, (size_t)(gcount[2] + 1) * sizeof(int));
            if (!n) { err = 2; break; }
            gsubph = n; gsubph[gcount[2]] = atoi(tok[1]); gph_add(2, tok[2]);
        } else if (!strcmp(tok[0], "ROW")) {
            int np = gcount[1], ncc = gcount[0];
            need = 4 + 2 * np + 2 * np * ncc + 4;   /* ROW k T P, pairs, H S G Cp */
            if (nt != need) { err = 2; break; }
            for (i = 1; i < nt; i++) if (!num_ok(tok[i], &v)) { err = 2; break; }
            if (!rows) gpresent = calloc((size_t)np + 1, sizeof(int));
            for (i = 0; gpresent && i < np; i++) if (atof(tok[4 + 2 * i]) > 0) gpresent[i + 1] = 1;
            rows++;
        } else err = 2;
    }
    fclose(f); free(line); free(tok);
    if (!err && !seen) err = 2;
    if (!err && (gcount[0] < 1 || gcount[1] < 1 || gcount[2] < 1)) err = 3;
    if (!err && !gpresent) gpresent = calloc((size_t)gcount[1] + 1, sizeof(int));
    if (err) gph_clear();
    cend(old);
    UNLOCK;
    return err;
}
EXPORT void gph_num_items(int *NumComps, int *NumPhases, int *NumSubstances)
{
    LOCK;
    if (NumComps) *NumComps = gcount[0];
    if (NumPhases) *NumPhases = gcount[1];
    if (NumSubstances) *NumSubstances = gcount[2];
    UNLOCK;
}
EXPORT void gph_item_name(int *List, int *Item, char *Name, int NameLen)
{
    int l = List ? *List - 1 : -1;
    LOCK;
    put_str(Name, NameLen, (l >= 0 && l < 3 && IDX(Item, gcount[l])) ? gnames[l][*Item - 1] : "");
    UNLOCK;
}
EXPORT void get_gph_info(int *IsTempFixed, int *IsIdealGasPressureFixed, int *HasViscosity, int *HasSystemVolume,
                         int *HasPhActivity, int *NumUserVariables, int *TempUnit)
{
    LOCK;
    if (IsTempFixed) *IsTempFixed = g_tempfixed;
    if (IsIdealGasPressureFixed) *IsIdealGasPressureFixed = 0;
    if (HasViscosity) *HasViscosity = 0;
    if (HasSystemVolume) *HasSystemVolume = 0;
    if (HasPhActivity) *HasPhActivity = 0;
    if (NumUserVariables) *NumUserVariables = 0;
    if (TempUnit) *TempUnit = g_unit;
    UNLOCK;
}
EXPORT void get_gph_phase_info(int *PhaseNum, int *Present, int *HasVolume)
{
    LOCK;
    if (Present) *Present = (IDX(PhaseNum, gcount[1]) && gpresent) ? gpresent[*PhaseNum] : 0;
    if (HasVolume) *HasVolume = 0;
    UNLOCK;
}
static int gph_sub_phase(int *s)
{
    int p;
    if (!IDX(s, gcount[2]) || !gsubph) return 0;
    p = gsubph[*s - 1];
    return (p >= 0 && p <= gcount[1]) ? p : 0;
}
EXPORT int gph_phase_num_from_species(int *SubstanceNum) { int v; LOCK; v = gph_sub_phase(SubstanceNum); UNLOCK; return v; }
EXPORT int gph_species_stable(int *SubstanceNum)
{ int v, p; LOCK; p = gph_sub_phase(SubstanceNum); v = (p > 0 && gpresent) ? gpresent[p] : 0; UNLOCK; return v; }

/* ------------------------------------------------------------------ isopleth */
/* the phase set of the components in 'present' at t, as a bit set of phase numbers */
static void phase_set(const int *present, double t, unsigned char *set)
{
    int c, u;
    memset(set, 0, MAXPH + 1);
    for (c = 1; c <= nc; c++) if (present[c] && (u = choose_unary(c, t)) > 0) set[uns[u].ph] = 1;
}

static void iso_compute(void)
{
    double a[MAXC + 1], b[MAXC + 1], lo = trange_lo, hi = trange_hi, cand[4 * MAXUN + 8];
    int present[MAXC + 1], c, i, j, n = 0, any = 0;
    unsigned char s1[MAXPH + 1], s2[MAXPH + 1];
    iso_n = iso_cursor = 0; iso_cur = -1; iso_spit = 0;
    if (!have_trange || hi == lo) return;
    for (c = 1; c <= nc; c++) {         /* the composition line a -> b */
        a[c] = (grp_a >= 1 && grp_a <= ngroups) ? groups[grp_a][c] : comps[c].n;
        b[c] = (grp_b >= 1 && grp_b <= ngroups) ? groups[grp_b][c] : comps[c].n;
        /* present somewhere on the line (amount > 0); a linear mix of non-negative ends is
           then present on the whole open line 0 < x < 1, so every boundary spans x = 0..1 */
        present[c] = (a[c] > 0 || b[c] > 0);
        any |= present[c];
    }
    if (!any) return;
    if (lo > hi) { double t = lo; lo = hi; hi = t; }
    /* where a component's choice of unary can change: range ends and midpoints of gaps */
    for (i = 1; i <= nun && n < 4 * MAXUN; i++) {
        if (uns[i].cls != 1 || !uns[i].pure || !present[uns[i].pure]) continue;
        cand[n++] = uns[i].tmin; cand[n++] = uns[i].tmax;
        for (j = 1; j <= nun && n < 4 * MAXUN; j++)
            if (uns[j].cls == 1 && uns[j].pure == uns[i].pure && uns[j].tmin > uns[i].tmax)
                cand[n++] = 0.5 * (uns[i].tmax + uns[j].tmin);
    }
    qsort(cand, (size_t)n, sizeof cand[0], cmpdbl);
    for (i = 0; i < n && iso_n < MAXLINES; i++) {
        double t = cand[i], d = 1e-6 * (fabs(t) > 1 ? fabs(t) : 1);
        if (t <= lo || t >= hi || (i > 0 && cand[i - 1] == t)) continue;
        phase_set(present, t - d, s1);
        phase_set(present, t + d, s2);
        if (memcmp(s1, s2, sizeof s1)) iso_y[iso_n++] = (t - trange_lo) / (trange_hi - trange_lo);
    }
}

EXPORT void newisosetup_x_t(void) { LOCK; iso_compute(); UNLOCK; }
EXPORT void newisosetup(int *IFail) { if (IFail) *IFail = 0; }
EXPORT void newisoedges(int *NumEdges, int *IFail)
{   /* number of zero-fraction lines: one per component, at least 1 */
    LOCK;
    if (NumEdges) *NumEdges = nc > 1 ? nc : 1;
    if (IFail) *IFail = 0;
    UNLOCK;
}
/* A first point starts the next boundary line not yet given (exit 1), or there is none (4). */
EXPORT void newisofirstpoint(int *LineNumber, int *SubLineNumber, int *EntryCode, int *ExitCode,
                             float *CompositionValue, float *TemperatureValue, int *ZeroPhaseNumber)
{
    (void)LineNumber; (void)SubLineNumber; (void)EntryCode;
    LOCK;
    if (iso_cursor < iso_n) {
        iso_cur = iso_cursor++; iso_spit = 0;
        if (ExitCode) *ExitCode = 1;
        if (CompositionValue) *CompositionValue = 0.0f;
        if (TemperatureValue) *TemperatureValue = (float)iso_y[iso_cur];
    } else {
        iso_cur = -1;
        if (ExitCode) *ExitCode = 4;
    }
    if (ZeroPhaseNumber) *ZeroPhaseNumber = 0;
    UNLOCK;
}
/* The line is followed in one step to its end: exit code 2 (6 = out of bounds if no line). */
EXPORT void newisonextpoint(int *LineNumber, int *SubLineNumber, int *EntryCode, int *ExitCode,
                            float *CompositionValue, float *TemperatureValue, int *ErrCode)
{
    (void)LineNumber; (void)SubLineNumber; (void)EntryCode;
    LOCK;
    if (iso_cur >= 0) {
        if (ExitCode) *ExitCode = 2;
        if (CompositionValue) *CompositionValue = 1.0f;
        if (TemperatureValue) *TemperatureValue = (float)iso_y[iso_cur];
    } else if (ExitCode) *ExitCode = 6;
    if (ErrCode) *ErrCode = 0;
    UNLOCK;
}
EXPORT void newisoextrappoints(int *EntryExtra, int *ExitExtra, float *CompVal, float *TempVal)
{   /* no sticks to extrapolate: done at once */
    (void)EntryExtra; (void)CompVal; (void)TempVal;
    if (ExitExtra) *ExitExtra = 3;
}
/* Hands out the current line's points, x = 0, 1/N, ..., 1 at its temperature fraction. */
EXPORT void newisospitout(int *ExitCode4, int *FirstSpit, float *CompVal, float *TempVal, int *MoreSpit,
                          int *NewSpitSet, int *LineNumber, int *ActivePhaseNumber, int *CurveNumber)
{
    int n;
    (void)ExitCode4; (void)FirstSpit; (void)NewSpitSet;
    LOCK;
    n = nsteps > 0 ? nsteps : 20;
    if (iso_cur >= 0 && iso_spit <= n) {
        if (CompVal) *CompVal = (float)((double)iso_spit / n);
        if (TempVal) *TempVal = (float)iso_y[iso_cur];
        if (MoreSpit) *MoreSpit = 1;
        if (LineNumber) *LineNumber = iso_cur + 1;
        iso_spit++;
    } else {
        if (MoreSpit) *MoreSpit = 0;
        iso_cur = -1;
    }
    if (ActivePhaseNumber) *ActivePhaseNumber = 0;
    if (CurveNumber) *CurveNumber = 0;
    UNLOCK;
}
/* Seed mode: 2 while boundary lines remain to be given, else 1 (the run ends). */
EXPORT void newnewisopart6(int *EntryCode, int *ExitCode, int *LineNumber, int *SubLineNumber)
{
    (void)EntryCode; (void)LineNumber; (void)SubLineNumber;
    LOCK;
    if (ExitCode) *ExitCode = (iso_cursor < iso_n) ? 2 : 1;
    UNLOCK;
}
EXPORT void newisosticks2(int *EntryStick, int *ExitStick) { (void)EntryStick; if (ExitStick) *ExitStick = 0; }
EXPORT void newisosticks3(int *EntryStick, int *ExitStick) { (void)EntryStick; if (ExitStick) *ExitStick = 0; }
EXPORT void newisospitoutsticks2(int *NewSpitSet, float *CompVal, float *TempVal, int *MoreSpit, int *LineNumber,
                                 int *ActivePhaseNumber, int *CurveNumber)
{
    (void)NewSpitSet; (void)CompVal; (void)TempVal; (void)LineNumber; (void)ActivePhaseNumber; (void)CurveNumber;
    if (MoreSpit) *MoreSpit = 0;
}
EXPORT void givejpoint(int *JPoint) { if (JPoint) *JPoint = 0; }
EXPORT void newisorestartpoint(int *ExitRestart, float *CompVal, float *TempVal)
{
    (void)CompVal; (void)TempVal;
    if (ExitRestart) *ExitRestart = 4;
}
