/*
 * Drives frmPropagate through its private load and button handlers by reflection. Setup fills a
 * combo collection with one setting per EmailSettingTypes value in EmailTypeSorter order and picks
 * Escrow_Document as the source. It also sets the global user, whose role decides whether the
 * global check box is enabled.
 */
using System;
using System.Collections;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using EmailFormsLibrary.Forms;
using EmailLibrary;
using EmailLibrary.Classes;
using Xunit;

namespace EmailFormsLibrary.Tests
{
    public class PropagateTests
    {
        /// <summary>
        /// Both helpers look up private instance members by name; a renamed field or handler makes
        /// GetField or GetMethod return null, and the call here then throws.
        /// </summary>
        static object Get(frmPropagate f, string name) =>
            typeof(frmPropagate).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f);

        static void Call(frmPropagate f, string name, params object[] args) =>
            typeof(frmPropagate).GetMethod(name, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f, args);

        [Theory]
        [InlineData(false, "Administrator")]
        [InlineData(true, "Clerk")]
        public void SourceTypeCannotBeCheckedAndGlobalNeedsAdministrator(bool isGlobal, string role)
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
            SharedObjects.Globals.gUsr = new SharedObjects.Usr { AllowedRoleProperties = new ArrayList { role } };
            var settings = Enum.GetValues(typeof(Email.EmailSettingTypes)).Cast<Email.EmailSettingTypes>()
                .Select(t => new EmailSetting { EmailType = t }).ToList();
            settings.Sort(new EmailTypeSorter());
            var items = new ComboBoxItemCollection();
            items.AddRange(settings.ToArray());
            var from = settings.First(s => s.EmailType == Email.EmailSettingTypes.Escrow_Document);

            // isGlobal decides which list the load fills: clstGlobal when true, clstLocal when
            // false.
            var f = new frmPropagate(from, items, isGlobal, new CaliberData.Data("", "", AlmeVo.Enums.ConnectionTypes.DirectOnly));
            Call(f, "frmPropagate_Load", f, EventArgs.Empty);
            var list = (CheckedListBoxControl)Get(f, isGlobal ? "clstGlobal" : "clstLocal");
            // The lists follow the combo's order, so the disabled entry is the source's own type.
            Assert.Equal(settings.Select(s => (object)s.EmailType), list.Items.Cast<CheckedListBoxItem>().Select(i => i.Value));
            Assert.Equal(new object[] { Email.EmailSettingTypes.Escrow_Document },
                list.Items.Cast<CheckedListBoxItem>().Where(i => !i.Enabled).Select(i => i.Value));
            // The global check box is enabled only for the Administrator role, so the Clerk row
            // sees it disabled.
            Assert.Equal(role == "Administrator", ((CheckEdit)Get(f, "chkGlobal")).Enabled);

            // barCheckAll works on whatever list the private clst field holds, so the test points
            // that field at the list just filled. Every enabled item is then checked, and the
            // source type stays unchecked.
            typeof(frmPropagate).GetField("clst", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(f, list);
            Call(f, "barCheckAll_ItemClick", f, null);
            Assert.Equal(list.Items.Count - 1, list.Items.Cast<CheckedListBoxItem>().Count(i => i.CheckState == CheckState.Checked));
        }
    }
}
