#!/bin/bash
# The README's test command: builds the program and its tests, brings up the databases, runs the tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/Arrecadacao.Tests.vbproj -nologo -v q
# The stand-in servers the tests start (stubs/Bancos, Cep, Ftp, NfseWs, Protesto, Sinter, Smtp, Versao, ViaRapida), rebuilt if their source changed.
for p in Bancos Cep Ftp NfseWs Protesto Sinter Smtp Versao ViaRapida; do dotnet build stubs/$p -nologo -v q; done
if [ -x stubs/start-databases.sh ]; then stubs/start-databases.sh; fi
export MONO_IOMAP=all LANG=pt_BR
xvfb-run -a mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe tests/bin/Debug/net48/Arrecadacao.Tests.dll "$@"
