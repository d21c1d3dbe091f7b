/*
 * Builds a PDF report with iTextSharp. The constructor loads fonts from the bundled font file,
 * opens the output file and writes a centered title. Callers then add elements, images or tables,
 * and finish the file through Save or Dispose. Helper methods create fonts, question images, image
 * cells and horizontal bar tables, and Newline uses a bar table to append a four-cell row. If the
 * font file is missing, the constructor returns at once, so the fonts stay null and Doc is never
 * opened.
 */
using System;
using System.IO;

using iTextSharp.text;
using iTextSharp.text.pdf;


namespace ReportPluginAPI
{
    public class PdfDoc
    {
        private string SavePath;
        private iTextSharp.text.pdf.BaseFont BF;
        public iTextSharp.text.Font NormalFont;
        public iTextSharp.text.Font NormalBoldFont;
        public iTextSharp.text.Font HeaderFont;
        public iTextSharp.text.Font TitleFont;
        public string StartupPath { get; set; }
        public string PaperPath { get; set; }
        // The program's own report font; the constructor reads it before StartupPath can be set.
        private string FontPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "template/DejaVuSans.ttf");

        public iTextSharp.text.Document Doc = new iTextSharp.text.Document();

        public PdfDoc(string Path, string Subject)
        {
            // When the font file is missing, nothing is created: no output file is written and
            // every font field remains null.
            if (!File.Exists(FontPath))
            {
                return;
            }
            NormalFont = CellFont(new BaseColor(0, 0, 0), 10, false);
            NormalBoldFont = CellFont(new BaseColor(0, 0, 0), 10, true);
            HeaderFont = CellFont(new BaseColor(255, 255, 255), 10, false);
            TitleFont = CellFont(new BaseColor(0, 0, 0), 14, false);
            iTextSharp.text.Paragraph Title = new iTextSharp.text.Paragraph(Subject + Environment.NewLine + " ", TitleFont);

            SavePath = Path;
            // GetInstance ties the writer to Doc, and this must happen before Doc.Open.
            // FileMode.Create replaces any existing file at SavePath.
            iTextSharp.text.pdf.PdfWriter.GetInstance(Doc, new FileStream(SavePath, System.IO.FileMode.Create));
            Doc.Open();
            Title.Alignment = iTextSharp.text.Element.ALIGN_CENTER;
            Add(Title);
        }

        /// <summary>
        /// Elm must implement IElement; any other object makes the cast throw InvalidCastException.
        /// </summary>
        public void Add(Object Elm)
        {
            Doc.Add((iTextSharp.text.IElement)Elm);
        }

        public void NewPage()
        {
            Doc.NewPage();
        }

        public iTextSharp.text.Font CellFont(iTextSharp.text.BaseColor Color, int Size, Boolean IsBold)
        {
            iTextSharp.text.Font TFont = null;
            // Each call loads the base font again from FontPath. IDENTITY_H encoding maps Unicode
            // text directly to glyphs.
            iTextSharp.text.pdf.BaseFont BFont = iTextSharp.text.pdf.BaseFont.CreateFont(FontPath, iTextSharp.text.pdf.BaseFont.IDENTITY_H, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED);
            if (IsBold)
                TFont = new iTextSharp.text.Font(BFont, Size, iTextSharp.text.Font.BOLD, Color);
            else
                TFont = new iTextSharp.text.Font(BFont, Size, iTextSharp.text.Font.NORMAL, Color);

            return TFont;
        }

        public iTextSharp.text.Image Img(int RowID, Template.Question Que)
        {
            iTextSharp.text.Image Pic = null;
            // For example, row 3 and column Q1 give PaperPath/image/QueImg/sheet_3_Q1.gif. When
            // that file is absent, the placeholder under StartupPath is used instead, scaled to
            // 50%.
            string SourceImgPath = PaperPath + "/image/QueImg/sheet_"+ RowID +"_"+ Que.ColumnName + ".gif";
            if (File.Exists(SourceImgPath))
            {
                Pic = iTextSharp.text.Image.GetInstance(PaperPath + "/image/QueImg/sheet_" + RowID + "_" + Que.ColumnName + ".gif");
                Pic.ScalePercent(40f);
            }
            else
            {
                Pic = iTextSharp.text.Image.GetInstance(StartupPath + "/template/img/nopic.jpg");
                Pic.ScalePercent(50f);
            }

            Pic.Alignment = iTextSharp.text.Element.ALIGN_LEFT;
            return Pic;
        }

        public iTextSharp.text.pdf.PdfPCell ImgCell(int ColSpan, int RowID, Template.Question Que)
        {
            iTextSharp.text.pdf.PdfPCell Cell = new iTextSharp.text.pdf.PdfPCell();

            Cell.Colspan = ColSpan;
            iTextSharp.text.Image Pic = Img(RowID, Que);
            Cell.AddElement(Pic);

            return Cell;
        }

        public iTextSharp.text.pdf.PdfPTable BarTable(int width, Boolean RandomColor, string Percentage, iTextSharp.text.Font font)
        {

            iTextSharp.text.pdf.PdfPTable table = new iTextSharp.text.pdf.PdfPTable(3);
            ((iTextSharp.text.Rectangle)table.DefaultCell).BorderWidth = 0;
            table.DefaultCell.Padding = 0;
            table.WidthPercentage = 100;
            // The widths are relative and always add up to 200. For example, width 99 gives
            // 1:99:100, so the colored bar covers about half the row.
            table.SetWidths(new int[] { 1, width, 199 - width });
            iTextSharp.text.pdf.PdfPCell cs = new iTextSharp.text.pdf.PdfPCell();
            if (RandomColor)
            {
                System.Random random = new Random();

                cs.BackgroundColor = new BaseColor(random.Next(255), random.Next(255), random.Next(255));
            }
            else
            {
                cs.BackgroundColor = new BaseColor(255, 204, 51);
            }
            // The cells are added in order as an empty gutter, the colored bar and then the
            // percentage text.
            table.AddCell("");
            table.AddCell(cs);
            table.AddCell(new iTextSharp.text.Phrase(Percentage, font));

            return table;
        }

        /// <summary>
        /// This adds four cells, so Table needs four columns for each call to fill exactly one row.
        /// The bar is drawn without a percentage label.
        /// </summary>
        public void Newline(iTextSharp.text.pdf.PdfPTable Table, string v1, int v2, string v3, string v4)
        {
            Table.AddCell(v1);
            Table.AddCell(BarTable(v2, false, "", TitleFont));
            Table.AddCell(v3);
            Table.AddCell(v4);
        }

        public void Dispose()
        {
            // Closing the document finishes the PDF, and Save does the same.
            Doc.Close();
        }

        public void Save()
        {
            Doc.Close();
        }
    }
}
