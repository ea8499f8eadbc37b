/*
 * Adds one shared, reassignable file name to the EffectsSettings form.
 */
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;


namespace CaptureScreen {
	public partial class EffectsSettings : System.Windows.Forms.Form {
        /// <summary>
        /// Static and not readonly, so any reassignment changes it for every instance.
        /// </summary>
        public static string strFileName = "MatrixTest.convmat";
    }
}
