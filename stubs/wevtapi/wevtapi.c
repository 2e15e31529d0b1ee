/* Stand-in for wevtapi.dll, the Windows Event Log service's API, built as libwevtapi.so so that
 * Mono loads it in place of wevtapi.dll. It serves the events of one file of Windows event XML
 * (<Event> elements in the Windows event schema, each with its xmlns), named by the environment
 * variable WEVTAPI_EVENTS; the channels are the <Channel> values in it. Only the functions the
 * Eventing6 wrapper calls are here. Strings are UTF-16, as Mono marshals CharSet.Unicode, and
 * errors go to errno, which Mono reads as the last Win32 error. libxml2 does the XML and XPath. */
#include <errno.h>
#include <pthread.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <libxml/parser.h>
#include <libxml/tree.h>
#include <libxml/xpath.h>
#include <libxml/xpathInternals.h>

#define ERROR_INVALID_PARAMETER 87
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_NO_MORE_ITEMS 259
#define ERROR_EVT_INVALID_QUERY 15001
#define ERROR_EVT_CHANNEL_NOT_FOUND 15007
#define ERROR_EVT_MESSAGE_NOT_FOUND 15027
#define EvtQueryChannelPath 0x1
#define EvtRenderEventXml 1
#define EvtFormatMessageEvent 1

typedef uint16_t WCHAR;
typedef struct { xmlNodePtr shown, bare; char *channel, *message; } event_t;
enum { QUERY, EVENT, CHANNELS };
typedef struct { int kind, pos, count; int *items; } handle_t;

static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static int loaded;
static xmlDocPtr shownDoc, bareDoc; /* bareDoc: a copy without namespaces, for XPath */
static event_t *events;
static int nevents;

static int fail(int code) { errno = code; return 0; }
static void quiet(void *ctx, const char *msg, ...) { }

static char *to_utf8(const WCHAR *s)
{
    size_t n = 0, o = 0;
    while (s[n]) n++;
    char *r = malloc(n * 3 + 1);
    for (size_t i = 0; i < n; i++) {
        uint32_t c = s[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n) c = 0x10000 + ((c - 0xD800) << 10) + (s[++i] - 0xDC00);
        if (c < 0x80) r[o++] = c;
        else if (c < 0x800) { r[o++] = 0xC0 | c >> 6; r[o++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { r[o++] = 0xE0 | c >> 12; r[o++] = 0x80 | (c >> 6 & 0x3F); r[o++] = 0x80 | (c & 0x3F); }
        else { r[o++] = 0xF0 | c >> 18; r[o++] = 0x80 | (c >> 12 & 0x3F); r[o++] = 0x80 | (c >> 6 & 0x3F); r[o++] = 0x80 | (c & 0x3F); }
    }
    r[o] = 0;
    return r;
}

/* Copies s as UTF-16 into buffer (size in WCHARs); the size needed goes to *used. */
static int put_utf16(const char *s, uint32_t size, WCHAR *buffer, uint32_t *used)
{
    WCHAR *w = malloc((strlen(s) + 1) * sizeof(WCHAR));
    uint32_t n = 0;
    for (const unsigned char *p = (const unsigned char *)s; *p;) {
        uint32_t c = *p++;
        if (c >= 0xF0) { c = (c & 7) << 18 | (p[0] & 0x3F) << 12 | (p[1] & 0x3F) << 6 | (p[2] & 0x3F); p += 3; }
        else if (c >= 0xE0) { c = (c & 0xF) << 12 | (p[0] & 0x3F) << 6 | (p[1] & 0x3F); p += 2; }
        else if (c >= 0xC0) { c = (c & 0x1F) << 6 | (p[0] & 0x3F); p += 1; }
        if (c >= 0x10000) { c -= 0x10000; w[n++] = 0xD800 + (c >> 10); w[n++] = 0xDC00 + (c & 0x3FF); }
        else w[n++] = c;
    }
    w[n++] = 0;
    if (used) *used = n;
    int ok = buffer && size >= n;
    if (ok) memcpy(buffer, w, n * sizeof(WCHAR));
    free(w);
    return ok ? (errno = 0, 1) : fail(ERROR_INSUFFICIENT_BUFFER);
}

static void strip_ns(xmlNodePtr n)
{
    for (; n; n = n->next) {
        n->ns = NULL;
        if (n->type == XML_ELEMENT_NODE) strip_ns(n->children);
    }
}

static xmlNodePtr child(xmlNodePtr n, const char *name)
{
    for (n = n ? n->children : NULL; n; n = n->next)
        if (n->type == XML_ELEMENT_NODE && !strcmp((const char *)n->name, name)) return n;
    return NULL;
}

static char *text(xmlNodePtr n) { return n ? (char *)xmlNodeGetContent(n) : NULL; }

static void load(void)
{
    if (loaded) return;
    loaded = 1;
    const char *file = getenv("WEVTAPI_EVENTS");
    if (!file || !(shownDoc = xmlReadFile(file, NULL, XML_PARSE_NONET | XML_PARSE_NOBLANKS))) return;
    bareDoc = xmlCopyDoc(shownDoc, 1);
    strip_ns(xmlDocGetRootElement(bareDoc));
    xmlNodePtr a = xmlDocGetRootElement(shownDoc)->children, b = xmlDocGetRootElement(bareDoc)->children;
    for (; a && b; a = a->next, b = b->next) {
        if (a->type != XML_ELEMENT_NODE || strcmp((const char *)a->name, "Event")) continue;
        events = realloc(events, (nevents + 1) * sizeof(event_t));
        event_t *e = &events[nevents++];
        e->shown = a;
        e->bare = b;
        e->channel = text(child(child(b, "System"), "Channel"));
        e->message = text(child(child(b, "RenderingInfo"), "Message"));
    }
}

static int channel_exists(const char *channel)
{
    for (int i = 0; i < nevents; i++)
        if (events[i].channel && !strcmp(events[i].channel, channel)) return 1;
    return 0;
}

/* band(a, b): true where the two numbers share a bit; keyword text such as 0x8020000000000000 is
 * read as hexadecimal, since a double would lose its low bits. */
static void band(xmlXPathParserContextPtr ctxt, int nargs)
{
    if (nargs != 2) { xmlXPathSetArityError(ctxt); return; }
    double d = xmlXPathPopNumber(ctxt);
    uint64_t mask = d >= 18446744073709551615.0 ? UINT64_MAX : (uint64_t)d;
    xmlChar *s = xmlXPathPopString(ctxt);
    uint64_t value = strtoull((const char *)s, NULL, 0);
    xmlFree(s);
    xmlXPathReturnBoolean(ctxt, (value & mask) != 0);
}

/* Marks (or, for a Suppress, unmarks) the events of channel that the XPath selects. */
static int apply(const char *channel, const char *xpath, char *match, char value)
{
    if (!channel_exists(channel)) return fail(ERROR_EVT_CHANNEL_NOT_FOUND);
    xmlSetGenericErrorFunc(NULL, quiet);
    xmlXPathCompExprPtr comp = xmlXPathCompile((const xmlChar *)xpath);
    if (!comp) return fail(ERROR_EVT_INVALID_QUERY);
    xmlXPathContextPtr ctx = xmlXPathNewContext(bareDoc);
    xmlXPathRegisterFunc(ctx, (const xmlChar *)"band", band);
    ctx->node = xmlDocGetRootElement(bareDoc);
    xmlXPathObjectPtr r = xmlXPathCompiledEval(comp, ctx);
    int ok = r && r->type == XPATH_NODESET;
    for (int j = 0; ok && r->nodesetval && j < r->nodesetval->nodeNr; j++)
        for (int i = 0; i < nevents; i++)
            if (events[i].bare == r->nodesetval->nodeTab[j] && events[i].channel && !strcmp(events[i].channel, channel))
                match[i] = value;
    xmlXPathFreeObject(r);
    xmlXPathFreeContext(ctx);
    xmlXPathFreeCompExpr(comp);
    return ok ? 1 : fail(ERROR_EVT_INVALID_QUERY);
}

/* A structured query: each Select and Suppress names its channel; Query/@Path is not read. */
static int apply_query_list(const char *xml, char *match)
{
    xmlDocPtr q = xmlReadMemory(xml, strlen(xml), NULL, NULL, XML_PARSE_NONET | XML_PARSE_NOERROR | XML_PARSE_NOWARNING);
    xmlNodePtr root = q ? xmlDocGetRootElement(q) : NULL;
    int ok = root && !strcmp((const char *)root->name, "QueryList") ? 1 : fail(ERROR_EVT_INVALID_QUERY);
    for (int pass = 0; pass < 2 && ok; pass++)
        for (xmlNodePtr query = root->children; query && ok; query = query->next)
            for (xmlNodePtr n = query->children; n && ok; n = n->next) {
                if (n->type != XML_ELEMENT_NODE || strcmp((const char *)n->name, pass ? "Suppress" : "Select")) continue;
                char *path = (char *)xmlGetProp(n, (const xmlChar *)"Path"), *xpath = text(n);
                ok = path && xpath ? apply(path, xpath, match, !pass) : fail(ERROR_EVT_INVALID_QUERY);
                xmlFree(path);
                xmlFree(xpath);
            }
    xmlFreeDoc(q);
    return ok;
}

static handle_t *new_handle(int kind, int count)
{
    handle_t *h = calloc(1, sizeof(handle_t));
    h->kind = kind;
    h->items = calloc(count + 1, sizeof(int));
    return h;
}

void *EvtQuery(void *session, const WCHAR *path, const WCHAR *query, uint32_t flags)
{
    pthread_mutex_lock(&lock);
    load();
    char *p = path ? to_utf8(path) : NULL, *q = query ? to_utf8(query) : strdup("*");
    char *match = calloc(nevents + 1, 1);
    int ok;
    if (q[0] == '<') ok = apply_query_list(q, match);
    else if (!(flags & EvtQueryChannelPath) || !p) ok = fail(ERROR_INVALID_PARAMETER);
    else ok = apply(p, q, match, 1);
    handle_t *h = NULL;
    if (ok) {
        h = new_handle(QUERY, nevents);
        for (int i = 0; i < nevents; i++)
            if (match[i]) h->items[h->count++] = i;
        errno = 0;
    }
    free(match);
    free(p);
    free(q);
    pthread_mutex_unlock(&lock);
    return h;
}

int EvtNext(handle_t *results, uint32_t size, void **out, uint32_t timeout, uint32_t flags, uint32_t *returned)
{
    pthread_mutex_lock(&lock);
    uint32_t n = 0;
    for (; n < size && results->pos < results->count; n++) {
        handle_t *e = new_handle(EVENT, 1);
        e->items[0] = results->items[results->pos++];
        out[n] = e;
    }
    *returned = n;
    pthread_mutex_unlock(&lock);
    return n ? (errno = 0, 1) : fail(ERROR_NO_MORE_ITEMS);
}

int EvtRender(void *context, handle_t *fragment, uint32_t flags, uint32_t size, void *buffer, uint32_t *used, uint32_t *count)
{
    if (flags != EvtRenderEventXml || !fragment || fragment->kind != EVENT) return fail(ERROR_INVALID_PARAMETER);
    pthread_mutex_lock(&lock);
    xmlBufferPtr b = xmlBufferCreate();
    xmlNodeDump(b, shownDoc, events[fragment->items[0]].shown, 0, 0);
    int ok = put_utf16((const char *)xmlBufferContent(b), size / sizeof(WCHAR), buffer, used);
    *used *= sizeof(WCHAR);
    if (count) *count = 0;
    xmlBufferFree(b);
    pthread_mutex_unlock(&lock);
    return ok;
}

int EvtFormatMessage(void *metadata, handle_t *event, uint32_t id, uint32_t nvalues, void *values, uint32_t flags,
                     uint32_t size, WCHAR *buffer, uint32_t *used)
{
    if (flags != EvtFormatMessageEvent || !event || event->kind != EVENT) return fail(ERROR_INVALID_PARAMETER);
    const char *message = events[event->items[0]].message;
    return message ? put_utf16(message, size, buffer, used) : fail(ERROR_EVT_MESSAGE_NOT_FOUND);
}

void *EvtOpenChannelEnum(void *session, uint32_t flags)
{
    pthread_mutex_lock(&lock);
    load();
    handle_t *h = new_handle(CHANNELS, nevents);
    for (int i = 0; i < nevents; i++) {
        int seen = !events[i].channel;
        for (int j = 0; j < h->count && !seen; j++) seen = !strcmp(events[h->items[j]].channel, events[i].channel);
        if (!seen) h->items[h->count++] = i;
    }
    pthread_mutex_unlock(&lock);
    errno = 0;
    return h;
}

int EvtNextChannelPath(handle_t *channels, uint32_t size, WCHAR *buffer, uint32_t *used)
{
    if (channels->pos >= channels->count) return fail(ERROR_NO_MORE_ITEMS);
    int ok = put_utf16(events[channels->items[channels->pos]].channel, size, buffer, used);
    if (ok) channels->pos++;
    return ok;
}

int EvtClose(handle_t *h)
{
    if (h) free(h->items);
    free(h);
    errno = 0;
    return 1;
}
