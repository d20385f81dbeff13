/*
 * Lists symbology kinds under fixed, contiguous numbers from 0 to 33, then closes with a count
 * member.
 */
namespace CalibCs
{
    public enum Sym_t {
	    /// <summary>
	    /// Each value is set explicitly, so reordering members keeps their numbers unchanged.
	    /// </summary>
	    SYM_AZTEC = 0,
	    SYM_MESA = 1,
	    SYM_CODABAR = 2,
	    SYM_CODE11 = 3,
	    SYM_CODE128 = 4,
	    SYM_CODE39 = 5,
	    SYM_CODE49 = 6,
	    SYM_CODE93 = 7,
	    SYM_COMPOSITE = 8,
	    SYM_DATAMATRIX = 9,
	    SYM_EAN8 = 10,
	    SYM_EAN13 = 11,
	    SYM_INT25 = 12,
	    SYM_MAXICODE = 13,
	    SYM_MICROPDF = 14,
	    SYM_OCR = 15,
	    SYM_PDF417 = 16,
	    SYM_POSTNET = 17,
	    SYM_QR = 18,
	    SYM_RSS = 19,
	    SYM_UPCA = 20,
	    SYM_UPCE0 = 21,
	    SYM_UPCE1 = 22,
	    SYM_ISBT = 23,
	    SYM_BPO = 24,
	    SYM_CANPOST = 25,
	    SYM_AUSPOST = 26,
	    SYM_IATA25 = 27,
	    SYM_CODABLOCK = 28,
	    SYM_JAPOST = 29,
	    SYM_PLANET = 30,
	    SYM_DUTCHPOST = 31,
	    SYM_MSI = 32,
	    SYM_TLCODE39 = 33,
	    /// <summary>
	    /// Equals the 34 members above it, so it can size per-symbology tables only while it stays
	    /// last and the values stay gap-free.
	    /// </summary>
	    NUM_SYMBOLOGIES = 34
    }
}
