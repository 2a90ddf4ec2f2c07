#!/usr/bin/env bash
# Starts the program as it runs here: builds it and the stand-in certification server, starts the
# stand-in, turns the debug stage on (the program then talks to the stand-in on this machine
# through src/App.config; it has no screen for that setting) and starts the program.
set -e
cd "$(dirname "$0")"
dotnet build src/ConvertiraPDF.vbproj -v q -nologo
dotnet build stubs/wcfSubida/wcfSubida.vbproj -v q -nologo
mono stubs/wcfSubida/bin/Debug/net48/wcfSubida.exe &
trap "kill $!" EXIT
csharp -e 'Microsoft.Win32.Registry.CurrentUser.CreateSubKey(@"Software\Convertir a PDF\Configuracion").SetValue("Flag etapa depuracion", "True");'
mono src/bin/Debug/net48/ConvertiraPDF.exe
