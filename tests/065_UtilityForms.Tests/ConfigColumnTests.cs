/*
 * Tests the column-settings form without showing it. Private controls and the private Save method
 * are reached through reflection, so renaming them breaks these tests. One test checks that saving
 * an existing setting writes its values back unchanged and closes with OK; the other sets controls
 * on a new column and checks what Save writes.
 */
using System.Reflection;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using UtilityClasses;
using Xunit;

namespace UtilityForms.Tests
{
    public class ConfigColumnTests
    {
        static readonly CaliberDataProperties Cdp = new CaliberDataProperties("", "", AlmeVo.Enums.ConnectionTypes.DirectOnly);

        public ConfigColumnTests()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        }

        /// <summary>
        /// Reads a private instance field by name; a wrong name makes GetField return null, and
        /// GetValue then throws a NullReferenceException.
        /// </summary>
        static T Field<T>(frmConfigColumn f, string name) =>
            (T)typeof(frmConfigColumn).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(f);

        /// <summary>
        /// Invoke wraps any exception thrown by Save in a TargetInvocationException.
        /// </summary>
        static void Save(frmConfigColumn f) =>
            typeof(frmConfigColumn).GetMethod("Save", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f, null);

        [Theory]
        [InlineData(FieldLengthTypes.Fixed, FillTypes.Right, TransFormTypes.Boolean)]
        [InlineData(FieldLengthTypes.Fixed, FillTypes.Left, TransFormTypes.ParseRx)]
        [InlineData(FieldLengthTypes.Max, FillTypes.Left, TransFormTypes.DateParse)]
        public void SavedColumnComesBackUnchanged(FieldLengthTypes length, FillTypes fill, TransFormTypes transform)
        {
            // All values are set before the form is made, so the form starts from them and Save
            // must write each one back as it was.
            var s = new CustomFileColumnSetting(Cdp, 1)
            {
                FieldLengthType = length, FieldLength = 7, FillChar = "0", FillType = fill,
                TransformType = transform, ParsingExpression = "Y", FormattedOutput = "N", DblQuote = true
            };
            var f = new frmConfigColumn(Cdp, s, 1);
            Save(f);
            Assert.Equal(DialogResult.OK, f.DialogResult);
            Assert.Equal(new object[] { length, 7, "0", fill, transform, "Y", "N", true },
                new object[] { s.FieldLengthType, s.FieldLength, s.FillChar, s.FillType, s.TransformType, s.ParsingExpression, s.FormattedOutput, s.DblQuote });
        }

        [Fact]
        public void NewColumnTakesTheChosenFixedLength()
        {
            var f = new frmConfigColumn(Cdp, 1);
            Assert.Equal(FieldLengthTypes.Any, f.ColumnSettings.FieldLengthType);
            // Index 2 of the size group gives Fixed and index 1 of the fill group gives Right, as
            // the assertion below shows; parsing and output text stay empty.
            Field<RadioGroup>(f, "rgFieldSize").SelectedIndex = 2;
            Field<ControlsLib.DJNumericUpDown>(f, "seFixedLen").EditValue = 9;
            Field<TextEdit>(f, "txtFillChar").EditValue = " ";
            Field<RadioGroup>(f, "rdoFillLeftRight").SelectedIndex = 1;
            Save(f);
            var s = f.ColumnSettings;
            Assert.Equal(new object[] { FieldLengthTypes.Fixed, 9, " ", FillTypes.Right, "", "" },
                new object[] { s.FieldLengthType, s.FieldLength, s.FillChar, s.FillType, s.ParsingExpression, s.FormattedOutput });
        }
    }
}
