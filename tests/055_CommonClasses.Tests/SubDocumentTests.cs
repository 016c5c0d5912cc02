/*
 * Checks, against the shared local database fixture, that loading a document's sub-documents
 * leaves the blob reference null when the child row stores none. The test inserts a parent row and
 * reads back its generated key. It then inserts a child whose ItemID is that key and whose
 * ItemType is the document object type, so the child points at the parent by ID and type.
 */
using System.Linq;
using APApplicationLayer.Tests;
using CaliberData;
using Xunit;
using static AlmeVo.Enums;

namespace CommonClasses.Tests
{
    public class SubDocumentTests : IClassFixture<LocalDatabase>
    {
        private readonly LocalDatabase _db;
        public SubDocumentTests(LocalDatabase db) { _db = db; }

        // A sub-document whose bytes are kept with itself has no blob reference: it loads with none, not 0.
        [Fact]
        public void SubDocumentWithoutABlobReference_LoadsWithNone()
        {
            string eMsg = "";
            long parent = 0;
            Assert.True(_db.Data.SelectScalarInteger("INSERT INTO Documents (ItemID, ItemType, DocTitle, Extension) VALUES (1, 1, 'Minutes', 'pdf') RETURNING DocumentID", ref parent, ref eMsg), eMsg);
            Assert.True(_db.Data.ExecuteSQL($"INSERT INTO Documents (ItemID, ItemType, DocTitle, Extension) VALUES ({parent}, {(int)ObjectTypes.Document}, 'Page 2', 'pdf')", ref eMsg), eMsg);
            var cp = new ConnectionParameters(LocalDatabase.ConnectionString, "", ConnectionTypes.DirectOnly, new SharedObjects.Usr { RefID = 3 });
            var doc = new Document { ID = (int)parent };

            Assert.True(doc.LoadSubDocuments(cp, ref eMsg), eMsg);
            // Single also asserts that exactly one child was loaded for the parent.
            Assert.Null(doc.SubDocuments.Single().DocBlobID);
        }
    }
}
