/* Stand-in for sc_ocr.dll, the OCR engine (Init, AddPage, Commit): it collects the page images it
 * is given and makes one searchable PDF of them with Debian's tesseract-ocr command (an image
 * layer with the recognised text under it). Windows paths ("\" separators) are taken as Unix paths.
 * Built by sc_ocr.targets; Mono finds it through the dllmap in the calling assembly's .config. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <sys/wait.h>

static char pdf_base[4096];
static char list_file[4096];
static char language[16] = "eng";
static char dpi[16] = "300";
static int pages;

static void unix_path(char *dst, const char *src, size_t size)
{
    size_t i;
    for (i = 0; src && src[i] && i + 1 < size; i++) dst[i] = src[i] == '\\' ? '/' : src[i];
    dst[i] = 0;
}

/* The engine's two-letter codes to tesseract's language names. */
static const char *tesseract_language(const char *code)
{
    static const char *map[][2] = { {"en", "eng"}, {"de", "deu"}, {"fr", "fra"}, {"nl", "nld"}, {"it", "ita"},
                                    {"pl", "pol"}, {"ru", "rus"}, {"es", "spa"}, {"tr", "tur"} };
    for (size_t i = 0; i < sizeof map / sizeof map[0]; i++)
        if (code && strncasecmp(code, map[i][0], 2) == 0) return map[i][1];
    return "eng";
}

/* Starts a document that Commit writes to strPDFPath. Returns 0, or -1 for a bad path. */
short Init(const char *strPDFPath, const char *strLanguage, short iAutoRotation)
{
    char path[4096];
    unix_path(path, strPDFPath, sizeof path);
    size_t n = strlen(path);
    if (n < 5 || strcasecmp(path + n - 4, ".pdf") != 0) return -1;
    path[n - 4] = 0;
    snprintf(pdf_base, sizeof pdf_base, "%s", path);
    snprintf(list_file, sizeof list_file, "%s.pages.txt", pdf_base);
    snprintf(language, sizeof language, "%s", tesseract_language(strLanguage));
    FILE *f = fopen(list_file, "w");
    if (!f) return -1;
    fclose(f);
    pages = 0;
    (void)iAutoRotation;
    return 0;
}

/* Adds an image file as the next page. Returns 0, or -1 if the file can't be read. */
short AddPage(const char *strPagePath, short iResolution, short iColormode)
{
    char path[4096];
    unix_path(path, strPagePath, sizeof path);
    if (access(path, R_OK) != 0 || !list_file[0]) return -1;
    FILE *f = fopen(list_file, "a");
    if (!f) return -1;
    fprintf(f, "%s\n", path);
    fclose(f);
    snprintf(dpi, sizeof dpi, "%d", iResolution > 0 ? iResolution : 300);
    pages++;
    (void)iColormode;
    return 0;
}

/* Runs the recognition and writes the PDF. Returns 0 when the PDF was written, else -1. */
short Commit(void)
{
    if (pages == 0) return -1;
    pid_t pid = fork();
    if (pid == 0)
    {
        freopen("/dev/null", "w", stdout);
        freopen("/dev/null", "w", stderr);
        execlp("tesseract", "tesseract", list_file, pdf_base, "-l", language, "--dpi", dpi, "pdf", (char *)NULL);
        _exit(127);
    }
    int status = 0;
    if (pid < 0 || waitpid(pid, &status, 0) < 0) return -1;
    unlink(list_file);
    pages = 0;
    return WIFEXITED(status) && WEXITSTATUS(status) == 0 ? 0 : -1;
}
