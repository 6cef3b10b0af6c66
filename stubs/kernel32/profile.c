/*
 * Stands in for kernel32.dll's GetPrivateProfileString and WritePrivateProfileString, the two
 * calls IniSettingsService makes (Settings.ini, PdfSeting.INI). Mono has no kernel32; the build
 * compiles this file into libkernel32.so beside BrabeLor.exe, and the <dllmap> in
 * BrabeLor.exe.config sends "kernel32.dll" here.
 *
 * Mono hands CharSet.Auto strings over as UTF-8, and the result StringBuilder as a buffer of
 * size + 1 bytes, so size counts bytes here: a value is cut to at most size - 1 bytes, never
 * inside a character (for ASCII values, size - 1 characters, as on Windows).
 *
 * INI rules kept from Windows: "[section]" lines and "key=value" lines, names found without
 * regard to case, blanks around names and values ignored, the default handed back when the file,
 * section or key is missing, and a write that changes only the one line it needs (creating the
 * file, the section or the key as needed) and leaves every other line as it was.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

/* The whole file as lines; each line keeps its own ending so unchanged lines are written back
 * byte for byte. */
typedef struct {
    char **lines;
    size_t count;
} ini_file;

static void free_file(ini_file *file)
{
    for (size_t i = 0; i < file->count; i++) free(file->lines[i]);
    free(file->lines);
}

static int read_file(const char *path, ini_file *file)
{
    file->lines = NULL;
    file->count = 0;
    FILE *f = fopen(path, "rb");
    if (!f) return 0;
    char *line = NULL;
    size_t capacity = 0;
    ssize_t length;
    while ((length = getline(&line, &capacity, f)) != -1) {
        file->lines = realloc(file->lines, (file->count + 1) * sizeof(char *));
        file->lines[file->count++] = strndup(line, (size_t)length);
    }
    free(line);
    fclose(f);
    return 1;
}

/* Points at the text between leading and trailing blanks (line endings included) and returns its
 * length. */
static size_t trimmed(const char *text, size_t length, const char **start)
{
    while (length > 0 && isspace((unsigned char)*text)) { text++; length--; }
    while (length > 0 && isspace((unsigned char)text[length - 1])) length--;
    *start = text;
    return length;
}

static int same_name(const char *text, size_t length, const char *name)
{
    const char *start;
    const char *wanted;
    size_t wanted_length = trimmed(name, strlen(name), &wanted);
    length = trimmed(text, length, &start);
    return length == wanted_length && strncasecmp(start, wanted, length) == 0;
}

/* 1 when the line is a section header; *name and *length then give the name inside the brackets. */
static int section_of(const char *line, const char **name, size_t *length)
{
    const char *text;
    size_t text_length = trimmed(line, strlen(line), &text);
    if (text_length < 2 || text[0] != '[') return 0;
    const char *close = memchr(text, ']', text_length);
    if (!close) return 0;
    *name = text + 1;
    *length = (size_t)(close - text - 1);
    return 1;
}

/* Index of the line holding section's key, or -1; *section_line gets the header's index (or -1)
 * and *last_line the last non-blank line of the section. */
static long find_key(const ini_file *file, const char *section, const char *key,
                     long *section_line, long *last_line)
{
    int inside = 0;
    *section_line = -1;
    *last_line = -1;
    for (size_t i = 0; i < file->count; i++) {
        const char *line = file->lines[i];
        const char *name;
        size_t length;
        if (section_of(line, &name, &length)) {
            if (inside) return -1;
            inside = same_name(name, length, section);
            if (inside) *section_line = *last_line = (long)i;
            continue;
        }
        if (!inside) continue;
        const char *text;
        if (trimmed(line, strlen(line), &text) == 0) continue;
        *last_line = (long)i;
        const char *equals = strchr(line, '=');
        if (equals && same_name(line, (size_t)(equals - line), key)) return (long)i;
    }
    return -1;
}

/* Copies at most size - 1 bytes of text, stopping before a cut UTF-8 character, and returns the
 * number of characters copied. */
static int copy_result(const char *text, size_t length, char *result, int size)
{
    if (size <= 0) return 0;
    size_t limit = (size_t)size - 1;
    if (length > limit) {
        length = limit;
        while (length > 0 && ((unsigned char)text[length] & 0xC0) == 0x80) length--;
    }
    memcpy(result, text, length);
    result[length] = '\0';
    int characters = 0;
    for (size_t i = 0; i < length; i++)
        if (((unsigned char)text[i] & 0xC0) != 0x80) characters++;
    return characters;
}

int GetPrivateProfileString(const char *section, const char *key, const char *default_value,
                            char *result, int size, const char *path)
{
    ini_file file;
    const char *value = default_value ? default_value : "";
    size_t value_length = strlen(value);
    int answer;
    if (section && key && read_file(path, &file)) {
        long section_line, last_line;
        long line = find_key(&file, section, key, &section_line, &last_line);
        if (line >= 0) {
            const char *text = strchr(file.lines[line], '=') + 1;
            value_length = trimmed(text, strlen(text), &value);
        }
        answer = copy_result(value, value_length, result, size);
        free_file(&file);
        return answer;
    }
    return copy_result(value, value_length, result, size);
}

int WritePrivateProfileString(const char *section, const char *key, const char *value,
                              const char *path)
{
    if (!section || !key || !value) return 0;
    ini_file file;
    read_file(path, &file);

    size_t entry_length = strlen(key) + strlen(value) + 4;
    char *entry = malloc(entry_length);
    snprintf(entry, entry_length, "%s=%s\r\n", key, value);

    long section_line, last_line;
    long line = find_key(&file, section, key, &section_line, &last_line);
    char *header = NULL;
    if (line >= 0) {
        free(file.lines[line]);
        file.lines[line] = entry;
    } else {
        /* A new key goes right after the section's last entry, a new section at the end; the
         * line before it gets a line ending if it has none. */
        size_t at = section_line >= 0 ? (size_t)last_line + 1 : file.count;
        size_t added = section_line >= 0 ? 1 : 2;
        if (section_line < 0) {
            size_t header_length = strlen(section) + 5;
            header = malloc(header_length);
            snprintf(header, header_length, "[%s]\r\n", section);
        }
        if (at > 0) {
            char *before = file.lines[at - 1];
            size_t before_length = strlen(before);
            if (before_length == 0 || before[before_length - 1] != '\n') {
                before = realloc(before, before_length + 3);
                strcpy(before + before_length, "\r\n");
                file.lines[at - 1] = before;
            }
        }
        file.lines = realloc(file.lines, (file.count + added) * sizeof(char *));
        memmove(file.lines + at + added, file.lines + at, (file.count - at) * sizeof(char *));
        if (header) file.lines[at++] = header;
        file.lines[at] = entry;
        file.count += added;
    }

    FILE *f = fopen(path, "wb");
    int written = f != NULL;
    for (size_t i = 0; written && i < file.count; i++)
        written = fputs(file.lines[i], f) >= 0;
    if (f && fclose(f) != 0) written = 0;
    free_file(&file);
    return written;
}
