# Sourced by start.sh and run-tests.sh: the printer stand-in. Starts CUPS (unless it runs) and makes its
# PDF printer (queue PDF, printer-driver-cups-pdf) the default one; it writes the printed PDFs to ~/PDF.
LC_ALL=C lpstat -r 2>/dev/null | grep -q 'is running' || cupsd 2>/dev/null
lpstat -v PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -o printer-is-shared=no 2>/dev/null
LC_ALL=C lpstat -d 2>/dev/null | grep -q ': PDF$' || lpadmin -d PDF 2>/dev/null
