using Abstracts.AP.Payments;
using static AlmeVo.Enums;
using System;
using System.Reflection;
using System.IO;
using System.Drawing;

namespace APBusiness.Models.Payments
{
    public class CheckPage : CheckPageABS
    {
        #region --constructors--
        public CheckPage()
        {
            Check = new PaymentImage();
            Stub = new PaymentImage();
        }

        /// <summary>
        /// d selects the check height: 0 gives 2550x1050 and 1 gives 2550x1100. Any other value
        /// leaves Check.Image unset, and the next line then throws. res is applied as both
        /// horizontal and vertical DPI.
        /// </summary>
        public CheckPage(int d, int res, int pn)
            : this()
        {
            if (d == 0)
            {
                Check.Image = new System.Drawing.Bitmap(2550, 1050);
            }
            else if (d == 1)
            {
                Check.Image = new System.Drawing.Bitmap(2550, 1100);
            }
            Check.Image.SetResolution(res, res);
            Stub.Image = new System.Drawing.Bitmap(2550, 1050);
            Stub.Image.SetResolution(res, res);
            PageNumber = pn;
            Check.ImageType = PaymentImageTypes.Check;
            Stub.ImageType = PaymentImageTypes.Stub;
        }
        #endregion
        /// <summary>
        /// Returns a blank check-sized bitmap with the embedded void image centered on it; the
        /// check's own contents are not drawn. On any failure the result is null.
        /// </summary>
        public override Bitmap VoidedCheckImage(int res)
        {
            Bitmap img1 = null;
            try
            {
                int w = Check.Image.Width;
                int h = Check.Image.Height;
                GC.Collect();
                img1 = new Bitmap(w, h);
                using (Graphics gr = Graphics.FromImage(img1))
                {
                    img1.SetResolution(res, res);
                    System.Reflection.Assembly myAssembly;
                    myAssembly = System.Reflection.Assembly.GetExecutingAssembly();
                    // The resource name must match the embedded void.gif exactly. If it does not,
                    // stream is null and the Bitmap constructor throws; the catch then returns null.
                    using (Stream stream = myAssembly.GetManifestResourceStream("APBusiness.void.gif"))
                    using (Bitmap im2 = new Bitmap(stream))
                    {
                        // Centering example: a 2550-wide check and a 1000-wide overlay give x = 775.
                        gr.DrawImage(im2, Convert.ToInt32(((float)(Check.Image.Width - im2.Width) / (float)2)), Convert.ToInt32(((float)(Check.Image.Height - im2.Height) / (float)2)));
                    }
                }
            }
            catch (Exception)
            {
                if (img1 != null)
                {
                    img1.Dispose();
                }
                img1 = null;
            }
            return img1;
        }
    }
}
