#!/bin/bash
# Starts the program against the stand-ins with the sample data: PostgreSQL (the SQL Server
# stand-in's server), the sample ERP databases when missing, the ERP stand-in's install folder and
# the program's settings; then the program itself, under Xvfb where there is no display.
set -e
cd "$(dirname "$0")"
pg_lsclusters -h | grep -q online || pg_ctlcluster "$(pg_lsclusters -h | awk 'NR==1{print $1}')" main start
bash stubs/bazy.sh
dotnet build src/JKRO2WZDatyW.vbproj -v q -nologo >/dev/null
optima="$PWD/.optima"
mkdir -p "$optima"
echo "Polaczenie=Data Source=localhost;Initial Catalog=CDN_KNF_Konfiguracja;User ID=optima;Password=optima" > "$optima/konfiguracja.ini"
# the settings in Mono's registry; Serwer_Haslo holds JK_Kr of the sample password
python3 - "$optima" <<'PY'
import os, sys, xml.etree.ElementTree as ET
path = os.path.expanduser("~/.mono/registry/CurrentUser/software/jk/jk_ro2wz_datyw/values.xml")
os.makedirs(os.path.dirname(path), exist_ok=True)
root = ET.parse(path).getroot() if os.path.exists(path) else ET.Element("values")
settings = {"Serwer": "localhost", "Serwer_Baza": "CDN_Firma_Demo", "Serwer_Uzytkownik": "optima", "Serwer_Haslo": "JTsrKwQD",
            "Serwer_Baza_Konfiguracyjna": "CDN_KNF_Konfiguracja", "Serwer_Klasa_Polaczenia": "SqlServer_Zastepczy.Polaczenie_SQL, Stubs",
            "Serwer_Baza_Akronim": "CDN_Firma_Demo", "Nakladka_Operator": "ADMIN", "Nakladka_Haslo": "", "Sciezka_Optima": sys.argv[1]}
for v in list(root):
    if v.get("name") in settings: root.remove(v)
for name, value in settings.items():
    ET.SubElement(root, "value", name=name, type="string").text = value
ET.ElementTree(root).write(path, encoding="utf-8")
PY
run=(mono src/bin/Debug/net48/JK_RO2WZ_DatyW.exe)
[ -n "$DISPLAY" ] || run=(xvfb-run -a -s "-screen 0 1600x900x24" "${run[@]}")
LANG=pl_PL.UTF-8 MONO_IOMAP=all exec "${run[@]}"
