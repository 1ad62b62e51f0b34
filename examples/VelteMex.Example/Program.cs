// Example: prints an HTML file with PrintHtml and builds a small report with ReportLayout,
// writing each result code. Usage: VelteMex.Example.exe [file.html] [licence key]
using System;
using System.IO;
using VelteMex.PrintHtml_NET;
using VelteMex.ReportLayout_NET;

class Program
{
    static void Main(string[] args)
    {
        // With no arguments, the page is sample.html beside the program, and a missing key is
        // passed as an empty string.
        string file = args.Length > 0 ? args[0] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.html");
        string key = args.Length > 1 ? args[1] : "";

        // Every call's return value is printed and none is checked, so a failing step does not
        // stop the later ones.
        Console.WriteLine("PrintHtml.Print: " + new PrintHtml().Print(file, key));

        // The report calls nest: Create, then Begin, then a table holding one row of two cells.
        // Each Begin is closed by its End in reverse order, and Execute and Destroy come last.
        ReportLayout report = new ReportLayout();
        Console.WriteLine("Create: " + report.Create(key));
        Console.WriteLine("Begin: " + report.Begin("Example report"));
        Console.WriteLine("AddText: " + report.AddText("Daily sales", (int)ReportLayout.CELL_ALIGN.ALIGN_CENTER, "Arial", 12, 1, 0));
        Console.WriteLine("BeginTable: " + report.BeginTable(100, 1));
        Console.WriteLine("BeginTableRow: " + report.BeginTableRow());
        // The alignment parameters take a number, so the enum is cast. The two cell widths, 70 and
        // 30, add up to the 100 given to BeginTable.
        Console.WriteLine("AddTableCell: " + report.AddTableCell("Item", 70, (int)ReportLayout.CELL_ALIGN.ALIGN_LEFT, "Arial", 10, 0, 0, 1));
        Console.WriteLine("AddTableCell: " + report.AddTableCell("12.50", 30, (int)ReportLayout.CELL_ALIGN.ALIGN_RIGHT, "Arial", 10, 0, 0, 1));
        Console.WriteLine("EndTableRow: " + report.EndTableRow());
        Console.WriteLine("EndTable: " + report.EndTable());
        Console.WriteLine("End: " + report.End());
        Console.WriteLine("Execute: " + report.Execute());
        Console.WriteLine("Destroy: " + report.Destroy());
    }
}
