// Example: show an ActiveX control, given by its ProgID, in its own window (004 AxForms).
using System;
using System.Windows.Forms;

static class Program
{
    [STAThread]
    static int Main(string[] args)
    {
        string progId = args.Length > 0 ? args[0] : "MSCAL.Calendar";
        try
        {
            // The form shows itself when it is constructed.
            Application.Run(new AxForms.AxForm(progId));
            return 0;
        }
        catch (Exception ex)
        {
            // Without ActiveX (Mono) the ProgID can't be resolved and the constructor throws.
            Console.WriteLine("AxForm(\"" + progId + "\") failed: " + ex.GetType().Name + ": " + ex.Message);
            return 1;
        }
    }
}
