# Sourced by tests/run-tests.sh and stubs/start-wizard.sh: lays out the stand-ins the run needs.
# 1) The report's symbol font. Under Mono 6.8 MONO_IOMAP=all does NOT map C:\windows\fonts\webdings.ttf
#    to /windows/fonts/webdings.ttf: File.Exists (which iTextSharp asks first) looks for a file
#    literally named "C:\windows\fonts\webdings.ttf" in the working directory, and the FileStream
#    then opens "C:/windows/fonts/webdings.ttf" relative to the working directory. So the run
#    folder (the working directory of the tests and of start-wizard.sh) gets both names, linked
#    straight to the Debian font.
_run="$(cd "$(dirname "${BASH_SOURCE[0]:-$0}")/.." && pwd)/out/run"
_font=/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf
mkdir -p "$_run/C:/windows/fonts"
ln -sf "$_font" "$_run/C:/windows/fonts/webdings.ttf"
ln -sf "$_font" "$_run/C:\\windows\\fonts\\webdings.ttf"
# 2) Mono's CryptoConfig lacks the XML-Encryption algorithm name of AES-256
#    (http://www.w3.org/2001/04/xmlenc#aes256-cbc) that .NET Framework has built in; 002 EncryptXml
#    writes it and ExportXMLHelper.LoadContent (001 BelviVanImporter, 007 ImportPlugin) cannot
#    decrypt the middle-ground file without it. A copy of Mono's config with that one name added,
#    used through MONO_CFG_DIR.
_monocfg="$(dirname "$_run")/monocfg"
if [ ! -f "$_monocfg/mono/4.5/machine.config" ]; then
  mkdir -p "$_monocfg" && cp -r /etc/mono "$_monocfg/"
  sed -i -e 's|</cryptoClasses>|\t<cryptoClass xmlencRijndael="System.Security.Cryptography.RijndaelManaged, mscorlib, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" />\n\t\t\t\t</cryptoClasses>|' \
         -e 's|<nameEntry name="MD4" class="monoMD4" />|&\n\t\t\t\t<nameEntry name="http://www.w3.org/2001/04/xmlenc#aes256-cbc" class="xmlencRijndael" />|' \
         "$_monocfg/mono/4.5/machine.config"
fi
export MONO_CFG_DIR="$_monocfg"
# 3) The source product's connection-manager service assemblies, in the GAC where the plug-in's
#    PluginSelectionScan looks for them, and the database stand-in with the sample companies
#    (MariaDB on 127.0.0.1, the ODBC driver names registered: needs root).
_root="$(dirname "$(dirname "$_run")")"
for _a in Simply.ConnectionManagerService Simply.ConnectionManagerServiceClient; do
  gacutil -i -f "$_root/out/gac/$_a.dll" >/dev/null
done
sh "$_root/stubs/db/start-db.sh"
# 4) The Windows shell's explorer.exe, which the final page's "open folder" link runs.
export PATH="$_root/stubs/desktop:$PATH"
