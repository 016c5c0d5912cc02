/*
 * Holds a numeric category ID together with a NoteTypes value.
 */
using System;
using static AlmeVo.Enums;

namespace EmailLibrary.Classes
{
    public class EmailAlertCategory
    {
        public int CategoryID { get; set; }
        public AlmeVo.Enums.NoteTypes Type { get; set; }
    }
}
