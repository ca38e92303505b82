/*
 * Stand-in for the Windows ini-file functions of kernel32 (GetPrivateProfileString and
 * WritePrivateProfileString, plain, A and W) and for its console window (GetConsoleWindow,
 * AllocConsole), for the Declare and DllImport calls of TelteVex under Mono, where there is no
 * kernel32. Kernel32.targets builds it as libkernel32stub.so and
 * maps "kernel32" and "kernel32.dll" to it in each assembly's dllmap (<assembly>.config).
 *
 * Mono passes Ansi and Auto strings as UTF-8 and finds the plain name first (then the A name);
 * Unicode strings come as UTF-16 to the W name. Sizes count the terminating null, as on Windows:
 * at most nSize - 1 bytes (A) or UTF-16 units (W) are copied, and the count copied is returned.
 * Sections and keys match without regard to case, values lose surrounding blanks and quotes.
 * The file is kept as found: UTF-8 (with or without BOM), or Windows-1252 when its bytes are
 * not valid UTF-8. Backslashes in the file name are taken as path separators.
 */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define EXPORT __attribute__((visibility("default")))

typedef struct { char *p; size_t n, cap; } buf_t;

static void buf_add(buf_t *b, const char *s, size_t n)
{
	if (b->n + n + 1 > b->cap) {
		b->cap = (b->n + n + 1) * 2;
		b->p = realloc(b->p, b->cap);
	}
	memcpy(b->p + b->n, s, n);
	b->n += n;
	b->p[b->n] = 0;
}

static void buf_str(buf_t *b, const char *s) { buf_add(b, s, strlen(s)); }

static void utf8_put(buf_t *b, uint32_t c)
{
	char s[4];
	size_t n;
	if (c < 0x80) { s[0] = (char)c; n = 1; }
	else if (c < 0x800) { s[0] = (char)(0xC0 | c >> 6); s[1] = (char)(0x80 | (c & 0x3F)); n = 2; }
	else if (c < 0x10000) {
		s[0] = (char)(0xE0 | c >> 12); s[1] = (char)(0x80 | (c >> 6 & 0x3F));
		s[2] = (char)(0x80 | (c & 0x3F)); n = 3;
	} else {
		s[0] = (char)(0xF0 | c >> 18); s[1] = (char)(0x80 | (c >> 12 & 0x3F));
		s[2] = (char)(0x80 | (c >> 6 & 0x3F)); s[3] = (char)(0x80 | (c & 0x3F)); n = 4;
	}
	buf_add(b, s, n);
}

/* The code point at s (n bytes left) and its length in *len; -1 if the bytes are not UTF-8. */
static long utf8_get(const unsigned char *s, size_t n, size_t *len)
{
	size_t k, i;
	uint32_t c;
	if (s[0] < 0x80) { *len = 1; return s[0]; }
	if (s[0] >= 0xC2 && s[0] < 0xE0) { k = 2; c = s[0] & 0x1F; }
	else if (s[0] >= 0xE0 && s[0] < 0xF0) { k = 3; c = s[0] & 0x0F; }
	else if (s[0] >= 0xF0 && s[0] < 0xF5) { k = 4; c = s[0] & 0x07; }
	else return -1;
	if (k > n) return -1;
	for (i = 1; i < k; i++) {
		if ((s[i] & 0xC0) != 0x80) return -1;
		c = c << 6 | (s[i] & 0x3F);
	}
	*len = k;
	return c;
}

/* Windows-1252 at 0x80..0x9F; the rest of the upper half is Latin-1. */
static const uint16_t cp1252[32] = {
	0x20AC, 0x81, 0x201A, 0x0192, 0x201E, 0x2026, 0x2020, 0x2021,
	0x02C6, 0x2030, 0x0160, 0x2039, 0x0152, 0x8D, 0x017D, 0x8F,
	0x90, 0x2018, 0x2019, 0x201C, 0x201D, 0x2022, 0x2013, 0x2014,
	0x02DC, 0x2122, 0x0161, 0x203A, 0x0153, 0x9D, 0x017E, 0x0178
};

static char to_cp1252(uint32_t c)
{
	int i;
	if (c < 0x80 || (c >= 0xA0 && c < 0x100)) return (char)c;
	for (i = 0; i < 32; i++)
		if (cp1252[i] == c) return (char)(0x80 + i);
	return '?';
}

static uint32_t fold(uint32_t c)
{
	if ((c >= 'A' && c <= 'Z') || (c >= 0xC0 && c <= 0xDE && c != 0xD7)) return c + 32;
	return c;
}

/* Case-insensitive comparison of n bytes at a with the string z. */
static int same(const char *a, size_t n, const char *z)
{
	size_t zn = strlen(z), i = 0, j = 0, la, lz;
	while (i < n && j < zn) {
		long ca = utf8_get((const unsigned char *)a + i, n - i, &la);
		long cz = utf8_get((const unsigned char *)z + j, zn - j, &lz);
		if (ca < 0) { ca = (unsigned char)a[i]; la = 1; }
		if (cz < 0) { cz = (unsigned char)z[j]; lz = 1; }
		if (fold((uint32_t)ca) != fold((uint32_t)cz)) return 0;
		i += la;
		j += lz;
	}
	return i == n && j == zn;
}

typedef struct {
	buf_t text;     /* the file as UTF-8, without BOM */
	int exists, bom, cp1252, lf_only;
} ini_t;

static char *unix_path(const char *file)
{
	char *p = strdup(file), *q;
	for (q = p; *q; q++)
		if (*q == '\\') *q = '/';
	return p;
}

static void ini_load(const char *file, ini_t *ini)
{
	char *path = unix_path(file);
	FILE *f = fopen(path, "rb");
	buf_t raw = {0};
	size_t i, len, start = 0;
	char chunk[4096];
	memset(ini, 0, sizeof *ini);
	buf_add(&ini->text, "", 0);
	free(path);
	if (!f) return;
	ini->exists = 1;
	buf_add(&raw, "", 0);
	while ((len = fread(chunk, 1, sizeof chunk, f)) > 0) buf_add(&raw, chunk, len);
	fclose(f);
	if (raw.n >= 3 && memcmp(raw.p, "\xEF\xBB\xBF", 3) == 0) { ini->bom = 1; start = 3; }
	for (i = start; i < raw.n; i += len)
		if (utf8_get((unsigned char *)raw.p + i, raw.n - i, &len) < 0) { ini->cp1252 = 1; break; }
	if (ini->cp1252) {
		for (i = start; i < raw.n; i++) {
			unsigned char c = (unsigned char)raw.p[i];
			utf8_put(&ini->text, c >= 0x80 && c < 0xA0 ? cp1252[c - 0x80] : c);
		}
	} else
		buf_add(&ini->text, raw.p + start, raw.n - start);
	ini->lf_only = strchr(ini->text.p, '\n') && !strstr(ini->text.p, "\r\n");
	free(raw.p);
}

static int ini_save(const char *file, ini_t *ini)
{
	char *path = unix_path(file);
	FILE *f = fopen(path, "wb");
	buf_t out = {0};
	size_t i, len;
	int ok;
	free(path);
	if (!f) return 0;
	buf_add(&out, "", 0);
	if (ini->bom) buf_add(&out, "\xEF\xBB\xBF", 3);
	if (ini->cp1252) {
		for (i = 0; i < ini->text.n; i += len) {
			long c = utf8_get((unsigned char *)ini->text.p + i, ini->text.n - i, &len);
			char b = c < 0 ? '?' : to_cp1252((uint32_t)c);
			if (c < 0) len = 1;
			buf_add(&out, &b, 1);
		}
	} else
		buf_add(&out, ini->text.p, ini->text.n);
	ok = fwrite(out.p, 1, out.n, f) == out.n;
	ok = fclose(f) == 0 && ok;
	free(out.p);
	return ok;
}

/* Where a section and a key stand in the text (byte offsets; -1 when missing). */
typedef struct {
	long sec_start, sec_end;  /* the section's header line up to the next header */
	long last_end;            /* end of the section's last non-blank line */
	long key_start, key_end;  /* the key's line with its line break */
	long val_start, val_len;  /* the value, trimmed and unquoted */
} find_t;

static void trim(const char *t, size_t *s, size_t *e)
{
	while (*s < *e && isspace((unsigned char)t[*s])) (*s)++;
	while (*e > *s && isspace((unsigned char)t[*e - 1])) (*e)--;
}

static void ini_find(const char *t, size_t n, const char *sec, const char *key, find_t *f)
{
	size_t pos = 0;
	int in = 0;
	f->sec_start = f->sec_end = f->last_end = f->key_start = f->key_end = -1;
	f->val_start = f->val_len = 0;
	while (pos < n) {
		size_t ls = pos, le = pos, next, s, e;
		while (le < n && t[le] != '\n') le++;
		next = le < n ? le + 1 : n;
		s = ls;
		e = le;
		trim(t, &s, &e);
		if (s < e && t[s] == '[') {
			size_t a = s + 1, b = a;
			if (in) { f->sec_end = (long)ls; return; }
			while (b < e && t[b] != ']') b++;
			trim(t, &a, &b);
			if (same(t + a, b - a, sec)) { in = 1; f->sec_start = (long)ls; f->last_end = (long)next; }
		} else if (in) {
			size_t k = s, ke;
			if (s < e) f->last_end = (long)next;
			while (k < e && t[k] != '=') k++;
			ke = k;
			trim(t, &s, &ke);
			if (key && f->key_start < 0 && k < e && same(t + s, ke - s, key)) {
				size_t vs = k + 1, ve = e;
				trim(t, &vs, &ve);
				if (ve - vs >= 2 && (t[vs] == '"' || t[vs] == '\'') && t[ve - 1] == t[vs]) { vs++; ve--; }
				f->key_start = (long)ls;
				f->key_end = (long)next;
				f->val_start = (long)vs;
				f->val_len = (long)(ve - vs);
			}
		}
		pos = next;
	}
	if (in) f->sec_end = (long)n;
}

/* The value of key in section, or the default with trailing blanks dropped (malloc'd UTF-8). */
static char *get_value(const char *sec, const char *key, const char *def, const char *file)
{
	ini_t ini;
	find_t f;
	char *r;
	size_t n;
	if (sec && key && file) {
		ini_load(file, &ini);
		ini_find(ini.text.p, ini.text.n, sec, key, &f);
		if (f.key_start >= 0) {
			r = strndup(ini.text.p + f.val_start, (size_t)f.val_len);
			free(ini.text.p);
			return r;
		}
		free(ini.text.p);
	}
	r = strdup(def ? def : "");
	n = strlen(r);
	while (n > 0 && r[n - 1] == ' ') r[--n] = 0;
	return r;
}

/* Sets key in section (creating file, section and key); a null value removes the key, a
   null key the whole section. */
static int write_value(const char *sec, const char *key, const char *val, const char *file)
{
	ini_t ini;
	find_t f;
	buf_t out = {0};
	const char *nl, *t;
	long at, cut;
	int ok;
	if (!sec || !file) return 0;
	ini_load(file, &ini);
	t = ini.text.p;
	nl = ini.lf_only ? "\n" : "\r\n";
	ini_find(t, ini.text.n, sec, key, &f);
	if (!key) { at = f.sec_start; cut = f.sec_end; }
	else if (f.key_start >= 0) { at = f.key_start; cut = f.key_end; }
	else if (!val) { at = cut = -1; }
	else if (f.sec_start >= 0) { at = cut = f.last_end; }
	else { at = cut = (long)ini.text.n; }
	if (at < 0) { free(ini.text.p); return 1; }
	buf_add(&out, t, (size_t)at);
	if (key && val) {
		if (at > 0 && t[at - 1] != '\n') buf_str(&out, nl);
		if (f.sec_start < 0) { buf_str(&out, "["); buf_str(&out, sec); buf_str(&out, "]"); buf_str(&out, nl); }
		buf_str(&out, key);
		buf_str(&out, "=");
		buf_str(&out, val);
		buf_str(&out, nl);
	}
	buf_add(&out, t + cut, ini.text.n - (size_t)cut);
	free(ini.text.p);
	ini.text = out;
	ok = ini_save(file, &ini);
	free(out.p);
	return ok;
}

static int copy_a(const char *v, char *out, int size)
{
	size_t n = strlen(v);
	if (!out || size <= 0) return 0;
	if (n > (size_t)size - 1) {
		n = (size_t)size - 1;
		while (n > 0 && ((unsigned char)v[n] & 0xC0) == 0x80) n--;
	}
	memcpy(out, v, n);
	out[n] = 0;
	return (int)n;
}

static char *from_utf16(const uint16_t *w)
{
	buf_t b = {0};
	if (!w) return NULL;
	buf_add(&b, "", 0);
	for (; *w; w++) {
		uint32_t c = *w;
		if (c >= 0xD800 && c < 0xDC00 && w[1] >= 0xDC00 && w[1] < 0xE000) {
			c = 0x10000 + ((c - 0xD800) << 10) + (w[1] - 0xDC00);
			w++;
		}
		utf8_put(&b, c);
	}
	return b.p;
}

static int copy_w(const char *v, uint16_t *out, int size)
{
	size_t i, len, vn = strlen(v);
	int n = 0;
	if (!out || size <= 0) return 0;
	for (i = 0; i < vn; i += len) {
		long c = utf8_get((const unsigned char *)v + i, vn - i, &len);
		if (c < 0) { c = '?'; len = 1; }
		if (c >= 0x10000) {
			if (n + 2 > size - 1) break;
			out[n++] = (uint16_t)(0xD800 + ((c - 0x10000) >> 10));
			out[n++] = (uint16_t)(0xDC00 + ((c - 0x10000) & 0x3FF));
		} else {
			if (n + 1 > size - 1) break;
			out[n++] = (uint16_t)c;
		}
	}
	out[n] = 0;
	return n;
}

EXPORT int GetPrivateProfileStringA(const char *lpAppName, const char *lpKeyName,
	const char *lpDefault, char *lpReturnedString, int nSize, const char *lpFileName)
{
	char *v = get_value(lpAppName, lpKeyName, lpDefault, lpFileName);
	int n = copy_a(v, lpReturnedString, nSize);
	free(v);
	return n;
}

EXPORT int GetPrivateProfileString(const char *lpAppName, const char *lpKeyName,
	const char *lpDefault, char *lpReturnedString, int nSize, const char *lpFileName)
{
	return GetPrivateProfileStringA(lpAppName, lpKeyName, lpDefault, lpReturnedString, nSize, lpFileName);
}

EXPORT int GetPrivateProfileStringW(const uint16_t *lpAppName, const uint16_t *lpKeyName,
	const uint16_t *lpDefault, uint16_t *lpReturnedString, int nSize, const uint16_t *lpFileName)
{
	char *sec = from_utf16(lpAppName), *key = from_utf16(lpKeyName);
	char *def = from_utf16(lpDefault), *file = from_utf16(lpFileName);
	char *v = get_value(sec, key, def, file);
	int n = copy_w(v, lpReturnedString, nSize);
	free(sec); free(key); free(def); free(file); free(v);
	return n;
}

EXPORT int WritePrivateProfileStringA(const char *lpAppName, const char *lpKeyName,
	const char *lpString, const char *lpFileName)
{
	return write_value(lpAppName, lpKeyName, lpString, lpFileName);
}

EXPORT int WritePrivateProfileString(const char *lpAppName, const char *lpKeyName,
	const char *lpString, const char *lpFileName)
{
	return write_value(lpAppName, lpKeyName, lpString, lpFileName);
}

EXPORT int WritePrivateProfileStringW(const uint16_t *lpAppName, const uint16_t *lpKeyName,
	const uint16_t *lpString, const uint16_t *lpFileName)
{
	char *sec = from_utf16(lpAppName), *key = from_utf16(lpKeyName);
	char *val = from_utf16(lpString), *file = from_utf16(lpFileName);
	int r = write_value(sec, key, val, file);
	free(sec); free(key); free(val); free(file);
	return r;
}

/*
 * 020 shows and hides the console of its sync worker. Under Mono the program writes to the
 * terminal it was started from, which is no window of its own: there is no console window
 * (NULL), and none is made (FALSE, as Windows answers a process that has its console already).
 */
EXPORT void *GetConsoleWindow(void)
{
	return NULL;
}

EXPORT int AllocConsole(void)
{
	return 0;
}
