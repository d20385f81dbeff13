namespace ObrLibVB
{
    /// <summary>
    /// The scanner's whole option table, as Api.OBRGetAllOptions and Api.OBRSetAllOptions pack and
    /// unpack it: Code, the symbology blocks of six bytes each (enable, min, max, out format,
    /// check digit, check char), Resv, the eight single bytes Type to Dumy, then the Int32 values
    /// cmp_ct to dwDecodeLevel.
    /// </summary>
    public class M_TBL
    {
        /// <summary>Buffer size in bytes: the packed fields take 4 + 15 x 6 + 2 + 8 + 48 = 152; the buffer has 4 bytes to spare.</summary>
        public readonly int length = 156;

        public int Code;
        public byte[] Cd39 = new byte[6];
        public byte[] Nw7 = new byte[6];
        public byte[] Wpcea = new byte[6];
        public byte[] Wpce = new byte[6];
        public byte[] Upcea = new byte[6];
        public byte[] Upce = new byte[6];
        public byte[] Idsf = new byte[6];
        public byte[] Itrf = new byte[6];
        public byte[] Cd93 = new byte[6];
        public byte[] Cd128 = new byte[6];
        public byte[] Msi = new byte[6];
        public byte[] Iata = new byte[6];
        public byte[] Rss14 = new byte[6];
        public byte[] RssLtd = new byte[6];
        public byte[] RssExp = new byte[6];
        /// <summary>Pads the table so the Int32 values after Dumy start on a 4-byte boundary.</summary>
        public byte[] Resv = new byte[2];
        public byte Type;
        public byte Gain;
        public byte Buzc;
        public byte Ledc;
        public byte Bufc;
        public byte Endc;
        public byte Mode;
        public byte Dumy;
        public int cmp_ct;
        public int rd_ct;
        public int scn_tm;
        public int dwFilterMode;
        public int dwFilterCnt;
        public int dwRfu1;
        public int dwVibc;
        public int dwScanningKey;
        public int dwSwing;
        public int dwFocus;
        public int dwNotification;
        public int dwDecodeLevel;
    }
}
