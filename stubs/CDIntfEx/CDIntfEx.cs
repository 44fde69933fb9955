// Stand-in for the CDIntfEx PDF printer driver interface (CDIntfExClass, COM). There is no printer
// driver here: DriverInit names the driver's printer, SetDefaultPrinter makes it the process's
// default (the previous one is kept) and RestoreDefaultPrinter/DriverEnd undo that.
using System;

namespace CDIntfEx
{
    public class CDIntfExClass
    {
        string printer;
        string previousDefault;
        bool isDefault;

        public string DefaultPrinterName { get; private set; }

        public void DriverInit(string printerName) { printer = printerName; }

        public void SetDefaultPrinter()
        {
            if (printer == null) throw new InvalidOperationException("DriverInit was not called");
            if (!isDefault) { previousDefault = DefaultPrinterName; DefaultPrinterName = printer; isDefault = true; }
        }

        public void RestoreDefaultPrinter()
        {
            if (isDefault) { DefaultPrinterName = previousDefault; isDefault = false; }
        }

        public void DriverEnd() { RestoreDefaultPrinter(); printer = null; }
    }
}
