using System;
using PX791NETVB;

static partial class Program
{
    /// <summary>PX791NETVB holds only enums: one value of each.</summary>
    static void PX791NETVBSection()
    {
        Console.WriteLine("TX_SPEED {0} = {1}", TX_SPEED.TX_11M, (int)TX_SPEED.TX_11M);
        Console.WriteLine("WEP_LENGTH {0} = {1}", WEP_LENGTH.WEP_128BIT, (int)WEP_LENGTH.WEP_128BIT);
        Console.WriteLine("NET_ACCESS_MODE {0} = {1}", NET_ACCESS_MODE.MODE_ONLY_ADHOC, (int)NET_ACCESS_MODE.MODE_ONLY_ADHOC);
    }
}
