# Sourced by start.sh and tests/run.sh. Builds the stand-ins, gives this machine what the program
# expects of Windows, Internet Explorer and PowerPoint (registry keys, the public folder) and starts
# the live service stand-in, which the program reaches through http_proxy.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
RUN=${RUN:-$ROOT/.run}
LIVE_PORT=${LIVE_PORT:-8791}
for project in LiveServer Installer Viewer; do
    dotnet build -nologo -v q -clp:NoSummary "$ROOT/stubs/$project" >/dev/null || return 1
done

export MONO_IOMAP=all MONO_REGISTRY_PATH=$RUN/registry public=$RUN/public
mkdir -p "$public/WELiveLib" "$RUN/server/library" "$RUN/server/updates"

key() { mkdir -p "$1"; printf '<values>\n%s\n</values>\n' "$2" > "$1/values.xml"; }
HKLM=$MONO_REGISTRY_PATH/LocalMachine
HKCU=$HOME/.mono/registry/CurrentUser
key "$HKLM/software/microsoft/internet explorer" '<value name="Version" type="string">11.0</value>'
for k in "appevents/schemes/apps/explorer/navigating/.current" "software/microsoft/windows/currentversion/internet settings/zones/2"; do
    [ -d "$HKCU/$k" ] || key "$HKCU/$k" ''
done
CLSID='{5e7a3c21-0b6d-4f0e-9c55-3d1b2a7e9f40}'
key "$HKLM/software/classes/powerpoint.application/clsid" "<value name=\"\" type=\"string\">$CLSID</value>"
key "$HKLM/software/classes/clsid/$CLSID/localserver32" "<value name=\"\" type=\"string\">&quot;$ROOT/stubs/Viewer/bin/Debug/net48/Viewer.exe&quot; /AUTOMATION</value>"

if [ ! -f "$RUN/server.pfx" ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -keyout "$RUN/key.pem" -out "$RUN/cert.pem" -days 3650 -subj /CN=uploads.example \
        -addext "subjectAltName=DNS:uploads.example,DNS:media-uploads.example,DNS:cdn.updates.example,DNS:upload.live.example" 2>/dev/null
    openssl pkcs12 -export -legacy -in "$RUN/cert.pem" -inkey "$RUN/key.pem" -out "$RUN/server.pfx" -passout pass:
fi
# The program checks the certificate of the hosts it reaches over HTTPS: Mono trusts the stand-in's.
cert-sync --quiet --user "$RUN/cert.pem" >/dev/null
mono "$ROOT/stubs/LiveServer/bin/Debug/net48/LiveServer.exe" "$LIVE_PORT" "$RUN/server" "$RUN/server.pfx" > "$RUN/server.log" 2>&1 &
LIVE_PID=$!
for i in $(seq 50); do (echo > "/dev/tcp/127.0.0.1/$LIVE_PORT") 2>/dev/null && break; sleep 0.2; done
export http_proxy=http://127.0.0.1:$LIVE_PORT
