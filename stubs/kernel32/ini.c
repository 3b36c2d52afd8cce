/* Stand-in for the two kernel32 profile functions the program declares
   (GetPrivateProfileStringA, WritePrivateProfileStringA), for Mono on machines
   without Windows. Mono loads it through the dllmap in SeltaLor.exe.config.
   Files are plain "[section]" / "key=value" text; names compare without case. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *trim(char *s) {
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Reads the whole file; returns NULL when it does not exist. */
static char *slurp(const char *file) {
    FILE *f = fopen(file, "rb");
    long n;
    char *buf;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    buf = malloc(n + 1);
    n = (long)fread(buf, 1, n, f);
    buf[n] = 0;
    fclose(f);
    return buf;
}

unsigned int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                                      char *out, unsigned int size, const char *file) {
    char *text = slurp(file), *line, *save = NULL, *val = NULL;
    int in = 0;
    size_t n;
    if (text) {
        for (line = strtok_r(text, "\n", &save); line; line = strtok_r(NULL, "\n", &save)) {
            char *t = trim(line), *eq;
            if (*t == '[') {
                char *end = strchr(t, ']');
                if (end) *end = 0;
                in = strcasecmp(trim(t + 1), app) == 0;
            } else if (in && (eq = strchr(t, '=')) != NULL) {
                *eq = 0;
                if (strcasecmp(trim(t), key) == 0) { val = trim(eq + 1); break; }
            }
        }
    }
    if (!val) val = (char *)(def ? def : "");
    n = strlen(val);
    if (size == 0) { free(text); return 0; }
    if (n > size - 1) n = size - 1;
    memcpy(out, val, n);
    out[n] = 0;
    free(text);
    return (unsigned int)n;
}

long WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file) {
    char *text = slurp(file), *p, *next;
    FILE *f;
    int in = 0, done = 0, seen = 0;
    f = fopen(file, "wb");
    if (!f) { free(text); return 0; }
    for (p = text; p && *p; p = next) {
        char line[4096], *t, *eq;
        size_t len;
        next = strchr(p, '\n');
        len = next ? (size_t)(next - p) : strlen(p);
        if (next) next++;
        if (len >= sizeof line) len = sizeof line - 1;
        memcpy(line, p, len);
        line[len] = 0;
        t = trim(line);
        if (*t == '[') {
            if (in && !done) { fprintf(f, "%s=%s\n", key, value); done = 1; }
            {
                char name[4096], *end;
                strcpy(name, t + 1);
                end = strchr(name, ']');
                if (end) *end = 0;
                in = strcasecmp(trim(name), app) == 0;
                if (in) seen = 1;
            }
        } else if (in && !done && (eq = strchr(t, '=')) != NULL) {
            char k[4096];
            size_t kl = (size_t)(eq - t);
            memcpy(k, t, kl);
            k[kl] = 0;
            if (strcasecmp(trim(k), key) == 0) { fprintf(f, "%s=%s\n", key, value); done = 1; continue; }
        }
        fwrite(p, 1, next ? (size_t)(next - p) : strlen(p), f);
        if (!next && len) fputc('\n', f);
    }
    if (!done) {
        if (!seen) fprintf(f, "[%s]\n", app);
        fprintf(f, "%s=%s\n", key, value);
    }
    fclose(f);
    free(text);
    return 1;
}
