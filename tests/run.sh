#!/usr/bin/env bash
# bash tests/run.sh: installs what is missing, builds, starts the test mail servers and runs the
# xunit tests under Mono and Xvfb. Exits with the test runner's code.
cd "$(dirname "$0")/.." || exit 1
nodig=""
for p in mono-devel xvfb xauth dovecot-pop3d python3-aiosmtpd poppler-utils xdotool; do
    dpkg -s "$p" > /dev/null 2>&1 || nodig="$nodig $p"
done
if [ -n "$nodig" ]; then
    sudo=""; [ "$(id -u)" = 0 ] || sudo=sudo
    $sudo apt-get update && DEBIAN_FRONTEND=noninteractive $sudo apt-get install -y $nodig || exit 1
fi

dotnet build tests/Tests.vbproj -nologo -v q || exit 1
pakketten=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$pakketten/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"

export VBNETEMAIL_MAIL=${VBNETEMAIL_MAIL:-/tmp/vbnetemail-mail}
trap 'bash tests/servers.sh stop' EXIT
bash tests/servers.sh start || exit 1

# The program keeps its files under "My documents", which is $HOME under Mono: a fresh one per run.
thuis=${VBNETEMAIL_HOME:-/tmp/vbnetemail-home}
rm -rf "$thuis" && mkdir -p "$thuis"
HOME=$thuis MONO_IOMAP=all xvfb-run -a mono "$runner" tests/bin/Debug/net48/Tests.exe "$@"
