/*
 * Stand-in for ESecure_DLL.dll, the native signing library that EnlaceVB's signing windows call
 * through DLLImports.vb and that cannot be had here. It exports only the eight functions the
 * project calls, with the parameters DLLImports declares (strings as UTF-8, Boolean as a 4-byte
 * int, Byte() as a buffer of tam_salida bytes). Signatures are real CMS (PKCS#7) SignedData with
 * SHA-256, made and checked with OpenSSL's libcrypto; certificates are PKCS#12 files. The error
 * codes are ones that MensajeDLL names. The options file is only written and checked for being
 * readable: this stand-in has no options to read from it.
 *
 * Where the signature goes:
 *   PDF  the signed bytes are the document followed by the "%Firma-<dato>: " lines of author,
 *        reason, contact and location; then "%Firma-CMS: <hex>" and "%%EOF" are appended.
 *   XML  <FirmaCMS Firmante="..">hex</FirmaCMS> goes before the root's closing tag and signs the
 *        document as it was without it.
 *   Any other file: a detached DER signature in a file of its own.
 */
#include <openssl/cms.h>
#include <openssl/pkcs12.h>
#include <openssl/x509.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define EXPORTA __attribute__((visibility("default")))

#define ERR_OPCIONES -5
#define ERR_NO_CERTIFICADO -10
#define ERR_PKCS12 -21
#define ERR_CONTRASENA -7955
#define ERR_GENERAL -592
#define ERR_SIN_DATOS_FIRMADOS -8203
#define ERR_FIRMA_CORRUPTA -8204
#define ERR_HASH -8205
#define ERR_FIRMAR -8206
#define ERR_SEPARADO -200
#define ERR_CARGA_XML -1111
#define ERR_XML_SIN_FIRMA -1112
#define NI_FIRMADO_NI_CIFRADO 5

static const char MARCA_PDF[] = "\n%Firma-CMS: ";
static const char INICIO_XML[] = "<FirmaCMS ";
static const char FIN_XML[] = "</FirmaCMS>";

typedef struct {
    unsigned char *datos;
    size_t tam;
} Bloque;

static int lee_fichero(const char *ruta, Bloque *b)
{
    FILE *f = ruta ? fopen(ruta, "rb") : NULL;
    if (!f) return 0;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    if (n < 0) {
        fclose(f);
        return 0;
    }
    fseek(f, 0, SEEK_SET);
    b->datos = malloc(n + 1);
    b->tam = fread(b->datos, 1, n, f);
    b->datos[b->tam] = 0;
    fclose(f);
    return 1;
}

static int escribe_partes(const char *ruta, const Bloque *partes, int n)
{
    FILE *f = fopen(ruta, "wb");
    if (!f) return ERR_GENERAL;
    for (int i = 0; i < n; i++) fwrite(partes[i].datos, 1, partes[i].tam, f);
    return fclose(f) == 0 ? 0 : ERR_GENERAL;
}

static int opciones_legibles(const char *ini)
{
    FILE *f = ini ? fopen(ini, "rb") : NULL;
    if (!f) return 0;
    fclose(f);
    return 1;
}

/* The last occurrence of aguja in datos[0..n), or NULL. */
static unsigned char *busca_ultimo(const unsigned char *datos, size_t n, const char *aguja)
{
    size_t m = strlen(aguja);
    for (size_t i = n >= m ? n - m + 1 : 0; i-- > 0;)
        if (memcmp(datos + i, aguja, m) == 0) return (unsigned char *)datos + i;
    return NULL;
}

static char *a_hex(const unsigned char *d, size_t n)
{
    char *hex = malloc(2 * n + 1);
    for (size_t i = 0; i < n; i++) sprintf(hex + 2 * i, "%02x", d[i]);
    return hex;
}

/* Decodes hex digits up to the first other character; returns the number of bytes. */
static size_t de_hex(const unsigned char *hex, unsigned char **d)
{
    size_t n = strspn((const char *)hex, "0123456789abcdef") / 2;
    *d = malloc(n + 1);
    for (size_t i = 0; i < n; i++) sscanf((const char *)hex + 2 * i, "%2hhx", *d + i);
    return n;
}

static void nombre_firmante(X509 *cert, char *nombre, size_t tam)
{
    nombre[0] = 0;
    if (cert) X509_NAME_get_text_by_NID(X509_get_subject_name(cert), NID_commonName, nombre, (int)tam);
}

/* Detached (or, with separada 0, attached) SHA-256 CMS signature of datos, in DER. */
static int firma_cms(const char *ruta_cert, const char *clave, const unsigned char *datos, size_t n,
                     int separada, Bloque *firma, char *firmante, size_t tam_firmante)
{
    FILE *f = fopen(ruta_cert, "rb");
    if (!f) return ERR_NO_CERTIFICADO;
    PKCS12 *p12 = d2i_PKCS12_fp(f, NULL);
    fclose(f);
    if (!p12) return ERR_PKCS12;
    EVP_PKEY *llave = NULL;
    X509 *cert = NULL;
    int r = 0;
    if (!PKCS12_verify_mac(p12, clave, -1)) r = ERR_CONTRASENA;
    else if (!PKCS12_parse(p12, clave, &llave, &cert, NULL) || !llave || !cert) r = ERR_PKCS12;
    PKCS12_free(p12);
    if (r) return r;

    unsigned int opciones = CMS_BINARY | (separada ? CMS_DETACHED : 0);
    BIO *entrada = BIO_new_mem_buf(datos, (int)n);
    CMS_ContentInfo *cms = CMS_sign(NULL, NULL, NULL, NULL, opciones | CMS_PARTIAL);
    unsigned char *der = NULL;
    int tam = -1;
    if (cms && CMS_add1_signer(cms, cert, llave, EVP_sha256(), opciones) && CMS_final(cms, entrada, NULL, opciones))
        tam = i2d_CMS_ContentInfo(cms, &der);
    nombre_firmante(cert, firmante, tam_firmante);
    CMS_ContentInfo_free(cms);
    BIO_free(entrada);
    EVP_PKEY_free(llave);
    X509_free(cert);
    if (tam <= 0) return ERR_FIRMAR;
    firma->datos = der;
    firma->tam = (size_t)tam;
    return 0;
}

/* 0 when the signature matches datos, ERR_HASH when it does not. */
static int verifica_cms(const unsigned char *der, size_t tam, const unsigned char *datos, size_t n,
                        char *firmante, size_t tam_firmante)
{
    const unsigned char *p = der;
    CMS_ContentInfo *cms = d2i_CMS_ContentInfo(NULL, &p, (long)tam);
    if (!cms) return ERR_FIRMA_CORRUPTA;
    STACK_OF(X509) *certs = CMS_get1_certs(cms);
    nombre_firmante(sk_X509_num(certs) > 0 ? sk_X509_value(certs, 0) : NULL, firmante, tam_firmante);
    sk_X509_pop_free(certs, X509_free);
    BIO *contenido = BIO_new_mem_buf(datos, (int)n);
    /* The signer's certificate is usually self-issued, so its chain is not checked. */
    int ok = CMS_verify(cms, NULL, NULL, contenido, NULL, CMS_BINARY | CMS_NO_SIGNER_CERT_VERIFY);
    BIO_free(contenido);
    CMS_ContentInfo_free(cms);
    return ok ? 0 : ERR_HASH;
}

/* Appends s to the report with &, <, > and " escaped. */
static void anade_escapado(char *informe, size_t tam, const char *s)
{
    size_t n = strlen(informe);
    for (; *s && n + 7 < tam; s++) {
        const char *e = *s == '&' ? "&amp;" : *s == '<' ? "&lt;" : *s == '>' ? "&gt;" : *s == '"' ? "&quot;" : NULL;
        if (e) { strcpy(informe + n, e); n += strlen(e); }
        else informe[n++] = *s;
    }
    informe[n] = 0;
}

/* Fills salida with the XML report; extras holds pairs of attribute name and value. */
static int informe(unsigned char *salida, int tam, int r, const char *firmante, const char **extras, int n_extras)
{
    char *s = (char *)salida;
    if (!s || tam <= 0) return r;
    snprintf(s, tam, "<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<Verificacion Validez_de_la_firma=\"%s\" Firmante=\"",
             r == 0 ? "Firma válida" : "Firma no válida: el documento ha cambiado");
    anade_escapado(s, tam, firmante);
    for (int i = 0; i + 1 < n_extras; i += 2) {
        strncat(s, "\" ", tam - strlen(s) - 1);
        strncat(s, extras[i], tam - strlen(s) - 1);
        strncat(s, "=\"", tam - strlen(s) - 1);
        anade_escapado(s, tam, extras[i + 1]);
    }
    strncat(s, "\"/>\n", tam - strlen(s) - 1);
    return r;
}

EXPORTA int guarda_opciones_predefinidas(const char *ruta_ini)
{
    static const char texto[] = "; Opciones de firma predefinidas\n[Firma]\nFormato=CMS\nResumen=SHA256\n";
    Bloque parte = {(unsigned char *)texto, sizeof texto - 1};
    return ruta_ini && escribe_partes(ruta_ini, &parte, 1) == 0 ? 0 : ERR_OPCIONES;
}

EXPORTA int Inicializar_INI(const char *ruta_ini)
{
    return opciones_legibles(ruta_ini) ? 0 : ERR_OPCIONES;
}

EXPORTA int A_Firmar(const char *ruta_ini_opciones, const char *ruta_in_fichero, const char *ruta_out_fichero,
                     const char *ruta_in_cert, const char *Password_in_cert, int firma_separada,
                     const char *ruta_in_fichero_Separado, int contrafirma)
{
    if (!opciones_legibles(ruta_ini_opciones)) return ERR_OPCIONES;
    Bloque doc, firma;
    char firmante[256];
    if (!lee_fichero(firma_separada ? ruta_in_fichero_Separado : ruta_in_fichero, &doc)) return ERR_GENERAL;
    int r = firma_cms(ruta_in_cert, Password_in_cert, doc.datos, doc.tam, firma_separada, &firma, firmante, sizeof firmante);
    free(doc.datos);
    if (r) return r;
    r = escribe_partes(ruta_out_fichero, &firma, 1);
    OPENSSL_free(firma.datos);
    return r;
}

EXPORTA int A_Verificar_Separado(const char *ruta_ini_opciones, const char *ruta_in_fichero, const char *ruta_fichero_orig,
                                 const char *ruta_in_cert, const char *pw_in_cert, unsigned char *salida, int tam_salida)
{
    if (!opciones_legibles(ruta_ini_opciones)) return ERR_OPCIONES;
    Bloque orig, firma;
    if (!lee_fichero(ruta_fichero_orig, &orig)) return ERR_SEPARADO;
    if (!lee_fichero(ruta_in_fichero, &firma)) {
        free(orig.datos);
        return ERR_SIN_DATOS_FIRMADOS;
    }
    char firmante[256];
    int r = verifica_cms(firma.datos, firma.tam, orig.datos, orig.tam, firmante, sizeof firmante);
    free(orig.datos);
    free(firma.datos);
    return r == ERR_FIRMA_CORRUPTA ? r : informe(salida, tam_salida, r, firmante, NULL, 0);
}

EXPORTA int Firmar_Cert(const char *ruta_ini_opciones, const char *ruta_in_fichero, const char *ruta_in_cert,
                        const char *pw_in_cert, const char *in_autor, const char *in_razon, const char *in_contact,
                        const char *in_location, int in_cifrar, const char *in_cifrar_pw, int in_certificar)
{
    if (!opciones_legibles(ruta_ini_opciones)) return ERR_OPCIONES;
    Bloque pdf, firma;
    if (!lee_fichero(ruta_in_fichero, &pdf)) return ERR_GENERAL;
    const char *datos[] = {"Autor", in_autor, "Razon", in_razon, "Contacto", in_contact, "Ubicacion", in_location};
    size_t tam = pdf.tam;
    for (int i = 0; i < 8; i += 2) tam += strlen(datos[i]) + strlen(datos[i + 1]) + 10;
    unsigned char *firmado = malloc(tam + 1);
    memcpy(firmado, pdf.datos, pdf.tam);
    size_t n = pdf.tam;
    free(pdf.datos);
    for (int i = 0; i < 8; i += 2) {
        /* One line each: a line break in a text would end it early. */
        size_t ini = n + 8 + strlen(datos[i]) + 2;
        n += sprintf((char *)firmado + n, "\n%%Firma-%s: %s", datos[i], datos[i + 1]);
        for (; ini < n; ini++)
            if (firmado[ini] == '\n' || firmado[ini] == '\r') firmado[ini] = ' ';
    }
    char firmante[256];
    int r = firma_cms(ruta_in_cert, pw_in_cert, firmado, n, 1, &firma, firmante, sizeof firmante);
    if (r == 0) {
        char *hex = a_hex(firma.datos, firma.tam);
        Bloque partes[] = {{firmado, n}, {(unsigned char *)MARCA_PDF, strlen(MARCA_PDF)},
                           {(unsigned char *)hex, strlen(hex)}, {(unsigned char *)"\n%%EOF\n", 7}};
        r = escribe_partes(ruta_in_fichero, partes, 4);
        free(hex);
        OPENSSL_free(firma.datos);
    }
    free(firmado);
    return r;
}

/* Copies the text of the last "\n%Firma-<nombre>: " line of the signed part into valor. */
static void dato_pdf(const Bloque *firmado, const char *nombre, char *valor, size_t tam)
{
    char aguja[64];
    snprintf(aguja, sizeof aguja, "\n%%Firma-%s: ", nombre);
    unsigned char *p = busca_ultimo(firmado->datos, firmado->tam, aguja);
    valor[0] = 0;
    if (!p) return;
    p += strlen(aguja);
    size_t n = 0;
    while (p + n < firmado->datos + firmado->tam && p[n] != '\n' && n + 1 < tam) n++;
    memcpy(valor, p, n);
    valor[n] = 0;
}

EXPORTA int Verificar(const char *ruta_ini_opciones, const char *ruta_in_fichero, const char *ruta_in_cert,
                      const char *pw_in_cert, const char *pw_in_pdf, unsigned char *salida, int tam_salida)
{
    if (!opciones_legibles(ruta_ini_opciones)) return ERR_OPCIONES;
    Bloque pdf;
    if (!lee_fichero(ruta_in_fichero, &pdf)) return ERR_GENERAL;
    unsigned char *marca = busca_ultimo(pdf.datos, pdf.tam, MARCA_PDF);
    if (!marca) {
        free(pdf.datos);
        return NI_FIRMADO_NI_CIFRADO;
    }
    Bloque firmado = {pdf.datos, (size_t)(marca - pdf.datos)};
    unsigned char *der;
    size_t tam = de_hex(marca + strlen(MARCA_PDF), &der);
    char firmante[256], autor[256], razon[256], contacto[256], ubicacion[256];
    int r = verifica_cms(der, tam, firmado.datos, firmado.tam, firmante, sizeof firmante);
    dato_pdf(&firmado, "Autor", autor, sizeof autor);
    dato_pdf(&firmado, "Razon", razon, sizeof razon);
    dato_pdf(&firmado, "Contacto", contacto, sizeof contacto);
    dato_pdf(&firmado, "Ubicacion", ubicacion, sizeof ubicacion);
    free(der);
    free(pdf.datos);
    const char *extras[] = {"Autor", autor, "Razon", razon, "Contacto", contacto, "Ubicacion", ubicacion};
    return r == ERR_FIRMA_CORRUPTA ? r : informe(salida, tam_salida, r, firmante, extras, 8);
}

EXPORTA int A_Firmar_XML(const char *ruta_ini_opciones, const char *ruta_in_fichero, const char *ruta_out_fichero,
                         const char *ruta_in_cert, const char *pw_in_cert)
{
    if (!opciones_legibles(ruta_ini_opciones)) return ERR_OPCIONES;
    Bloque xml, firma;
    if (!lee_fichero(ruta_in_fichero, &xml)) return ERR_CARGA_XML;
    unsigned char *cierre = busca_ultimo(xml.datos, xml.tam, "</");
    char firmante[256];
    int r = cierre ? firma_cms(ruta_in_cert, pw_in_cert, xml.datos, xml.tam, 1, &firma, firmante, sizeof firmante) : ERR_CARGA_XML;
    if (r == 0) {
        char inicio[600] = "";
        strcat(inicio, INICIO_XML);
        strcat(inicio, "Firmante=\"");
        anade_escapado(inicio, sizeof inicio - 2, firmante);
        strcat(inicio, "\">");
        char *hex = a_hex(firma.datos, firma.tam);
        Bloque partes[] = {{xml.datos, (size_t)(cierre - xml.datos)}, {(unsigned char *)inicio, strlen(inicio)},
                           {(unsigned char *)hex, strlen(hex)}, {(unsigned char *)FIN_XML, strlen(FIN_XML)},
                           {cierre, xml.tam - (size_t)(cierre - xml.datos)}};
        r = escribe_partes(ruta_out_fichero, partes, 5);
        free(hex);
        OPENSSL_free(firma.datos);
    }
    free(xml.datos);
    return r;
}

EXPORTA int A_Verificar_XML(const char *ruta_ini_opciones, const char *ruta_in_fichero, const char *ruta_in_cert,
                            const char *pw_in_cert, unsigned char *salida, int tam_salida)
{
    if (!opciones_legibles(ruta_ini_opciones)) return ERR_OPCIONES;
    Bloque xml;
    if (!lee_fichero(ruta_in_fichero, &xml) || !busca_ultimo(xml.datos, xml.tam, "</")) return ERR_CARGA_XML;
    unsigned char *inicio = busca_ultimo(xml.datos, xml.tam, INICIO_XML);
    unsigned char *fin = inicio ? (unsigned char *)strstr((char *)inicio, FIN_XML) : NULL;
    unsigned char *hex = inicio ? (unsigned char *)strchr((char *)inicio, '>') : NULL;
    if (!fin || !hex || hex > fin) {
        free(xml.datos);
        return inicio ? ERR_FIRMA_CORRUPTA : ERR_XML_SIN_FIRMA;
    }
    /* The document as it was signed: without the signature element. */
    size_t resto = xml.tam - (size_t)(fin + strlen(FIN_XML) - xml.datos);
    unsigned char *der;
    size_t tam = de_hex(hex + 1, &der);
    memmove(inicio, fin + strlen(FIN_XML), resto);
    char firmante[256];
    int r = verifica_cms(der, tam, xml.datos, (size_t)(inicio - xml.datos) + resto, firmante, sizeof firmante);
    free(der);
    free(xml.datos);
    return r == ERR_FIRMA_CORRUPTA ? r : informe(salida, tam_salida, r, firmante, NULL, 0);
}
