#!/usr/bin/env bash
# Lays out a run of the launcher in <run> (default /tmp/launcher-run):
#   Client/Bin        the launcher build output, LauncherSetting.xml (the -i: setting) and the client-side child stand-ins
#   Client/Env        the locale list NorreRa reads, and where the proxy settings (Proxy.xml) are kept
#   Client/Localize   the message workbook NorreRa reads
#   ProductsInfo      the files -pi:/-nlm read: InstallDir (the RIP folder) and BinDir (its Bin folder), one path a line
#   Rip, Rip/Bin      the RIP-side child stand-ins, and Camlink2.exe (002_Project1's build output) when it is built
#   ntweb             NTWEBCLIENT_DIR of the native NtWebClientCom stand-in (its registry entries; it keeps no licence
#                     store: its licence is always that of a never activated machine); the log goes to Client/Log
#   unitMDC           a process of that name stands for the running device manager that -m:rl7exe waits for:
#                     start "<run>/unitMDC 120 &" first (it only sleeps)
# Build outputs are taken from the default dotnet build folders; LAUNCHER_BIN, CHILD_BIN, CAMLINK2_BIN override them.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd); root=$(cd "$here/../.." && pwd)
run=${1:-/tmp/launcher-run}
launcher=${LAUNCHER_BIN:-$root/001_TelriVikLauncher/src/bin/Debug/net48}
children=${CHILD_BIN:-$root/stubs/ChildPrograms/bin/Debug/net48}
camlink=${CAMLINK2_BIN:-$root/002_Project1/src/bin/Debug/net48}

rm -rf "$run"
mkdir -p "$run/Client/Bin" "$run/Client/Env" "$run/Client/Localize" "$run/ProductsInfo" "$run/Rip/Bin/AppProfileManager" "$run/Rip/Printer/RL01"
cp -r "$launcher"/. "$run/Client/Bin/"
cp "$here/LauncherSetting.xml" "$run/Client/Bin/"
cp "$root/006_NorreRa/src/Localize/NorroviaLocalize.xlsx" "$run/Client/Localize/"
cp "$root/006_NorreRa/src/Env/rocaleIDList.txt" "$run/Client/Env/"
for n in AppWebcLicense AppWebcProgram AppWebcProfile AppWebcNotify ZenravikWebInfo; do cp "$children/$n.exe" "$run/Client/Bin/"; done
for n in RIP mpm3 ProfileManager; do cp "$children/$n.exe" "$run/Rip/Bin/"; done
cp "$children/RIP.exe" "$children/ProfileManager.exe" "$run/Rip/Bin/AppProfileManager/"
cp "$children/SimplePop.exe" "$run/Rip/"
cp /bin/sleep "$run/unitMDC"
if [ -f "$camlink/Camlink2.exe" ]; then cp -r "$camlink"/. "$run/Rip/"; fi
echo "$run/Rip" > "$run/ProductsInfo/InstallDir"
echo "$run/Rip/Bin" > "$run/ProductsInfo/BinDir"
echo "run folder ready: $run"
