// Stand-in for the camera service COM server "SC_sceye_service.SceyeServer" (an out-of-process Windows
// service that is not to be had here). VB's CreateObject finds this class by its ProgId.
using System.Runtime.InteropServices;

namespace SC_sceye_service
{
    [ComVisible(true), ProgId("SC_sceye_service.SceyeServer")]
    public class SceyeServer
    {
        public void getCameraDetails(ref uint pid, ref uint firmware, ref uint serialnumber)
        {
            pid = 1; firmware = 2; serialnumber = 3;
        }

        public void Dispose()
        {
        }
    }
}
