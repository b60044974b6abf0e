/* Stands in for Aditya32.dll, the broker's native broadcast decompressor (not in the repo, Windows only):
   do_decompress as TcpWraper declares it, handing on to LZO1X from Debian's liblzo2.
   Its return codes are LZO's: -4 (input overrun) and -6 (lookbehind overrun) tell the caller the frame
   was not compressed. do_compress, the same codec the other way, is for the stand-in servers. */
#include <stdlib.h>
#include <lzo/lzo1x.h>

/* out holds in_len * 50 + 1 bytes (the caller's buffer); *out_len, a short, gets at most 32767. */
short do_decompress(const unsigned char *in, short in_len, unsigned char *out, short *out_len)
{
    lzo_uint len = (lzo_uint)in_len * 50 + 1;
    int rc;
    if (len > 32767) len = 32767;
    if (lzo_init() != LZO_E_OK) return LZO_E_ERROR;
    rc = lzo1x_decompress_safe(in, (lzo_uint)in_len, out, &len, NULL);
    *out_len = (short)len;
    return (short)rc;
}

/* out holds in_len + in_len / 16 + 67 bytes; in_len up to 30000 keeps *out_len within a short. */
short do_compress(const unsigned char *in, short in_len, unsigned char *out, short *out_len)
{
    lzo_uint len = 0;
    int rc;
    void *wrkmem = malloc(LZO1X_1_MEM_COMPRESS);
    if (wrkmem == NULL || lzo_init() != LZO_E_OK) { free(wrkmem); return LZO_E_ERROR; }
    rc = lzo1x_1_compress(in, (lzo_uint)in_len, out, &len, wrkmem);
    free(wrkmem);
    *out_len = (short)len;
    return (short)rc;
}
