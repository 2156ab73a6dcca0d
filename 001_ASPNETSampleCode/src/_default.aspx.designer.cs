namespace ASP.NET_SampleCode {
    
    
    public partial class _default {
        
        protected global::System.Web.UI.HtmlControls.HtmlForm form1;
        
        protected global::System.Web.UI.WebControls.Label Title;
        
        protected global::System.Web.UI.WebControls.TextBox printeNameTxt;
        
        protected global::System.Web.UI.WebControls.Button setPrinter_dr;
        
        protected global::System.Web.UI.WebControls.Button printBarcode_dr;
        
        protected global::System.Web.UI.WebControls.Button printFont_dr;
        
        protected global::System.Web.UI.WebControls.Button printPCX_dr;
        
        protected global::System.Web.UI.WebControls.Button printBMP_dr;
        
        protected global::System.Web.UI.WebControls.Button printWindowsFont_dr;
        
        protected global::System.Web.UI.WebControls.Button getdllversion_dr;
        
        protected global::System.Web.UI.WebControls.Button setPrinter_u;
        
        protected global::System.Web.UI.WebControls.Button printBarcode_u;
        
        protected global::System.Web.UI.WebControls.Button printFont_u;
        
        protected global::System.Web.UI.WebControls.Button printPCX_u;
        
        protected global::System.Web.UI.WebControls.Button printBMP_u;
        
        protected global::System.Web.UI.WebControls.Button printWindowsFont_u;
        
        protected global::System.Web.UI.WebControls.Button getPrinterStatus;
        
        protected global::System.Web.UI.WebControls.Button getdllversion_u;
    }
}
