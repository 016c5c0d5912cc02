/*
 * Declares NoteCategory, a class in the notes namespace with no members.
 */
using AlmeVo;

namespace NotesClasses
{
    public class NoteCategory
    {
    }
}
