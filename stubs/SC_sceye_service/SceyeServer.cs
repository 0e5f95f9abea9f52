// Stand-in for the camera service COM server "SC_sceye_service.SceyeServer" (an out-of-process Windows
// service that is not to be had here). VB's CreateObject finds this class by its ProgId. It answers the details
// of the camera that the camera stand-in (stubs/SC_MVCam1) simulates.
using System.Runtime.InteropServices;

namespace SC_sceye_service
{
    [ComVisible(true), ProgId("SC_sceye_service.SceyeServer")]
    public class SceyeServer
    {
        public void getCameraDetails(ref uint pid, ref uint firmware, ref uint serialnumber)
        {
            pid = SC_MVCAM1Lib.SC_MVCam1.P_ID;
            firmware = SC_MVCAM1Lib.SC_MVCam1.Firmware;
            serialnumber = SC_MVCAM1Lib.SC_MVCam1.SerialNumber;
        }

        public void Dispose()
        {
        }
    }
}
