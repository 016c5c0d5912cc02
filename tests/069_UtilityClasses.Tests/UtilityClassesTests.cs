/*
 * Tests the custom file definition, its column settings and a text-file line replacer. The
 * CustomFile tests cover how the extension type maps to a save-dialog filter and default
 * extension, and how loading from a DataRow behaves when a column is absent. The column test
 * covers an empty fill character, and the text-file test edits a temp file in place.
 */
using System;
using System.Data;
using System.IO;
using Xunit;
using static AlmeVo.Enums;

namespace UtilityClasses.Tests
{
    public class CustomFileTests
    {
        private static readonly CaliberDataProperties Cdp = new CaliberDataProperties("Provider=SQLOLEDB;Server=nodb.invalid", "", ConnectionTypes.DirectOnly);

        public CustomFileTests()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        }

        /// <summary>
        /// Builds a row with every definition column except those in leaveOut. Only a few cells are
        /// filled; the rest stay DBNull, so the load must cope with empty cells.
        /// </summary>
        private static DataRow Row(params string[] leaveOut)
        {
            var t = new DataTable();
            foreach (var c in new[] { "CustomFileID", "OutputName", "CustomFileName", "AccountNumberType", "Delimiter", "UseDefaultHeaders", "HeadersEnabled",
                "HeaderString", "FootersEnabled", "FooterString", "LineReturnsEnabled", "CustomFileType", "ExtensionType", "CustomExtension",
                "IncludeBothOwners", "IncludePriorOwners", "ChildFileID", "VisibleToCustomer" })
                if (Array.IndexOf(leaveOut, c) < 0) t.Columns.Add(c, typeof(object));
            var r = t.NewRow();
            r["CustomFileID"] = 12; r["CustomFileName"] = "Lockbox"; r["CustomFileType"] = (int)FileOutputType.PositivePay;
            r["ExtensionType"] = (int)ExtensionType.custom; r["CustomExtension"] = "dat"; r["HeadersEnabled"] = true;
            // Only written when the column exists, since setting a cell of a missing column would
            // throw.
            if (t.Columns.Contains("ChildFileID")) r["ChildFileID"] = 4;
            return r;
        }

        /// <summary>
        /// The xls type maps to an XML filter and .xml. A custom extension given with or without
        /// its leading dot gives the same ".dat".
        /// </summary>
        [Theory]
        [InlineData(ExtensionType.txt, null, "Text File (*.txt)|*.txt", ".txt")]
        [InlineData(ExtensionType.xls, null, "XML Document (*.xml)|*.xml", ".xml")]
        [InlineData(ExtensionType.custom, "dat", "Custom File (*.dat)|*.dat", ".dat")]
        [InlineData(ExtensionType.custom, ".dat", "Custom File (*.dat)|*.dat", ".dat")]
        public void TheExtensionTypeGivesTheSaveDialogFilterAndExtension(ExtensionType ext, string custom, string filter, string defaultExt)
        {
            var f = new CustomFile(0, Cdp) { ExtType = ext, customExtension = custom };

            Assert.Equal(filter, f.ExtensionFilter);
            Assert.Equal(defaultExt, f.DefaultExt);
        }

        [Fact]
        public void ARowMissingAColumn_StopsTheLoadThereAndKeepsTheError()
        {
            var f = new CustomFile(Row("ChildFileID"), 3, Cdp);

            // ExtensionType comes before ChildFileID in the column list and is loaded.
            // VisibleToCustomer comes after it and keeps its default false, which shows the load
            // stops at the missing column instead of skipping it.
            Assert.Equal(ExtensionType.custom, f.ExtType);
            Assert.Equal(0, f.ChildFileID);
            Assert.False(f.VisibleToCustomer);
            // mErmsg keeps the error text, which names the missing column.
            Assert.Contains("ChildFileID", f.mErmsg);
        }

        [Fact]
        public void AColumnSettingRow_WithNoFillCharacter_FillsWithASpace()
        {
            var t = new DataTable();
            foreach (var c in new[] { "DataColumnName", "ColumnName", "CustomFileColumnID", "CustomColumnID", "ColumnPositionID", "FieldLengthType", "FieldLength",
                "FillChar", "FillType", "DblQuote", "TransformType", "ParsingExpression", "FormattedOutput", "AllowSpecialChars", "InsertDecimal" })
                t.Columns.Add(c, typeof(object));
            var r = t.NewRow();
            // A DBNull fill character must become a single space, while the other cells are read
            // as usual.
            r["FieldLengthType"] = (int)FieldLengthTypes.Fixed; r["FieldLength"] = 10; r["FillType"] = (int)FillTypes.Right; r["FillChar"] = DBNull.Value;

            var s = new CustomFileColumnSetting(Cdp, r, 3);

            Assert.Equal(" ", s.FillChar);
            Assert.Equal(new object[] { FieldLengthTypes.Fixed, 10, FillTypes.Right }, new object[] { s.FieldLengthType, s.FieldLength, s.FillType });
        }
    }

    public class TextFileFunctionsTests
    {
        [Fact]
        public void ReplaceLineTextFile_ReplacesTheWholeLine_AndFailsWhenNoLineHoldsTheText()
        {
            string path = Path.GetTempFileName();
            try
            {
                // The second line holds "</style>" only as part of its text.
                File.WriteAllLines(path, new[] { "<style>", "  td {}</style>", "<body>" });
                var tf = new TextFileFunctions();
                string er = "";

                Assert.True(tf.ReplaceLineTextFile("</style>", "</style>\r\n<img src=\"logo.png\">", path, ref er));
                // The whole line "  td {}</style>" is replaced, indent included. The rest of the
                // file is kept, and the replacement's own line break is written as given.
                Assert.Equal("<style>\n</style>\r\n<img src=\"logo.png\">\n<body>\n", File.ReadAllText(path).Replace(Environment.NewLine, "\n"));
                // No line holds "</head>", so the call returns false and the error text names what
                // was searched for.
                Assert.False(tf.ReplaceLineTextFile("</head>", "x", path, ref er));
                Assert.Contains("</head>", er);
            }
            finally { File.Delete(path); }
        }
    }
}
