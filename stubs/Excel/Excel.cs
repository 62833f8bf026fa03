// Compile-time stand-in for Microsoft.Office.Interop.Excel, which no package registry serves and
// which needs Excel installed through COM. Common.ExportToExcel takes this path only when
// Type.GetTypeFromProgID finds Excel; on these machines it never does, so nothing here runs.
// It holds only the members the UI names.
namespace Microsoft.Office.Interop.Excel
{
    public enum Constants
    {
        xlCenter = -4108
    }

    public interface Application
    {
        Workbooks Workbooks { get; }
        Range Cells { get; }
        void Quit();
    }

    public class ApplicationClass : Application
    {
        public Workbooks Workbooks { get { throw new System.NotSupportedException("Excel is not installed."); } }
        public Range Cells { get { throw new System.NotSupportedException("Excel is not installed."); } }
        public void Quit() { }
    }

    public interface Workbooks
    {
        Workbook Add(object template);
    }

    public interface Workbook
    {
        Sheets Worksheets { get; }
        bool Saved { get; set; }
        void SaveCopyAs(object fileName);
    }

    public interface Sheets
    {
        object this[object index] { get; }
    }

    public interface Worksheet
    {
        Range Columns { get; }
        Range get_Range(object cell1, object cell2);
    }

    public interface Range
    {
        object this[object row, object column] { get; }
        object Value2 { get; set; }
        object NumberFormat { get; set; }
        Font Font { get; }
        Interior Interior { get; }
        Range EntireColumn { get; }
        object HorizontalAlignment { get; set; }
        object AutoFit();
    }

    public interface Font
    {
        object Bold { get; set; }
        object Size { get; set; }
        object ColorIndex { get; set; }
    }

    public interface Interior
    {
        object ColorIndex { get; set; }
    }
}
