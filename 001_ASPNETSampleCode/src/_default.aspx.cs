/*
 * Drives a label printer from an ASP.NET page, with each button click sending one job either
 * through a named Windows printer driver or over USB. Every print handler calls openport first,
 * and only when it returns 1 does it clear the buffer, send setup or content commands, print and
 * close the port, so each postback opens and closes its own connection. The two SDK objects and
 * the application root path are fields set when the page instance is built. Feedback reaches the
 * browser as JavaScript alerts, registered either through ScriptManager or through MsgBox.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using GTSPL_SDK;

namespace ASP.NET_SampleCode
{
    public partial class _default : System.Web.UI.Page
    {

        protected void Page_Load(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Both SDK objects are created anew with every page instance, so no open port or buffer
        /// carries over between postbacks.
        /// </summary>
        GTSPL_SDK.Driver driver = new GTSPL_SDK.Driver();
        GTSPL_SDK.USB usb = new GTSPL_SDK.USB();
        /// <summary>
        /// Physical folder of the application root, read from the current request when the page is
        /// constructed; the PCX, BMP and TTF files sent to the printer are expected directly inside
        /// it.
        /// </summary>
        private string path = System.Web.HttpContext.Current.Server.MapPath("~");
        #region
        /// <summary>
        /// Opens the connection for one job and returns the SDK result, where 1 means success;
        /// callers send commands only on 1. The string "d" selects the driver path, and any other
        /// value, including "u", selects USB.
        /// </summary>
        public int openport(String device)
        {
            int result = 0;
            string printername = printeNameTxt.Text;
            if (device.Equals("d"))
            {
                // An empty printer name never reaches the driver: result stays 0, an alert is
                // queued and the caller does nothing further.
                if (printername.Equals(""))
                {
                    string script = "alert(\"The Printer Name is empty!\");";
                    ScriptManager.RegisterStartupScript(this, GetType(),
                                          "ServerControlScript", script, true);
                }
                else
                {
                    // The text typed into printeNameTxt is handed to the driver as the printer
                    // name.
                    result = driver.openport(printername);
                    if (result != 1)
                    {
                        MsgBox("Failed to open port!", this.Page, this);
                    }
                }
            }
            else
            {
                // The USB path ignores the printer name text box entirely.
                result = usb.openport_USB();
                if (result != 1)
                {
                    string script = "alert(\"Failed to open port!\");";
                    ScriptManager.RegisterStartupScript(this, GetType(),
                                          "ServerControlScript", script, true);
                }
            }
            return result;
        }
        /// <summary>
        /// Sends page setup and print direction, then closes without printing a label; the setup
        /// values pass through to the SDK unchanged.
        /// </summary>
        protected void setPrinter_dr_Click(object sender, EventArgs e)
        {
            int openflag = openport("d");
            if (openflag == 1)
            {
                driver.setup("54", "30", "2", "3", "0", "3", "0");
                driver.sendcommand("DIRECTION 1");
                driver.closeport();
            }
        }
        protected void printBarcode_dr_Click(object sender, EventArgs e)
        {
            int openflag = openport("d");
            if (openflag == 1)
            {
                // The buffer is cleared before drawing so only this barcode ends up on the printed
                // label.
                driver.clearbuffer();
                driver.barcode("30", "30", "128", "100", "1", "0", "2", "2", "barcode1234567");
                driver.printlabel("1", "1");
                driver.closeport();
            }
        }
        protected void printFont_dr_Click(object sender, EventArgs e)
        {
            int openflag = openport("d");
            if (openflag == 1)
            {
                driver.clearbuffer();
                driver.printerfont("50", "10", "3", "0", "1", "1", "Print Font by Asp.net");
                driver.printlabel("1", "1");
                driver.closeport();
            }
        }
        protected void printPCX_dr_Click(object sender, EventArgs e)
        {
            int openflag = openport("d");
            if (openflag == 1)
            {
                driver.clearbuffer();
                // The file is first stored on the printer under the name "UL.PCX"; the PUTPCX
                // command that follows refers to that stored name, so the two names must match.
                driver.downloadpcx(path + "\\UL.PCX", "UL.PCX");
                // The coordinates and the quoted file name are written straight into the raw
                // command string.
                driver.sendcommand("PUTPCX 50,10,\"UL.PCX\"");
                driver.printlabel("1", "1");
                driver.closeport();
            }
        }
        protected void printBMP_dr_Click(object sender, EventArgs e)
        {
            int openflag = openport("d");
            if (openflag == 1)
            {
                driver.clearbuffer();
                // The stored name "CIRCLE.BMP" must match the one quoted in the PUTBMP command
                // that follows.
                driver.downloadpcx(path + "\\CIRCLE.BMP", "CIRCLE.BMP");
                driver.sendcommand("PUTBMP 150,30,\"CIRCLE.BMP\"");
                driver.printlabel("1", "1");
                driver.closeport();
            }
        }
        protected void printWindowsFont_dr_Click(object sender, EventArgs e)
        {
            int openflag = openport("d");
            if (openflag == 1)
            {
                // The font file is downloaded to the printer under "impact.ttf" before windowsfont
                // draws text in the face named "impact".
                driver.clearbuffer();
                driver.downloadbmp(path + "\\impact.ttf", "impact.ttf");
                driver.windowsfont(50, 20, 48, 0, 0, 0, "impact", "Windows Font ASP.NET");
                driver.printlabel("1", "1");
                driver.closeport();
            }
        }
        /// <summary>
        /// Reads the SDK version without opening any port, so it works even when no printer is
        /// reachable.
        /// </summary>
        protected void getdllversion_dr_Click(object sender, EventArgs e)
        {
            string version = driver.getDLLVersion(1);
            string script = "alert(\"" + version + "\");";
            ScriptManager.RegisterStartupScript(this, GetType(),
                                 "ServerControlScript", script, true);
        }
        /// <summary>
        /// USB twin of setPrinter_dr_Click, with the same setup values sent through the _USB
        /// methods.
        /// </summary>
        protected void setPrinter_u_Click(object sender, EventArgs e)
        {
            int openflag = openport("u");
            if (openflag == 1)
            {
                usb.setup_USB("54", "30", "2", "3", "0", "3", "0");
                usb.sendcommand_USB("DIRECTION 1");
                usb.closeport_USB();
            }
        }

        /// <summary>
        /// The content strings differ from the driver handlers, which makes it possible to tell
        /// from a printed label which path produced it.
        /// </summary>
        protected void printBarcode_u_Click(object sender, EventArgs e)
        {
            int openflag = openport("u");
            if (openflag == 1)
            {
                usb.clearbuffer_USB();
                usb.barcode_USB("30", "30", "128", "100", "1", "0", "2", "2", "barcode1234567usb");
                usb.printlabel_USB("1", "1");
                usb.closeport_USB();
            }
        }
        protected void printFont_u_Click(object sender, EventArgs e)
        {
            int openflag = openport("u");
            if (openflag == 1)
            {
                usb.clearbuffer_USB();
                usb.printerfont_USB("50", "10", "3", "0", "1", "1", "Print Font usb Asp");
                usb.printlabel_USB("1", "1");
                usb.closeport_USB();
            }
        }
        protected void printPCX_u_Click(object sender, EventArgs e)
        {
            int openflag = openport("u");
            if (openflag == 1)
            {
                usb.clearbuffer_USB();
                usb.downloadpcx_USB(path + "\\UL.PCX", "UL.PCX");
                usb.sendcommand_USB("PUTPCX 50,10,\"UL.PCX\"");
                usb.printlabel_USB("1", "1");
                usb.closeport_USB();
            }
        }
        protected void printBMP_u_Click(object sender, EventArgs e)
        {
            int openflag = openport("u");
            if (openflag == 1)
            {
                usb.clearbuffer_USB();
                // Unlike printBMP_dr_Click, this path downloads the bitmap with the BMP-specific
                // method.
                usb.downloadbmp_USB(path + "\\CIRCLE.BMP", "CIRCLE.BMP");
                usb.sendcommand_USB("PUTBMP 150,30,\"CIRCLE.BMP\"");
                usb.printlabel_USB("1", "1");
                usb.closeport_USB();
            }
        }
        protected void printWindowsFont_u_Click(object sender, EventArgs e)
        {
            int openflag = openport("u");
            if (openflag == 1)
            {
                usb.clearbuffer_USB();
                usb.downloadbmp_USB(path + "\\impact.ttf", "impact.ttf");
                usb.windowsfont_USB(10, 100, 48, 0, 0, 0, "impact", "Windows Font ASP USB");
                usb.printlabel_USB("1", "1");
                usb.closeport_USB();
            }
        }
        /// <summary>
        /// Printer status is read only over USB; the port is opened, queried once and closed again
        /// within this click.
        /// </summary>
        protected void getPrinterStatus_Click(object sender, EventArgs e)
        {
            int openflag = openport("u");
            if (openflag == 1)
            {
                string data = usb.printerstatus_USB();
                // Each listed two-character status string maps to one alert text; for example "0B"
                // gives "Out of ribbon, paper jam and head opened". The comparison is
                // case-sensitive, so "0a" would not match "0A".
                switch (data)
                {
                    case "00":
                        MsgBox("Normal", this.Page, this);
                        break;
                    case "01":
                        MsgBox("Head opened", this.Page, this);
                        break;
                    case "02":
                        MsgBox("Paper Jam", this.Page, this);
                        break;
                    case "03":
                        MsgBox("Paper Jam and head opened", this.Page, this);
                        break;
                    case "04":
                        MsgBox("Out of paper", this.Page, this);
                        break;
                    case "05":
                        MsgBox("Out of paper and head opened", this.Page, this);
                        break;
                    case "08":
                        MsgBox("Out of ribbon", this.Page, this);
                        break;
                    case "09":
                        MsgBox("Out of ribbon and head opened", this.Page, this);
                        break;
                    case "0A":
                        MsgBox("Out of ribbon and paper jam", this.Page, this);
                        break;
                    case "0B":
                        MsgBox("Out of ribbon, paper jam and head opened", this.Page, this);
                        break;
                    case "0C":
                        MsgBox("Out of ribbon and out of paper", this.Page, this);
                        break;
                    case "0D":
                        MsgBox("Out of ribbon, out of paper and head opened", this.Page, this);
                        break;
                    case "10":
                        MsgBox("Pause", this.Page, this);
                        break;
                    case "20":
                        MsgBox("Printing", this.Page, this);
                        break;
                    case "80":
                        MsgBox("Other error", this.Page, this);
                        break;
                    // Any status not listed above, including an empty reply, produces no alert at
                    // all.
                    default:
                        break;
                }
                // The port is closed whether or not a message was shown.
                usb.closeport_USB();
            }

        }
        /// <summary>
        /// Like getdllversion_dr_Click, this needs no open port; the returned version text is
        /// placed directly inside the alert string.
        /// </summary>
        protected void getdllversion_u_Click(object sender, EventArgs e)
        {
            string version = usb.getDLLVersion_USB(1);
            string script = "alert(\"" + version + "\");";
            ScriptManager.RegisterStartupScript(this, GetType(),
                                 "ServerControlScript", script, true);
        }
        #endregion
        #region
        /// <summary>
        /// Queues a browser alert for the current response through ClientScriptManager; pg supplies
        /// the script manager and obj only provides the type the block is registered under.
        /// </summary>
        public void MsgBox(String message, Page pg, Object obj)
        {
            // Line breaks become the two characters backslash and n so the alert shows them as
            // breaks, and apostrophes are removed because the message sits inside a single-quoted
            // JavaScript string.
            string s = "<SCRIPT language='javascript'>alert('" + message.Replace("\r\n", "\\n").Replace("'", "") + "'); </SCRIPT>";
            Type cstype = obj.GetType();
            ClientScriptManager csm = pg.ClientScript;
            // The whole script text is used as its own key, so the same message registered twice
            // in one request is emitted only once, while different messages each get their own
            // block.
            csm.RegisterClientScriptBlock(cstype, s, s);
        }
        #endregion
    }
}
