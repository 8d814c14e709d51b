/*
 * Stand-in for ovdec.dll, the program's OGG Vorbis decoder (Module1.expand, called by
 * WAVE_EXTEND2 in modWAVEPLAY.vb). expand(loadfile, writefile) decodes the OGG Vorbis file
 * loadfile into a PCM WAVE file writefile (44-byte header, 16-bit signed little-endian),
 * handing the decoding to libvorbisfile. The paths arrive in Windows form, so backslashes
 * become '/'. Nothing is written when loadfile cannot be opened.
 */
#include <stdio.h>
#include <string.h>
#include <vorbis/vorbisfile.h>

static void unix_path(char *dst, const char *src, size_t size)
{
	snprintf(dst, size, "%s", src);
	for (; *dst; dst++)
		if (*dst == '\\')
			*dst = '/';
}

static void put(unsigned char *p, unsigned long v, int n)
{
	while (n--) {
		*p++ = v & 0xFF;
		v >>= 8;
	}
}

void expand(const char *loadfile, const char *writefile)
{
	char in[4096], out[4096], buf[4096];
	unsigned char h[44];
	unsigned long data = 0;
	OggVorbis_File vf;
	vorbis_info *vi;
	FILE *f;
	long n;
	int section;

	unix_path(in, loadfile, sizeof in);
	unix_path(out, writefile, sizeof out);
	if (ov_fopen(in, &vf) != 0)
		return;
	f = fopen(out, "wb");
	if (!f) {
		ov_clear(&vf);
		return;
	}
	fseek(f, 44, SEEK_SET);
	while ((n = ov_read(&vf, buf, sizeof buf, 0, 2, 1, &section)) != 0) {
		if (n == OV_HOLE)
			continue;
		if (n < 0)
			break;
		fwrite(buf, 1, n, f);
		data += n;
	}
	vi = ov_info(&vf, -1);
	memcpy(h, "RIFF", 4);
	put(h + 4, 36 + data, 4);
	memcpy(h + 8, "WAVEfmt ", 8);
	put(h + 16, 16, 4);
	put(h + 20, 1, 2);				/* PCM */
	put(h + 22, vi->channels, 2);
	put(h + 24, vi->rate, 4);
	put(h + 28, vi->rate * vi->channels * 2, 4);	/* bytes a second */
	put(h + 32, vi->channels * 2, 2);		/* bytes a frame */
	put(h + 34, 16, 2);
	memcpy(h + 36, "data", 4);
	put(h + 40, data, 4);
	fseek(f, 0, SEEK_SET);
	fwrite(h, 1, 44, f);
	fclose(f);
	ov_clear(&vf);
}
