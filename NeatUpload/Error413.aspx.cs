/*
 * Renders a fixed HTML page telling the user their upload is too large. The page builds its
 * control tree in code, as a single literal control added during framework initialization, with no
 * server controls or event handling.
 */
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
namespace NeatUpload {
    public partial class Error413 : System.Web.UI.Page, System.Web.SessionState.IRequiresSessionState {
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            InitializeCulture();
            IParserAccessor parser = this;
            // Adding the whole page as one LiteralControl means the markup is written out
            // verbatim, so any text change must be made inside this string.
            parser.AddParsedSubObject(new LiteralControl("\n<Html>\n\t<Head>\n\t\t<Title>Upload Too Large</Title>\n\t</Head>\n\t<Body>\n\t\t<h1>Upload Too Large</h1>\n\t\t<p>\n\t\tYou are attempting an upload which is too large.  \n\t\tPlease use your browser's Back button to go back and try a smaller upload.\n\t\t</p>\n\t</Body>\n</Html>\n"));
        }
    }
}
