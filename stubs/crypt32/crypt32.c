/* Stand-in for Windows' CryptoAPI DLLs (coredll.dll, crypt32.dll) under Mono on Linux, on OpenSSL's
 * libcrypto. It holds only the functions that 003's CertAPI declares, mapped to this library by the
 * <dllmap> in FiskalizacijaDEVcf.dll.config. The current user's system stores are Mono's own
 * ($XDG_CONFIG_HOME/.mono/certs/<name>, ~/.config when unset; DER *.cer files), so .NET's X509Store
 * sees the same certificates; their private keys are kept as PEM files named by the certificate's
 * SHA-1 thumbprint in .mono/crypt32-keys/<name> beside it. A certificate context is this library's
 * own, or the Handle of a Mono (btls) X509Certificate2 for CryptAcquireCertificatePrivateKey. */
#define _GNU_SOURCE
#include <dirent.h>
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <unistd.h>
#include <openssl/evp.h>
#include <openssl/pem.h>
#include <openssl/pkcs12.h>
#include <openssl/provider.h>
#include <openssl/rsa.h>
#include <openssl/x509.h>

#define CERT_STORE_PROV_SYSTEM 10
#define CERT_STORE_READONLY_FLAG 0x8000
#define CERT_STORE_OPEN_EXISTING_FLAG 0x4000
#define CERT_FIND_SUBJECT_STR 0x80007
#define CRYPT_ACQUIRE_COMPARE_KEY_FLAG 4
#define AT_KEYEXCHANGE 1
#define CALG_SHA1 0x8004
#define ERROR_MORE_DATA 234

typedef struct { uint32_t cb; unsigned char *pb; } blob; /* CRYPT_DATA_BLOB */
/* A store: Mono's folder (dir set) or the memory store of an imported PFX (keys in k). */
typedef struct { char *dir, *keydir; int n, refs, ro; X509 **x; EVP_PKEY **k; char **file; } store;
/* A certificate context: CERT_CONTEXT's fields first, then this library's own. */
typedef struct ctx { uint32_t enc; unsigned char *der; uint32_t len; void *info; store *st;
                     int i; X509 *x; EVP_PKEY *k; struct ctx *next; } ctx;
typedef struct { EVP_PKEY *k; } prov;
typedef struct { EVP_MD_CTX *md; EVP_PKEY *k; } hash;

static ctx *live; /* every context handed out and not yet freed */

static char *cfgpath(const char *sub, const char *name) {
    const char *x = getenv("XDG_CONFIG_HOME"), *h = getenv("HOME");
    char *p = NULL;
    if (x && *x) asprintf(&p, "%s/.mono/%s/%s", x, sub, name);
    else asprintf(&p, "%s/.config/.mono/%s/%s", h ? h : ".", sub, name);
    return p;
}

static int mkdirs(const char *path, mode_t mode) {
    char *p = strdup(path);
    for (char *s = strchr(p + 1, '/'); s; s = strchr(s + 1, '/')) { *s = 0; mkdir(p, mode); *s = '/'; }
    int r = mkdir(p, mode) && errno != EEXIST;
    free(p);
    return r;
}

static char *u16to8(const uint16_t *w) {
    size_t n = 0;
    while (w && w[n]) n++;
    char *s = malloc(n * 3 + 1), *p = s;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = w[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n && w[i + 1] >= 0xDC00 && w[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
        if (c < 0x80) *p++ = c;
        else if (c < 0x800) { *p++ = 0xC0 | c >> 6; *p++ = 0x80 | (c & 63); }
        else if (c < 0x10000) { *p++ = 0xE0 | c >> 12; *p++ = 0x80 | (c >> 6 & 63); *p++ = 0x80 | (c & 63); }
        else { *p++ = 0xF0 | c >> 18; *p++ = 0x80 | (c >> 12 & 63); *p++ = 0x80 | (c >> 6 & 63); *p++ = 0x80 | (c & 63); }
    }
    *p = 0;
    return s;
}

static char *keyfile(const char *keydir, X509 *x) {
    unsigned char md[EVP_MAX_MD_SIZE]; unsigned n = 0;
    char hex[2 * EVP_MAX_MD_SIZE + 1] = "", *p = NULL;
    X509_digest(x, EVP_sha1(), md, &n);
    for (unsigned i = 0; i < n; i++) sprintf(hex + 2 * i, "%02X", md[i]);
    asprintf(&p, "%s/%s", keydir, hex);
    return p;
}

static EVP_PKEY *loadkey(const char *keydir, X509 *x) {
    char *f = keyfile(keydir, x), *path = NULL;
    asprintf(&path, "%s.key", f);
    FILE *fp = fopen(path, "r");
    EVP_PKEY *k = fp ? PEM_read_PrivateKey(fp, NULL, NULL, NULL) : NULL;
    if (fp) fclose(fp);
    free(f); free(path);
    return k;
}

static void store_add(store *s, X509 *x, EVP_PKEY *k, char *file) {
    s->x = realloc(s->x, (s->n + 1) * sizeof *s->x); s->x[s->n] = x;
    s->k = realloc(s->k, (s->n + 1) * sizeof *s->k); s->k[s->n] = k;
    s->file = realloc(s->file, (s->n + 1) * sizeof *s->file); s->file[s->n++] = file;
}

static void store_release(store *s) {
    if (--s->refs) return;
    for (int i = 0; i < s->n; i++) { X509_free(s->x[i]); EVP_PKEY_free(s->k[i]); free(s->file[i]); }
    free(s->x); free(s->k); free(s->file); free(s->dir); free(s->keydir); free(s);
}

static ctx *new_ctx(store *s, int i) {
    ctx *c = calloc(1, sizeof *c);
    c->enc = 1; c->st = s; c->i = i; c->x = s->x[i]; X509_up_ref(c->x);
    if ((c->k = s->k[i])) EVP_PKEY_up_ref(c->k);
    c->len = i2d_X509(c->x, &c->der);
    s->refs++; c->next = live; live = c;
    return c;
}

static int free_ctx(ctx *c) {
    for (ctx **p = &live; *p; p = &(*p)->next)
        if (*p == c) {
            *p = c->next;
            X509_free(c->x); EVP_PKEY_free(c->k); OPENSSL_free(c->der); store_release(c->st); free(c);
            return 1;
        }
    return 0;
}

static int is_live(void *h) { for (ctx *c = live; c; c = c->next) if (c == h) return 1; return 0; }

/* The certificate of a Mono X509Certificate2.Handle, read through Mono's btls exports. */
static X509 *btls_x509(void *h) {
    static void *(*bnew)(void); static int (*raw)(void *, void *, int), (*get)(void *, void **), (*bfree)(void *);
    if (!bnew) {
        void *l = dlopen("libmono-btls-shared.so", RTLD_LAZY);
        if (!l) return NULL;
        raw = dlsym(l, "mono_btls_x509_get_raw_data"); get = dlsym(l, "mono_btls_bio_mem_get_data");
        bfree = dlsym(l, "mono_btls_bio_free"); bnew = raw && get && bfree ? dlsym(l, "mono_btls_bio_mem_new") : NULL;
        if (!bnew) return NULL;
    }
    void *bio = bnew(), *data = NULL;
    X509 *x = NULL;
    if (bio && raw(h, bio, 1 /* DER */) > 0) {
        int n = get(bio, &data);
        const unsigned char *p = data;
        if (n > 0) x = d2i_X509(NULL, &p, n);
    }
    if (bio) bfree(bio);
    return x;
}

void *CertOpenStore(void *provider, int encoding, void *hprov, int flags, const char *name) {
    struct stat sb; struct dirent **e; int n;
    if ((intptr_t)provider != CERT_STORE_PROV_SYSTEM || !name) return NULL;
    if (!strcasecmp(name, "MY")) name = "My";
    store *s = calloc(1, sizeof *s);
    s->refs = 1; s->ro = flags & CERT_STORE_READONLY_FLAG;
    s->dir = cfgpath("certs", name); s->keydir = cfgpath("crypt32-keys", name);
    if (stat(s->dir, &sb) && ((flags & CERT_STORE_OPEN_EXISTING_FLAG) || mkdirs(s->dir, 0777))) { store_release(s); return NULL; }
    if ((n = scandir(s->dir, &e, NULL, alphasort)) < 0) n = 0;
    for (int i = 0; i < n; i++) {
        size_t l = strlen(e[i]->d_name);
        char *f = NULL; FILE *fp; X509 *x = NULL;
        if (l > 4 && !strcasecmp(e[i]->d_name + l - 4, ".cer")) {
            asprintf(&f, "%s/%s", s->dir, e[i]->d_name);
            if ((fp = fopen(f, "rb"))) { x = d2i_X509_fp(fp, NULL); fclose(fp); }
        }
        if (x) store_add(s, x, NULL, f); else free(f);
        free(e[i]);
    }
    if (n) free(e);
    return s;
}

int CertCloseStore(store *s, int flags) { if (s) store_release(s); return 1; }

void *CertEnumCertificatesInStore(store *s, ctx *prev) {
    ctx *r = NULL;
    for (int i = prev ? prev->i + 1 : 0; s && !r && i < s->n; i++) if (s->x[i]) r = new_ctx(s, i);
    if (prev) free_ctx(prev);
    return r;
}

/* CERT_FIND_SUBJECT_STR: the subject's values, joined by ", " (CERT_SIMPLE_NAME_STR), hold the
 * string in any case. */
void *CertFindCertificateInStore(store *s, int enc, int flags, int type, const uint16_t *str, ctx *prev) {
    ctx *r = NULL;
    char *want = u16to8(str);
    for (int i = prev ? prev->i + 1 : 0; s && type == CERT_FIND_SUBJECT_STR && !r && i < s->n; i++) {
        if (!s->x[i]) continue;
        BIO *b = BIO_new(BIO_s_mem());
        X509_NAME_print_ex(b, X509_get_subject_name(s->x[i]), 0, XN_FLAG_SEP_CPLUS_SPC | XN_FLAG_FN_NONE | ASN1_STRFLGS_UTF8_CONVERT);
        BIO_write(b, "", 1);
        char *name = NULL;
        BIO_get_mem_data(b, &name);
        if (strcasestr(name, want)) r = new_ctx(s, i);
        BIO_free(b);
    }
    free(want);
    if (prev) free_ctx(prev);
    return r;
}

int CertFreeCertificateContext(ctx *c) { if (c) free_ctx(c); return 1; }

/* Every disposition adds or replaces (CERT_STORE_ADD_REPLACE_EXISTING is the one 003 uses). */
int CertAddCertificateContextToStore(store *s, ctx *c, int disposition, ctx **out) {
    int i = 0;
    if (!s || !is_live(c) || s->ro) return 0;
    while (i < s->n && !(s->x[i] && !X509_cmp(s->x[i], c->x))) i++;
    if (s->dir) {
        char *f = i < s->n ? strdup(s->file[i]) : NULL, *kf = keyfile(s->keydir, c->x), *t = strrchr(kf, '/');
        if (!f) asprintf(&f, "%s/tbp-%s.cer", s->dir, t + 1);
        FILE *fp = fopen(f, "wb");
        int ok = fp && fwrite(c->der, 1, c->len, fp) == c->len;
        if (fp && fclose(fp)) ok = 0;
        if (ok && c->k) {
            char *path = NULL; int fd;
            asprintf(&path, "%s.key", kf);
            mkdirs(s->keydir, 0700);
            ok = (fd = open(path, O_WRONLY | O_CREAT | O_TRUNC, 0600)) >= 0 && (fp = fdopen(fd, "w"));
            if (ok) ok = PEM_write_PrivateKey(fp, c->k, NULL, NULL, 0, NULL, NULL) & !fclose(fp);
            free(path);
        }
        free(kf);
        if (!ok) { free(f); return 0; }
        if (i == s->n) store_add(s, NULL, NULL, f); else free(f);
    } else if (i == s->n) store_add(s, NULL, NULL, NULL);
    X509_free(s->x[i]); X509_up_ref(s->x[i] = c->x);
    if (c->k) { EVP_PKEY_free(s->k[i]); EVP_PKEY_up_ref(s->k[i] = c->k); }
    if (out) *out = new_ctx(s, i);
    return 1;
}

/* Removes the certificate (and its kept key) and frees the context, even on failure. */
int CertDeleteCertificateFromStore(ctx *c) {
    if (!is_live(c)) return 0;
    store *s = c->st;
    int i = c->i, ok = !s->ro && s->x[i];
    if (ok && s->dir) {
        char *kf = keyfile(s->keydir, s->x[i]), *path = NULL;
        asprintf(&path, "%s.key", kf);
        if ((ok = !unlink(s->file[i]))) unlink(path);
        free(kf); free(path);
    }
    if (ok) { X509_free(s->x[i]); EVP_PKEY_free(s->k[i]); s->x[i] = NULL; s->k[i] = NULL; }
    free_ctx(c);
    return ok;
}

int PFXIsPFXBlob(blob *b) {
    const unsigned char *p = b ? b->pb : NULL;
    PKCS12 *p12 = p ? d2i_PKCS12(NULL, &p, b->cb) : NULL;
    PKCS12_free(p12);
    return p12 != NULL;
}

/* A memory store of the PFX's certificates, its own with its private key. */
void *PFXImportCertStore(blob *b, const uint16_t *password, int flags) {
    static int providers;
    if (!providers++) { OSSL_PROVIDER_load(NULL, "legacy"); OSSL_PROVIDER_load(NULL, "default"); }
    const unsigned char *p = b ? b->pb : NULL;
    PKCS12 *p12 = p ? d2i_PKCS12(NULL, &p, b->cb) : NULL;
    EVP_PKEY *k = NULL; X509 *x = NULL; STACK_OF(X509) *ca = NULL;
    char *pass = u16to8(password);
    int ok = p12 && PKCS12_parse(p12, pass, &k, &x, &ca);
    OPENSSL_cleanse(pass, strlen(pass)); free(pass); PKCS12_free(p12);
    if (!ok) return NULL;
    store *s = calloc(1, sizeof *s);
    s->refs = 1;
    if (x) store_add(s, x, k, NULL); else EVP_PKEY_free(k);
    for (int i = 0; i < sk_X509_num(ca); i++) store_add(s, sk_X509_value(ca, i), NULL, NULL);
    sk_X509_free(ca);
    return s;
}

/* The key of one of this library's contexts or of a Mono X509Certificate2.Handle, found by the
 * certificate's thumbprint among the current user's kept keys. */
int CryptAcquireCertificatePrivateKey(void *cert, int flags, void *reserved, prov **out, int *keySpec, int *callerFree) {
    X509 *x = NULL; EVP_PKEY *k = NULL;
    if (is_live(cert)) {
        ctx *c = cert;
        X509_up_ref(x = c->x);
        if ((k = c->k)) EVP_PKEY_up_ref(k);
        else if (c->st->keydir) k = loadkey(c->st->keydir, x);
    } else if (cert && (x = btls_x509(cert))) {
        char *kd = cfgpath("crypt32-keys", "My");
        k = loadkey(kd, x);
        free(kd);
    }
    if (k && (flags & CRYPT_ACQUIRE_COMPARE_KEY_FLAG) && X509_check_private_key(x, k) != 1) { EVP_PKEY_free(k); k = NULL; }
    X509_free(x);
    if (!k || !out) { EVP_PKEY_free(k); return 0; }
    *out = malloc(sizeof **out); (*out)->k = k;
    if (keySpec) *keySpec = AT_KEYEXCHANGE;
    if (callerFree) *callerFree = 1;
    return 1;
}

int CryptReleaseContext(prov *p, int flags) { if (!p) return 0; EVP_PKEY_free(p->k); free(p); return 1; }

int CryptCreateHash(prov *p, int algid, void *key, int flags, hash **out) {
    if (!p || algid != CALG_SHA1 || !out) return 0;
    hash *h = malloc(sizeof *h);
    h->md = EVP_MD_CTX_new(); EVP_DigestInit_ex(h->md, EVP_sha1(), NULL);
    EVP_PKEY_up_ref(h->k = p->k);
    *out = h;
    return 1;
}

int CryptHashData(hash *h, const unsigned char *data, int len, int flags) { return h && EVP_DigestUpdate(h->md, data, len); }

int CryptDestroyHash(hash *h) { if (!h) return 0; EVP_MD_CTX_free(h->md); EVP_PKEY_free(h->k); free(h); return 1; }

/* RSA PKCS#1 v1.5 of the SHA-1 hash, least significant byte first as CryptoAPI gives it; with no
 * buffer only the length. */
int CryptSignHash(hash *h, int keySpec, void *description, int flags, unsigned char *sig, uint32_t *len) {
    unsigned char md[EVP_MAX_MD_SIZE]; unsigned mdlen = 0;
    if (!h || !len) return 0;
    size_t n = EVP_PKEY_get_size(h->k);
    if (!sig || *len < n) { int more = sig != NULL; *len = n; if (more) errno = ERROR_MORE_DATA; return !more; }
    EVP_MD_CTX *c = EVP_MD_CTX_new();
    EVP_PKEY_CTX *pc = EVP_PKEY_CTX_new(h->k, NULL);
    int ok = EVP_MD_CTX_copy_ex(c, h->md) && EVP_DigestFinal_ex(c, md, &mdlen) && pc && EVP_PKEY_sign_init(pc) > 0
          && EVP_PKEY_CTX_set_rsa_padding(pc, RSA_PKCS1_PADDING) > 0 && EVP_PKEY_CTX_set_signature_md(pc, EVP_sha1()) > 0
          && EVP_PKEY_sign(pc, sig, &n, md, mdlen) > 0;
    EVP_MD_CTX_free(c); EVP_PKEY_CTX_free(pc);
    if (!ok) return 0;
    for (size_t i = 0; i < n / 2; i++) { unsigned char t = sig[i]; sig[i] = sig[n - 1 - i]; sig[n - 1 - i] = t; }
    *len = n;
    return 1;
}
