#!/usr/bin/env bash
# Windows host stand-in: runs COMMAND... (mono WindowsTweaker.exe, or the test runner) as if on a
# Windows 10 machine, in a sandbox folder. It stands in for what Windows itself gives the program:
#   - the registry: Mono's emulated registry, HKCU under $HOME/.mono/registry and HKLM under
#     $MONO_REGISTRY_PATH, seeded with what the program reads of a Windows 10 machine;
#   - the Windows API DLLs (kernel32, psapi, user32, advapi32, ntdll): win32-stand-in.c, built
#     here with gcc and mapped in by $HOME/.mono/config;
#   - Windows' command-line programs: stubs/bin (netsh, dism.exe, rundll32.exe) put first on PATH;
#   - Windows' folders: %SystemRoot%, %SystemDrive%, %ProgramData%, TEMP, LocalAppData.
# WT_SANDBOX names the sandbox folder to use and keep (made if missing); without it a fresh one
# is made and removed when COMMAND ends. Usage: stubs/windows-host.sh COMMAND [ARG...]
set -euo pipefail
stubs=$(cd "$(dirname "$0")" && pwd)
if [ -n "${WT_SANDBOX:-}" ]; then sandbox=$(mkdir -p "$WT_SANDBOX" && cd "$WT_SANDBOX" && pwd); keep=1
else sandbox=$(mktemp -d /tmp/wt-sandbox.XXXXXX); keep=0; fi

export HOME="$sandbox/home" MONO_REGISTRY_PATH="$sandbox/registry" MONO_IOMAP=all
export SystemRoot="$sandbox/Windows" windir="$sandbox/Windows" SystemDrive="$sandbox/C"
export ProgramData="$sandbox/ProgramData" TMPDIR="$sandbox/Temp" TEMP="$sandbox/Temp" TMP="$sandbox/Temp"
export XDG_DATA_HOME="$HOME/.local/share" LOCALAPPDATA="$HOME/.local/share"
export PATH="$stubs/bin:$PATH" WT_STUB_LOG="$sandbox/commands.log"
mkdir -p "$HOME/.mono" "$TMPDIR" "$LOCALAPPDATA" "$ProgramData" "$SystemDrive"
# The folders Disk Cleanup cleans, empty: tests and tries put their own files in.
mkdir -p "$SystemRoot"/{Temp,Prefetch,SoftwareDistribution/Download,SoftwareDistribution/DeliveryOptimization} \
  "$SystemDrive/\$Recycle.Bin" "$ProgramData"/Microsoft/Windows/WER/{ReportArchive,ReportQueue} \
  "$LOCALAPPDATA"/{Microsoft/Windows/INetCache,"Google/Chrome/User Data/Default/Cache"} \
  "$LOCALAPPDATA"/{"Microsoft/Edge/User Data/Default/Cache","BraveSoftware/Brave-Browser/User Data/Default/Cache"} \
  "$LOCALAPPDATA/Mozilla/Firefox/Profiles/default/cache2"

# A registry value, seeded only where the key has no values yet: hive key name type value.
seed() {
  local dir="$1/$(echo "$2" | tr 'A-Z\\' 'a-z/')"
  [ -f "$dir/values.xml" ] && return 0
  mkdir -p "$dir"
  printf '<values>%s</values>\n' "$3" > "$dir/values.xml"
}
hklm="$MONO_REGISTRY_PATH/LocalMachine"
seed "$hklm" 'SOFTWARE\Microsoft\Windows NT\CurrentVersion' \
  '<value name="ProductName" type="string">Windows 10 Pro</value><value name="CurrentBuildNumber" type="string">19045</value><value name="CurrentMajorVersionNumber" type="int">10</value><value name="RegisteredOwner" type="string">User</value><value name="RegisteredCompany" type="string"></value>'
seed "$hklm" 'SYSTEM\CurrentControlSet\Services\Tcpip\Parameters\Interfaces\{4D36E972-E325-11CE-BFC1-08002BE10318}' \
  '<value name="EnableDHCP" type="int">1</value>'

# The Windows API stand-in, mapped in for every DLL the program imports.
lib="$sandbox/libwin32-stand-in.so"
[ -f "$lib" ] || gcc -shared -fPIC -O2 -o "$lib" "$stubs/win32-stand-in.c"
{
  echo '<configuration>'
  for dll in kernel32 psapi user32 advapi32 ntdll; do echo "  <dllmap dll=\"i:$dll.dll\" target=\"$lib\"/>"; done
  echo '</configuration>'
} > "$HOME/.mono/config"

set +e
"$@"
rc=$?
[ "$keep" = 1 ] || rm -rf "$sandbox"
exit $rc
