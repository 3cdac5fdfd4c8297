/* Stand-in for the schematic editor's native netlister library orusernetl, which can't be had
   here: the functions that Wirelist calls, over a plain-text design file (format in the README). */
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define TEXT 256
#define ADD(list, n) (list = realloc(list, ((n) + 1) * sizeof *list), \
	memset(&list[n], 0, sizeof *list), &list[(n)++])

typedef struct { char ref[TEXT], part[TEXT], module[TEXT]; } Part;
typedef struct { char ref[TEXT], number[TEXT], name[TEXT]; int type; } Pin;
typedef struct { char name[TEXT], letter[2]; int number, first, count; } Net;

static struct {
	char title[9][TEXT], map[8][TEXT], charset[TEXT];
	Part *parts; Pin *pins; Net *nets;
	int nparts, npins, nnets, width, pinat, pinlast, instat;
	Net *net; Pin *pin; Part *inst;
	FILE *out;
} s;

__attribute__((constructor)) static void unbuffered(void) { setvbuf(stdout, NULL, _IONBF, 0); }

static FILE *stream(int file) { return file == 0 ? stdout : file == 1 ? s.out : NULL; }

static const char *partname(const char *ref)
{
	for (int i = 0; i < s.nparts; i++)
		if (strcmp(s.parts[i].ref, ref) == 0) return s.parts[i].part;
	return "";
}

static const char *symbol(int id)
{
	static char text[TEXT];
	switch (id) {
	case 0: return s.net ? s.net->name : "";
	case 2: return s.net ? s.net->letter : "";
	case 10:
		if (!s.net) return "";
		snprintf(text, sizeof text, "%0*d", s.width, s.net->number);
		return text;
	case 3: return s.pinlast ? (s.pin ? s.pin->ref : "") : (s.inst ? s.inst->ref : "");
	case 4: return s.pin ? s.pin->number : "";
	case 5: return s.pin ? s.pin->name : "";
	case 9:
		if (!s.pin) return "";
		snprintf(text, sizeof text, "%d", s.pin->type);
		return text;
	case 7: return s.pinlast ? (s.pin ? partname(s.pin->ref) : "") : (s.inst ? s.inst->part : "");
	case 8: return s.inst ? s.inst->module : "";
	}
	return id >= 25 && id <= 33 ? s.title[id - 25] : "";
}

static void readline(char *line)
{
	static const char *titles[] = { "DocumentNumber", "DateString", "Revision", "TitleString",
		"Organization", "AddressLine1", "AddressLine2", "AddressLine3", "AddressLine4" };
	char word[TEXT] = "";
	int at = 0;
	line[strcspn(line, "\r\n")] = 0;
	if (sscanf(line, " %255s %n", word, &at) < 1 || word[0] == '#') return;
	for (int i = 0; i < 9; i++)
		if (strcmp(word, titles[i]) == 0) snprintf(s.title[i], TEXT, "%s", line + at);
	if (strcmp(word, "PART") == 0) {
		Part *p = ADD(s.parts, s.nparts);
		sscanf(line + at, "%255s %255s %255s", p->ref, p->part, p->module);
	} else if (strcmp(word, "NET") == 0) {
		Net *n = ADD(s.nets, s.nnets);
		sscanf(line + at, "%1s %255s", n->letter, n->name);
		n->number = s.nnets;
		n->first = s.npins;
	} else if (strcmp(word, "PIN") == 0 && s.nnets > 0) {
		Pin *p = ADD(s.pins, s.npins);
		sscanf(line + at, "%255s %255s %255s %d", p->ref, p->number, p->name, &p->type);
		s.nets[s.nnets - 1].count++;
	}
}

int InitNetDLL(char *source, char *dest, char *dest2, int hwnd)
{
	char line[1024], path[1024];
	FILE *in;
	size_t start = strspn(source, " \t\""), end = strlen(source);
	(void)dest2; (void)hwnd;
	if (s.out) fclose(s.out);
	free(s.parts); free(s.pins); free(s.nets);
	memset(&s, 0, sizeof s);
	while (end > start && strchr(" \t\"", source[end - 1])) end--;
	snprintf(path, sizeof path, "%.*s", (int)(end - start), source + start);
	if (!(in = fopen(path, "r"))) {
		printf("Cannot read the design '%s': %s\r\n", path, strerror(errno));
		return 1;
	}
	while (fgets(line, sizeof line, in)) readline(line);
	fclose(in);
	if (!(s.out = fopen(dest, "wb"))) {
		printf("Cannot open the output file '%s': %s\r\n", dest, strerror(errno));
		return 2;
	}
	return 0;
}

void NetDLLCleanup(void)
{
	if (s.out) fclose(s.out);
	s.out = NULL;
}

void WriteString(int file, char *text)
{
	if (stream(file)) fputs(text, stream(file));
}

void WriteCrLf(int file) { WriteString(file, "\r\n"); }

void WriteSymbol(int file, int id) { WriteString(file, (char *)symbol(id)); }

void CopySymbol(int id, char *buffer) { snprintf(buffer, TEXT, "%s", symbol(id)); }

int SymbolLength(int id) { return (int)strlen(symbol(id)); }

int GetStandardSymbol(int id)
{
	if (id == 2 && s.net) return (unsigned char)s.net->letter[0];
	return id == 9 && s.pin ? s.pin->type : 0;
}

int SetNumberWidth(int width)
{
	s.width = width;
	return 0;
}

int PadSpaces(char *buffer, int count)
{
	int length = (int)strlen(buffer), added = length < count ? count - length : 0;
	memset(buffer + length, ' ', added);
	buffer[count] = 0;
	return added;
}

int CLen(char *text) { return (int)strlen(text); }

int SetCharSet(char *chars)
{
	snprintf(s.charset, TEXT, "%s", chars);
	return 0;
}

int SymbolInCharSet(char *text) { return strspn(text, s.charset) == strlen(text); }

void SetPinMap(int index, char *label)
{
	if (index >= 0 && index < 8) snprintf(s.map[index], TEXT, "%s", label);
}

int WriteMap(int file, int index)
{
	if (index < 0 || index >= 8) return 0;
	WriteString(file, s.map[index]);
	return (int)strlen(s.map[index]);
}

int GetNetCount(void) { return s.nnets; }

void MakeNetCurrent(int index)
{
	s.net = index >= 0 && index < s.nnets ? &s.nets[index] : NULL;
	s.pin = NULL;
}

static int takepin(int at)
{
	if (!s.net || at >= s.net->count) return 0;
	s.pinat = at;
	s.pin = &s.pins[s.net->first + at];
	s.pinlast = 1;
	return 1;
}

int FirstNetPin(void) { return takepin(0); }

int NextNetPin(void) { return s.pin ? takepin(s.pinat + 1) : 0; }

int LoadInstance(void)
{
	s.inst = s.instat < s.nparts ? &s.parts[s.instat++] : NULL;
	s.pinlast = 0;
	return s.inst != NULL;
}

static int byname(const void *a, const void *b)
{
	const Net *x = a, *y = b;
	int order = strcmp(x->name, y->name);
	return order ? order : x->number - y->number;
}

void SortNets(void)
{
	qsort(s.nets, s.nnets, sizeof *s.nets, byname);
	s.net = NULL;
	s.pin = NULL;
}

int InsertFileInPM(char *name)
{
	printf("Inserted %s into the project\r\n", name);
	return 0;
}
