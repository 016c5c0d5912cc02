/*
 * Help window: choosing an element in the accordion raises acMain_SelectedElementChanged, which
 * passes that element to ChangePage, and ChangePage then calls DrawPolygon; the Close button or
 * any other close disposes the stored memory stream.
 */
using APStatic;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout;
using System;
using System.Drawing;
using SharedObjects;
using CommonClasses;
using System.Windows.Forms;
using DevExpress.XtraBars.Navigation;

namespace APForms.Forms
{
   public partial class frmAPHelp : XtraForm
   {
      System.IO.MemoryStream _TempToDispose;

      public frmAPHelp()
      {
         InitializeComponent();
         // Replaces the icon that InitializeComponent loaded from resources with the shared
         // Globals icon.
         this.Icon = Globals.Favicon;
      }

      void LoadScreenshots()
      {
      }

      private void ChangePage(AccordionControlElement newPage)
      {
         DrawPolygon();
      }

      private void DrawPolygon()
      {
      }

      private void btnClose_Click(object sender, EventArgs e)
      {
         Close();
      }

      private void frmAPHelp_FormClosing( object sender, FormClosingEventArgs e )
      {
         _TempToDispose?.Dispose();
         // Clearing the field after disposal makes any later FormClosing skip the stream.
         _TempToDispose = null;
      }

      private void acMain_SelectedElementChanged(object sender, SelectedElementChangedEventArgs e)
      {
         this.ChangePage(e.Element);
      }
   }
}
