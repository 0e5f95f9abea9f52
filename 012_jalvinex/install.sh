#!/bin/sh
# What a Windows installation of the presenter leaves on the machine, for 012 under Mono (run once after the
# build, as the user who starts the program): the program folder as the installation folder (HKLM
# Software\Telratro\sceye5 InstPath) with the registration program (015) in its RegisterApp folder and the page
# viewer's stand-in (stubs/sceye-viewer, which 010 opens a page with) in its app folder, and the
# .NET Framework 3.0 setup value Windows holds (the archive button needs it). Mono keeps HKLM in its own registry.
set -e
repo=$(cd "$(dirname "$0")/.." && pwd)
inst="$repo/012_jalvinex/src/bin/Debug/net48"
ln -sfn "$repo/015_SceyeRegisterApp/src/bin/Debug/net48" "$inst/RegisterApp"
ln -sfn "$repo/stubs/sceye-viewer/bin/Debug/net48" "$inst/app"
# Mono writes a key's values when the key is closed; another run reads them back, and the script fails without them.
csharp -e "var m = Microsoft.Win32.Registry.LocalMachine;
using (var k = m.CreateSubKey(@\"Software\Microsoft\NET Framework Setup\NDP\v3.0\Setup\")) k.SetValue(\"InstallSuccess\", 1);
using (var k = m.CreateSubKey(@\"Software\Telratro\sceye5\")) k.SetValue(\"InstPath\", \"$inst\");"
got=$(csharp -e "var m = Microsoft.Win32.Registry.LocalMachine;
Console.Write(m.OpenSubKey(@\"Software\Microsoft\NET Framework Setup\NDP\v3.0\Setup\").GetValue(\"InstallSuccess\") + \"|\" +
m.OpenSubKey(@\"Software\Telratro\sceye5\").GetValue(\"InstPath\"));" || true)
[ "$got" = "1|$inst" ] || { echo "install.sh: HKLM InstallSuccess and InstPath were not written ($got)" >&2; exit 1; }
