/*
 * Shows help text for a control, tool strip button or DevExpress bar item. GetNaviToolTip gets a
 * dotted path for the sender from GetFullyQualifiedControlName, which also fills in the sender's
 * screen rectangle. It then reads a customer ID with a scalar query and asks GetToolTipFromNavi
 * for a tooltip for that path and ID. Bar items get a DevExpress SuperToolTip set by late binding.
 * Other senders get a custom form at that rectangle, whose CloseToolTip event routes to
 * CloseNaviToolTip for cleanup.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using DevExpress.Utils;
using DevExpress.XtraBars;

namespace ToolTips
{
    public class ToolTipFunctions
    {
        public ToolTipFunctions()
        {
        }

        /// <summary>
        /// Gets the help text from Navigator for the requested button and displays it in our custom tooltip form.
        /// </summary>
        /// <param name="sender">The object requesting help (in our case, a Button).</param>
        public static void GetNaviToolTip(object sender)
        {
            try
            {
                /*
                 * Figures out what form and control are requesting help and gets the tooltip text for it
                 */
                string s = "";
                Rectangle r = new Rectangle();
                // r is filled with the sender's screen position and size; it stays an empty
                // rectangle when the sender is none of the handled kinds or the lookup throws.
                string ctrl = GetFullyQualifiedControlName(sender, ref r);
                kwNaviToolTip.NaviToolTip ttt;
                int cid = 0;
                kwNaviToolTip.frmToolTip ttf = null;
                string errmsg = "";

                s = "SELECT TOP 1 CustomerID FROM MgmtCoSettings";
                CaliberData.Data data = new CaliberData.Data();
                string sql = s;
                long cidlng = cid;
                data.SelectScalarInteger(sql, ref cidlng, ref errmsg);
                // The ID comes back as a long through a ref argument; the checked cast throws
                // OverflowException above int range, and the catch below shows that in a message
                // box.
                cid = checked((int)cidlng);

                // Only Ctrl on its own counts, since ModifierKeys must equal Keys.Control exactly;
                // Ctrl+Shift falls through to the lookup. With Ctrl alone, the raw path is shown
                // instead of looked-up text.
                if (Control.ModifierKeys == Keys.Control)
                {
                    ttt = new kwNaviToolTip.NaviToolTip();
                    ttt.Text = ctrl;
                }
                else
                {
                    ttt = kwNaviToolTip.NaviToolTip.GetToolTipFromNavi(ctrl, cid);
                }

                // A null result is replaced by a fallback message plus the path, so the code below
                // can always read ttt.Text.
                if (ttt == null)
                {
                    ttt = new kwNaviToolTip.NaviToolTip();
                    ttt.Text = "Unable to retrieve the help text for this button.\r\n\r\n" + ctrl;
                }

                // If it's a superTip, have it rely on DevExpress instead of our custom form
                bool isSuperTip = false;
                // Bar items are not Controls, so DevExpress shows their text and link text as two
                // SuperToolTip items rather than the custom form.
                if (sender is BarItem | sender is BarButtonItem)
                {
                    isSuperTip = true;
                }

                if (isSuperTip)
                {
                    SuperToolTip t = new SuperToolTip();
                    t.Items.Add(ttt.Text);
                    t.Items.Add(ttt.LinkText);

                    NewLateBinding.LateSet(sender, null, "SuperTip", new object[] { t }, null, null);
                }
                else if (ttf == null)
                {
                    // The form gets the tooltip and the sender's rectangle; CloseToolTip is wired
                    // before Show so CloseNaviToolTip can detach and dispose it.
                    ttf = new kwNaviToolTip.frmToolTip(ttt, r);
                    ttf.CloseToolTip += new kwNaviToolTip.frmToolTip.CloseToolTipEventHandler(CloseNaviToolTip);
                    ttf.Show();
                }
                else
                {
                    ttf.Close();
                    ttf.Dispose();
                    ttf = null;
                }
            }
            catch (Exception exc)
            {
                // Setting and then clearing the Visual Basic project error keeps Err in step with
                // this handled exception.
                ProjectData.SetProjectError(exc);
                Interaction.MsgBox(exc.ToString(), MsgBoxStyle.Exclamation, null);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Gets the fully qualified (navigatable) form, control, or button name for a given control or button.
        /// </summary>
        /// <param name="c">The object for which we want to find the fully qualified name</param>
        /// <param name="rect">(Reference) the bounding rectangle</param>
        private static string GetFullyQualifiedControlName(object c, ref Rectangle rect)
        {
            string s;
            try
            {
                // The late-bound read works on any type with a Name property; if it throws, the
                // object's ToString text becomes the starting name.
                s = Conversions.ToString(NewLateBinding.LateGet(c, null, "Name", new object[0], null, null, null));
            }
            catch (Exception exc1)
            {
                ProjectData.SetProjectError(exc1);
                Exception ex1 = exc1;
                s = c.ToString();
                ProjectData.ClearProjectError();
            }

            // Get the form and product name
            Form f = null;
            string p = "";

            try
            {
                // Each named ancestor is prepended until the top-level form is reached, then the
                // form's product name. For a button btnSave in panel pnlTop on form frmMain with
                // product App, the result is App.frmMain.pnlTop.btnSave. A top level that is not a
                // Form makes the cast throw.
                if (c is Control)
                {
                    f = (Form)NewLateBinding.LateGet(c, null, "TopLevelControl", new object[0], null, null, null);
                    p = f.ProductName;
                    Control c_ = (Control)c;
                    do
                    {
                        c_ = c_.Parent;
                        if ((object)c_ != null && Operators.CompareString(c_.Name, "", false) != 0)
                            s = c_.Name + "." + s;
                    }
                    while (!((object)f == (object)c_ | (object)c_ == null));
                    Point pt = ((Control)c).PointToScreen(new Point(0, 0));
                    rect = new Rectangle(pt, ((Control)c).Size);
                    s = p + "." + s;
                }
                else if (c is BarItem)
                {
                    // The walk starts at the form, so it climbs from the form's parent; when that
                    // is null the form's own name is prepended and the loop ends. The rectangle
                    // covers the whole form.
                    f = (Form)(object)((BarItem)c).Manager.Form.TopLevelControl;
                    p = f.ProductName;
                    Control c_ = f;
                    do
                    {
                        c_ = c_.Parent;
                        if ((object)c_ != null)
                        {
                            if (Operators.CompareString(c_.Name, "", false) != 0)
                                s = c_.Name + "." + s;
                        }
                        else
                            s = f.Name + "." + s;
                    }
                    while (!((object)f == (object)c_ | (object)c_ == null));
                    Point pt = f.PointToScreen(new Point(0, 0));
                    rect = new Rectangle(pt, ((Control)f).Size);
                    s = p + "." + s;
                }
                else if (c is ToolStripButton)
                {
                    // The path starts from the strip owner's parent name and the button's Name,
                    // dropping the name read above. The button's owner-relative bounds are
                    // converted to screen coordinates.
                    f = (Form)(object)((ToolStripButton)c).Owner.TopLevelControl;
                    p = f.ProductName;
                    Control c_ = ((ToolStripButton)c).Owner.Parent;
                    s = c_.Name + "." + ((ToolStripButton)c).Name;
                    do
                    {
                        c_ = c_.Parent;
                        if ((object)c_ != null && Operators.CompareString(c_.Name, "", false) != 0)
                            s = c_.Name + "." + s;
                    }
                    while (!((object)f == (object)c_ | (object)c_ == null));
                    Point pt = ((ToolStripButton)c).Owner.PointToScreen(((ToolStripButton)c).Bounds.Location);
                    rect = new Rectangle(pt, ((ToolStripButton)c).Size);
                    s = p + "." + s;
                }
            }
            catch (Exception exc2)
            {
                ProjectData.SetProjectError(exc2);
                Exception ex2 = exc2;
                // On failure the exception text becomes the returned path, which GetNaviToolTip
                // then looks up or displays.
                s = ex2.ToString();
                ProjectData.ClearProjectError();
            }

            return s;
        }

        /// <summary>
        /// The close method for the tooltip form.
        /// </summary>
        /// <param name="fTT">The tooltip form</param>
        private static void CloseNaviToolTip(kwNaviToolTip.frmToolTip fTT)
        {
            // Detaching first means the closed and disposed form no longer calls this handler.
            fTT.CloseToolTip -= new kwNaviToolTip.frmToolTip.CloseToolTipEventHandler(CloseNaviToolTip);
            fTT.Close();
            fTT.Dispose();
            fTT = null;
        }
    }
}
