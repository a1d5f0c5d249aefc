# Starts the stand-ins of stubs/ on this machine only (loopback), for .ci/run and start.sh. Sourced, with:
#   RUNDIR  folder for their state and output (database, printed documents, logs)
#   APPDIR  folder the program (or the tests) runs in: serial pty links COMn, the Ditron and CashMatic file drops
#   PIDS    array that collects their process ids, for the caller to stop them
# Needs stubs/build.sh run first (stubs/out/...).
start() { local name=$1 ready=$2; shift 2; "$@" >"$RUNDIR/$name.log" 2>&1 & PIDS+=($!)
  for i in $(seq 100); do grep -q "$ready" "$RUNDIR/$name.log" 2>/dev/null && return 0; sleep 0.2; done
  echo "stand-in $name did not start:"; cat "$RUNDIR/$name.log"; return 1; }
start sqlserver "istening" dotnet stubs/out/SqlServer/SqlServerStandIn.dll --port 14330 --db "$RUNDIR/AlviDor.sqlite" \
  --schema 002_AlviDor/src/Database/schema.sql
# the fixed https hosts (proxy 127.0.0.1:8118, its CA trusted through cert-sync); the update folder serves the
# remote-support client stand-in as supremo_client.exe
mkdir -p "$RUNDIR/web/update" && cp stubs/out/SupremoClient/supremo_client.exe "$RUNDIR/web/update/"
# one CA for all runs (~/.cache/alvidor-web): cert-sync names Mono's trusted file after the CA's subject, so a new CA
# would replace the one that a run in progress relies on
mkdir -p ~/.cache/alvidor-web && cp ~/.cache/alvidor-web/ca.* "$RUNDIR/web/" 2>/dev/null || true
start web "ready" dotnet stubs/out/WebServices/WebServices.dll --port 8118 --data "$RUNDIR/web"
cp -n "$RUNDIR/web/ca.pfx" "$RUNDIR/web/ca.pem" ~/.cache/alvidor-web/
cert-sync --quiet --user "$RUNDIR/web/ca.pem"
export http_proxy=http://127.0.0.1:8118 https_proxy=http://127.0.0.1:8118 no_proxy=127.0.0.1,localhost
export WEBSERVICES_DATA="$RUNDIR/web"   # HomeTests offers an update from its update/ folder
# the Ingenico card terminal behind IAE17 (pay_ingenico_ip/port); declines unless told APPROVE
start ingenico "in ascolto" dotnet stubs/out/IngenicoTerminal/IngenicoTerminal.dll 127.0.0.1 8093
# SF20 (Micrelec) fiscal printer, one for the kiosk's MICRELEC driver and SF20_NET: UDP, and serial on the pty linked
# at COM7 in the tests' folder (SerialPort "COM7" under Mono; the runner gets LD_PRELOAD=libserialpty.so)
start micrelec "in ascolto" dotnet stubs/out/FiscalPrinters/FiscalPrinters.dll micrelec --listen 127.0.0.2:9101 \
  --pty-link "$APPDIR/COM7" --out "$RUNDIR/micrelec"
# the other fiscal printers of reg_driver (FiscaleTests reads what they print from $FISCALI/<name>): RCH, EPSON,
# XON/XOFF (port 1471), MICRELECXONXOFF on the pty linked at COM8, DITRONWINECR watching the tests' folder
FP=stubs/out/FiscalPrinters/FiscalPrinters.dll
start rch "in ascolto" dotnet $FP rch --listen 127.0.0.1:8081 --out "$RUNDIR/rch"
start epson "in ascolto" dotnet $FP epson --listen 127.0.0.1:8082 --out "$RUNDIR/epson"
start xonxoff "in ascolto" dotnet $FP xonxoff --listen 127.0.0.1:1471 --out "$RUNDIR/xonxoff"
start xonxoffcom "su seriale" dotnet $FP xonxoff --pty-link "$APPDIR/COM8" --out "$RUNDIR/xonxoffcom"
start ditron "in attesa" dotnet $FP ditron --watch "$APPDIR" --out "$RUNDIR/ditron"
export FISCALI="$RUNDIR"
# ESC/POS ticket printers (each ticket as text in $STAMPANTI/<name>): the receipt one on 127.0.0.1:9100 and the pty
# COM9, the kitchen one on 127.0.0.3:9100 and COM10; the cash machines: CashMatic (files in the tests' folder
# C:/Cashmatic, control 127.0.0.1:8095), VNE 127.0.0.1:8091, Ditron 127.0.0.1:7409 (stubs/Devices)
DV=stubs/out/Devices/Devices.dll
export STAMPANTI="$RUNDIR/stampanti"
start cassa "in ascolto" dotnet $DV escpos --listen 127.0.0.1:9100 --pty-link "$APPDIR/COM9" --out "$STAMPANTI/cassa"
start cucina "in ascolto" dotnet $DV escpos --listen 127.0.0.3:9100 --pty-link "$APPDIR/COM10" --out "$STAMPANTI/cucina"
start cashmatic "in attesa" dotnet $DV cashmatic --folder "$APPDIR/C:/Cashmatic" --control 127.0.0.1:8095
start vne "in ascolto" dotnet $DV vne --listen 127.0.0.1:8091
start ditroncassa "in ascolto" dotnet $DV ditron --listen 127.0.0.1:7409
# the 80 mm Windows printer (printer_driver): queue AlviDor80 printing to PDF (cups-pdf: ~/PDF/*.pdf) on a CUPS
# scheduler of this run only (its files and socket in $RUNDIR/cups; Mono's printing reaches it through CUPS_SERVER)
mkdir -p "$RUNDIR/cups/etc" "$RUNDIR/cups/spool/tmp" "$RUNDIR/cups/cache" && chmod 711 "$RUNDIR"   # filters run as lp
printf 'Listen %s\n<Location />\n  Order allow,deny\n  Allow all\n</Location>\n' "$RUNDIR/cups/cups.sock" >"$RUNDIR/cups/etc/cupsd.conf"
printf '%s\n' "ServerRoot $RUNDIR/cups/etc" "RequestRoot $RUNDIR/cups/spool" "TempDir $RUNDIR/cups/spool/tmp" \
  "CacheDir $RUNDIR/cups/cache" "StateDir $RUNDIR/cups" "Printcap $RUNDIR/cups/printcap" "ErrorLog $RUNDIR/cups/error_log" \
  "AccessLog $RUNDIR/cups/access_log" "PageLog $RUNDIR/cups/page_log" >"$RUNDIR/cups/etc/cups-files.conf"
export CUPS_SERVER="$RUNDIR/cups/cups.sock"
cupsd -f -c "$RUNDIR/cups/etc/cupsd.conf" -s "$RUNDIR/cups/etc/cups-files.conf" & PIDS+=($!)
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
lpadmin -p AlviDor80 -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null
