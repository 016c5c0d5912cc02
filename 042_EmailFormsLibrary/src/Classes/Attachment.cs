/*
 * Wraps a ucAttachment card built from a file path and exposes its filename, display name and size
 * text as read-only values. CanDelete passes straight through to the card, so setting it also
 * enables or disables the card's remove menu item.
 */
using EmailFormsLibrary.Controls;

namespace EmailFormsLibrary.Classes
{
    public class Attachment
    {
        #region FIELDS
        private ucAttachment card;
        #endregion

        #region PROPERTIES
        public string Filename
        {
            get { return card.Filename; }
        }

        public string DisplayName
        {
            get { return card.DisplayName; }
        }

        public string Filesize
        {
            get { return card.Filesize; }
        }

        public bool CanDelete
        {
            get { return card.CanDelete; }
            set { card.CanDelete = value; }
        }

        public ucAttachment Card
        {
            get { return card; }
        }
        #endregion

        #region CONSTRUCTOR
        public Attachment(string _filename)
        {
            card = new ucAttachment(_filename);
        }
        #endregion
    }
}
