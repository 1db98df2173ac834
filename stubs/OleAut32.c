/*
 * Stand-in for VariantClear of OleAut32.DLL, the Windows library that ProEasy.MarshalVariant.Free
 * calls. It releases what a VARIANT holds, as the stand-in for ProEasy.DLL or Mono puts it there,
 * and leaves it VT_EMPTY. The build makes it with gcc as a shared library named OleAut32.DLL.
 */
#include <stdint.h>
#include <stdlib.h>

enum { VT_EMPTY = 0, VT_BSTR = 8, VT_DISPATCH = 9, VT_UNKNOWN = 13 };

typedef struct {
    uint16_t vt, reserved[3];
    void *value, *record;
} Variant;

typedef struct {
    long (*QueryInterface)(void *self, const void *iid, void **object);
    uint32_t (*AddRef)(void *self);
    uint32_t (*Release)(void *self);
} IUnknownVtbl;

int VariantClear(Variant *variant)
{
    /* A BSTR points past its 4-byte length prefix. */
    if (variant->vt == VT_BSTR && variant->value)
        free((char *)variant->value - 4);
    else if ((variant->vt == VT_UNKNOWN || variant->vt == VT_DISPATCH) && variant->value)
        (*(IUnknownVtbl **)variant->value)->Release(variant->value);
    variant->vt = VT_EMPTY;
    variant->value = NULL;
    return 0;
}
