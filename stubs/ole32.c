/*
 * Stand-in for the COM run time's class registry in Windows' ole32.dll: CoRegisterClassObject and
 * CoCreateInstance only, built by gcc into libole32.so. Mono calls CoCreateInstance in "ole32.dll"
 * to create a ComImport class; it finds this library through LD_LIBRARY_PATH. The class factories
 * come from the process itself (stubs/MigV2Server registers them), as regsvr32 and the registry
 * would make them known on Windows. Only in-process objects, no apartments, no marshalling.
 */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>

typedef int32_t HRESULT;
typedef struct { uint32_t d1; uint16_t d2, d3; uint8_t d4[8]; } GUID;

/* The COM object layout: a pointer to a table of functions that take the object first. */
typedef struct Unknown Unknown;
typedef struct {
    HRESULT (*QueryInterface)(Unknown *self, const GUID *iid, void **ppv);
    uint32_t (*AddRef)(Unknown *self);
    uint32_t (*Release)(Unknown *self);
    HRESULT (*CreateInstance)(Unknown *self, Unknown *outer, const GUID *iid, void **ppv); /* IClassFactory */
} UnknownVtbl;
struct Unknown { const UnknownVtbl *vtbl; };

#define S_OK ((HRESULT)0)
#define E_POINTER ((HRESULT)0x80004003)
#define CLASS_E_NOAGGREGATION ((HRESULT)0x80040110)
#define REGDB_E_CLASSNOTREG ((HRESULT)0x80040154)

static const GUID IID_IClassFactory = {0x00000001, 0x0000, 0x0000, {0xC0, 0, 0, 0, 0, 0, 0, 0x46}};

static struct { GUID clsid; Unknown *factory; } *classes;
static uint32_t count;

HRESULT CoRegisterClassObject(const GUID *clsid, Unknown *factory, uint32_t context, uint32_t flags, uint32_t *cookie)
{
    (void)context;
    (void)flags;
    if (!clsid || !factory || !cookie)
        return E_POINTER;
    classes = realloc(classes, (count + 1) * sizeof *classes);
    classes[count].clsid = *clsid;
    classes[count].factory = factory;
    factory->vtbl->AddRef(factory);
    *cookie = ++count;
    return S_OK;
}

HRESULT CoCreateInstance(const GUID *clsid, Unknown *outer, uint32_t context, const GUID *iid, void **ppv)
{
    Unknown *factory = NULL;
    HRESULT hr = REGDB_E_CLASSNOTREG;
    uint32_t i;
    (void)context;
    if (!ppv)
        return E_POINTER;
    *ppv = NULL;
    if (outer)
        return CLASS_E_NOAGGREGATION;
    /* The latest registration of a class wins. */
    for (i = count; i-- > 0;)
        if (memcmp(&classes[i].clsid, clsid, sizeof *clsid) == 0) {
            hr = classes[i].factory->vtbl->QueryInterface(classes[i].factory, &IID_IClassFactory, (void **)&factory);
            break;
        }
    if (factory) {
        hr = factory->vtbl->CreateInstance(factory, NULL, iid, ppv);
        factory->vtbl->Release(factory);
    }
    return hr;
}
