// Stand-in for the label printer SDK: it writes the printer's TSPL commands to the stand-in
// printer, a folder named by GTSPL_PRINTERS that holds one file per installed printer.
using System;
using System.Drawing;
using System.Drawing.Text;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace GTSPL_SDK
{
    public class Driver
    {
        private string printer;
        private MemoryStream job;

        protected static string PrinterFile(string name)
        {
            string folder = Environment.GetEnvironmentVariable("GTSPL_PRINTERS");
            return folder == null ? null : Path.Combine(folder, name);
        }

        public int openport(string printername)
        {
            printer = PrinterFile(printername);
            if (printer == null || !File.Exists(printer)) return 0;
            job = new MemoryStream();
            return 1;
        }

        private void send(string head, byte[] data)
        {
            byte[] text = Encoding.UTF8.GetBytes(head);
            job.Write(text, 0, text.Length);
            job.Write(data, 0, data.Length);
            job.Write(new byte[] { 13, 10 }, 0, 2);
        }

        /// <summary>The job reaches the printer, as a print job does, when its port closes.</summary>
        public void closeport()
        {
            using (FileStream file = new FileStream(printer, FileMode.Append)) job.WriteTo(file);
            job = null;
        }

        public void sendcommand(string command) { send(command, new byte[0]); }

        public void setup(string width, string height, string speed, string density, string sensor, string vertical, string offset)
        {
            sendcommand("SIZE " + width + " mm, " + height + " mm");
            sendcommand("SPEED " + speed);
            sendcommand("DENSITY " + density);
            sendcommand((sensor == "0" ? "GAP " : "BLINE ") + vertical + " mm, " + offset + " mm");
        }

        public void clearbuffer() { sendcommand("CLS"); }

        public void barcode(string x, string y, string type, string height, string readable, string rotation, string narrow, string wide, string code)
        {
            sendcommand("BARCODE " + x + "," + y + ",\"" + type + "\"," + height + "," + readable + "," + rotation + "," + narrow + "," + wide + ",\"" + code + "\"");
        }

        public void printerfont(string x, string y, string font, string rotation, string xmul, string ymul, string text)
        {
            sendcommand("TEXT " + x + "," + y + ",\"" + font + "\"," + rotation + "," + xmul + "," + ymul + ",\"" + text + "\"");
        }

        public void printlabel(string set, string copy) { sendcommand("PRINT " + set + "," + copy); }

        public void downloadpcx(string file, string name)
        {
            byte[] data = File.ReadAllBytes(file);
            send("DOWNLOAD \"" + name + "\"," + data.Length + ",", data);
        }

        public void downloadbmp(string file, string name) { downloadpcx(file, name); }

        /// <summary>Draws content in this computer's font facename, else in the default face, and sends it as a BITMAP, where a 0 bit prints a dot.</summary>
        public void windowsfont(int x, int y, int fontheight, int rotation, int fontstyle, int fontunderline, string facename, string content)
        {
            FontStyle style = ((fontstyle & 1) != 0 ? FontStyle.Italic : 0) | ((fontstyle & 2) != 0 ? FontStyle.Bold : 0)
                | (fontunderline == 1 ? FontStyle.Underline : 0);
            FontFamily family = new InstalledFontCollection().Families.FirstOrDefault(f => string.Equals(f.Name, facename, StringComparison.OrdinalIgnoreCase))
                ?? FontFamily.GenericSansSerif;
            using (Font font = new Font(family, fontheight, style, GraphicsUnit.Pixel))
            {
                SizeF size;
                using (Graphics measure = Graphics.FromImage(new Bitmap(1, 1))) size = measure.MeasureString(content, font);
                double angle = rotation * Math.PI / 180;
                double cos = Math.Abs(Math.Cos(angle)), sin = Math.Abs(Math.Sin(angle));
                int width = (int)Math.Ceiling(size.Width * cos + size.Height * sin);
                int height = (int)Math.Ceiling(size.Width * sin + size.Height * cos);
                using (Bitmap image = new Bitmap(width, height))
                using (Graphics graphics = Graphics.FromImage(image))
                {
                    graphics.Clear(Color.White);
                    graphics.TranslateTransform(width / 2f, height / 2f);
                    graphics.RotateTransform(rotation);
                    graphics.DrawString(content, font, Brushes.Black, -size.Width / 2, -size.Height / 2);
                    int row = (width + 7) / 8;
                    byte[] rows = new byte[row * height];
                    for (int r = 0; r < height; r++)
                        for (int c = 0; c < row * 8; c++)
                            if (c >= width || image.GetPixel(c, r).GetBrightness() >= 0.5f)
                                rows[r * row + c / 8] |= (byte)(0x80 >> (c % 8));
                    send("BITMAP " + x + "," + y + "," + row + "," + height + ",0,", rows);
                }
            }
        }

        /// <summary>0 also shows the version in a message box; any other value only returns it.</summary>
        public string getDLLVersion(int show)
        {
            string version = typeof(Driver).Assembly.GetName().Version.ToString();
            if (show == 0) MessageBox.Show(version);
            return version;
        }
    }
}
