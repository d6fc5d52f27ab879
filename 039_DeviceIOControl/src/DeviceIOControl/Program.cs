/*
 * Opens the network adapter whose interface GUID is given and prints the signal strength the
 * adapter reports.
 */
namespace DeviceIOControl
{
    class Program
    {
        static void Main(string[] args)
        {
            NDIS.MiniportDriver nd = new NDIS.MiniportDriver();
            nd.printSignalStrength(@"{A5128180-8811-451C-BBBD-2BE2F69F65C9}");
        }
    }
}
