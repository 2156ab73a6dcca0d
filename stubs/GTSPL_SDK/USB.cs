// Stand-in for the label printer SDK's USB port: the stand-in printer's file "USB" in GTSPL_PRINTERS.
using System.IO;

namespace GTSPL_SDK
{
    public class USB : Driver
    {
        public int openport_USB() { return openport("USB"); }
        public void closeport_USB() { closeport(); }
        public void sendcommand_USB(string command) { sendcommand(command); }
        public void setup_USB(string width, string height, string speed, string density, string sensor, string vertical, string offset) { setup(width, height, speed, density, sensor, vertical, offset); }
        public void clearbuffer_USB() { clearbuffer(); }
        public void barcode_USB(string x, string y, string type, string height, string readable, string rotation, string narrow, string wide, string code) { barcode(x, y, type, height, readable, rotation, narrow, wide, code); }
        public void printerfont_USB(string x, string y, string font, string rotation, string xmul, string ymul, string text) { printerfont(x, y, font, rotation, xmul, ymul, text); }
        public void printlabel_USB(string set, string copy) { printlabel(set, copy); }
        public void downloadpcx_USB(string file, string name) { downloadpcx(file, name); }
        public void downloadbmp_USB(string file, string name) { downloadbmp(file, name); }
        public void windowsfont_USB(int x, int y, int fontheight, int rotation, int fontstyle, int fontunderline, string facename, string content) { windowsfont(x, y, fontheight, rotation, fontstyle, fontunderline, facename, content); }
        public string getDLLVersion_USB(int show) { return getDLLVersion(show); }

        /// <summary>The printer's one-byte status answer, kept as the first byte of "USB.status", in two hex digits.</summary>
        public string printerstatus_USB()
        {
            string file = PrinterFile("USB.status");
            byte[] answer = File.Exists(file) ? File.ReadAllBytes(file) : new byte[0];
            return answer.Length == 0 ? "" : answer[0].ToString("X2");
        }
    }
}
