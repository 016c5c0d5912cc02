/*
 * Holds one client's letter totals by kind, filled from a single DataRow in the constructor.
 */
#region Imports

using System.Data;

#endregion

namespace MCBClasses
{
    public class LetterCounts
    {
        /// <summary>
        /// Each named column must exist in the row's table. A null count becomes 0 and a null
        /// ClientName becomes an empty string through FieldOrDefault.
        /// </summary>
        public LetterCounts(DataRow dr)
        {
            ClientID = dr.FieldOrDefault<int>("ClientID");
            ClientName = dr.FieldOrDefault<string>("ClientName");
            ViolationLetterCount = dr.FieldOrDefault<int>("ViolationLetterCount");
            ProblemLetterCount = dr.FieldOrDefault<int>("ProblemLetterCount");
            DelinquencyLetterCount = dr.FieldOrDefault<int>("DelinquencyLetterCount");
            MiscellaneousLetterCount = dr.FieldOrDefault<int>("MiscellaneousLetterCount");
            ArchitecturalLetterCount = dr.FieldOrDefault<int>("ArchitecturalLetterCount");
        }

        public int ClientID { get; set; }
        public string ClientName { get; set; }
        public int ViolationLetterCount { get; set; }
        public int ProblemLetterCount { get; set; }
        public int DelinquencyLetterCount { get; set; }
        public int MiscellaneousLetterCount { get; set; }
        public int ArchitecturalLetterCount { get; set; }
    }
}
