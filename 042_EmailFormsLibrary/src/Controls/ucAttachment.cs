/*
 * Shows one attached file as a 200 by 40 card. On construction, LoadFile reads the file, fills the
 * name and size labels and picks a picture: the decoded image, the shell icon, or a built-in icon
 * chosen by extension. User actions become events: double-click or Open raises OpenAttachment with
 * the full path, Remove raises RemoveAttachment, left clicks toggle Selected and raise
 * AttachmentSelected, and Delete on a selected card raises DeleteSelectedAttachments. Whether Ctrl
 * or Shift is held lives in ctrlShiftDown on the top-level frmMain: the key handlers write it and
 * the click handler reads it. The events are raised directly, so the owner must subscribe before
 * the user can act.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using EmailFormsLibrary.Forms;

namespace EmailFormsLibrary.Controls
{
    public partial class ucAttachment : XtraUserControl
    {
        #region DELEGATES
        public delegate void OpenAttachmentHandler(string file);
        public delegate void RemoveAttachmentHandler(ucAttachment card);
        public delegate void AttachmentSelectedHandler(ucAttachment card, bool clearAllOthers);
        public delegate void DeleteSelectedAttachmentsHandler();
        #endregion

        #region EVENTS
        public event OpenAttachmentHandler OpenAttachment;
        public event RemoveAttachmentHandler RemoveAttachment;
        public event AttachmentSelectedHandler AttachmentSelected;
        public event DeleteSelectedAttachmentsHandler DeleteSelectedAttachments;
        #endregion

        #region FIELDS
        /// <summary>
        /// Path exactly as passed to the constructor. It is returned by Filename and sent with
        /// OpenAttachment, and Rename does not change it.
        /// </summary>
        private string fullFileName;
        private bool selected;
        #endregion

        #region PROPERTIES
        public bool Selected
        {
            get { return selected; }
            // Selection shows only as background colour, ControlLight when selected and white
            // otherwise; setting it raises no event.
            set
            {
                selected = value;
                if (value)
                    this.Appearance.BackColor = SystemColors.ControlLight;
                else this.Appearance.BackColor = Color.White;
            }
        }
        public string Filename
        {
            get { return this.fullFileName; }
        }
        /// <summary>
        /// Returns the formatted label text, not a byte count. If the file did not exist at
        /// construction, the label still holds its designer text.
        /// </summary>
        public string Filesize
        {
            get { return this.lblSize.Text; }
        }
        /// <summary>
        /// Starts as the file name without its directory and changes on Rename, so it can differ
        /// from Filename.
        /// </summary>
        public string DisplayName
        {
            get { return this.lblFilename.Text; }
        }

        /// <summary>
        /// Kept in step with the Remove Attachment menu item by the setter below. The Delete key
        /// path does not check this flag.
        /// </summary>
        private bool mCanDelete = true;
        public bool CanDelete
        {
            get { return mCanDelete; }
            set 
            {
                this.mCanDelete = value;
                this.barRemoveAttachment.Enabled = value;
            }
        }
        #endregion

        #region CONSTRUCTOR
        public ucAttachment(string _filename)
        {
            // Must run before LoadFile, which writes into the labels, picture and image lists this
            // creates.
            InitializeComponent();
            fullFileName = _filename;
            LoadFile(_filename);
        }
        #endregion

        #region METHODS
        /// <summary>
        /// Gets the details of the attachment and loads them in the images
        /// </summary>
        /// <param name="file">The attachment file</param>
        private void LoadFile(string file)
        {
            // Clearing frees index 0 for the icon added below, which is read back as Images[0].
            imageList1.Images.Clear();

            string[] supportedExtensions = new[] {".jpg", ".jpeg", ".png", ".bmp", ".gif"};

            // A missing file leaves both labels with their designer text and no picture, and
            // raises no error.
            if (File.Exists(file))
            {
                // The whole file is read into memory, both to count its size and, for images, to
                // decode the thumbnail.
                byte[] bytes = File.ReadAllBytes(file);
                double bytecount = bytes.Length;
                FileInfo info = new FileInfo(file);

                lblFilename.Text = info.Name;
                lblSize.Text = GetFileSizeString(bytecount);

                // The extension is lowercased, so .JPG matches. Only these five extensions are
                // decoded, stretched to fill the 40 by 40 picture.
                if (supportedExtensions.Contains(info.Extension.ToLower()))
                {
                    imgMain.Properties.SizeMode = PictureSizeMode.Stretch;
                    // The image is decoded from the bytes already read, so the attachment is not
                    // kept open on disk.
                    imgMain.Image = Image.FromStream(new MemoryStream(bytes));
                    return;
                }
                else
                {
                    imgMain.Properties.SizeMode = PictureSizeMode.Clip;
                    
                    try
                    {
                        // Tries the shell's associated icon first. If extraction throws, it falls
                        // back to the built-in icon for the extension.
                        imageList1.Images.Add(Icon.ExtractAssociatedIcon(file));
                    }
                    catch (Exception)
                    {
                        imageList1.Images.Add(GetImageFromExtension(new FileInfo(file).Extension));
                    }

                    // The image list scales the entry to 32 by 32, and Clip mode shows it unscaled
                    // inside the picture.
                    imgMain.Image = imageList1.Images[0];
                    return;
                }
            }        
        }

        /// <summary>
        /// Convert size from bytes to proper size string
        /// </summary>
        /// <param name="s">File size in bytes</param>
        private string GetFileSizeString(double s)
        {
            // Steps by 1000 rather than 1024, with two culture-formatted decimals. For example,
            // 1536000 bytes becomes 1536, then 1.536, and returns "1.54 MB"; 1000 GB and above
            // stays in GB.
            if (s < 1000)
            {
                return s.ToString("n2") + " B";
            }
            s /= 1000;
            if (s < 1000)
            {
                return s.ToString("n2") + " KB";
            }
            s /= 1000;
            if (s < 1000)
            {
                return s.ToString("n2") + " MB";
            }
            s /= 1000;
            return s.ToString("n2") + " GB"; ;
        }
        #endregion

        #region EVENT METHODS
        /// <summary>
        /// Wired to the card, its picture and both labels, so a double-click anywhere except the
        /// menu button opens the file.
        /// </summary>
        private void ucAttachment_DoubleClick(object sender, EventArgs e)
        {
            OpenAttachment(fullFileName);
        }

        private void btnMenu_Click(object sender, EventArgs e)
        {
            // Makes the menu 25 pixels narrower than the card and opens it just below the card's
            // bottom edge. For a 200-wide card, MinWidth is 175 and the popup opens at card point
            // (25, 40), so its right edge meets the card's.
            cmnuAttachment.MinWidth = this.Width - 25;
            cmnuAttachment.ShowPopup(this.PointToScreen(new Point(this.Width - cmnuAttachment.MinWidth, 40)));
        }

        private void barOpenAttachment_ItemClick(object sender, ItemClickEventArgs e)
        {
            OpenAttachment(fullFileName);
        }

        private void barRemoveAttachment_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Passes the card itself so the owner can find and remove it.
            RemoveAttachment(this);
        }

        private void ucAttachment_MouseClick(object sender, MouseEventArgs e)
        {
            // A right click anywhere shows the same menu as the button, placed by the card rather
            // than at the pointer.
            if (e.Button == MouseButtons.Right)
            {
                btnMenu_Click(sender, e);
                return;
            }
            // Clicks on the menu button are skipped because its Click handler already shows the
            // menu. The test is by type name, so any SimpleButton sender is excluded.
            if (sender.GetType().Name != "SimpleButton")
            {
                bool currentCheckState = false;
                // Without Ctrl or Shift, the owner is asked to clear the other selections; with
                // either held, this toggle adds to them. The cast requires the top-level control
                // to be a frmMain.
                if (((frmMain)this.TopLevelControl).ctrlShiftDown == false)
                    currentCheckState = true;
                else currentCheckState = false; //control or shift key is pressed, ignore all others

                // Toggling before raising means handlers see the new state. A plain click on a
                // selected card deselects it and still asks to clear the others.
                Selected = !Selected;  
                AttachmentSelected(this, currentCheckState);
            }
        }



        private void ucAttachment_KeyDown(object sender, KeyEventArgs e)
        {
            // Every key press rewrites the shared flag, so a key pressed without Ctrl or Shift
            // clears it.
            if (e.Control || e.Shift)
                ((frmMain)this.TopLevelControl).ctrlShiftDown = true;
            else ((frmMain)this.TopLevelControl).ctrlShiftDown = false;

            e.Handled = true;
        }

        private void ucAttachment_KeyUp(object sender, KeyEventArgs e)
        {
            // Delete on a selected card raises DeleteSelectedAttachments and returns with
            // ctrlShiftDown unchanged. Any other key release, including Delete on an unselected
            // card, resets the flag.
            if (e.KeyCode == Keys.Delete)
            {
                if (this.Selected)
                {
                    e.Handled = true;
                    DeleteSelectedAttachments();
                    return;
                }
            }
            ((frmMain)this.TopLevelControl).ctrlShiftDown = false;
            e.Handled = true;
        }

        private void barRename_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Takes the extension with its dot from the current display name, e.g. .pdf from
            // report.pdf. A name without a dot gives an empty extension, which every input ends
            // with.
            var dotIndex = lblFilename.Text.LastIndexOf('.');
            var extensionStr = dotIndex >= 0 ? lblFilename.Text.Substring(dotIndex) : string.Empty;
            var input = XtraInputBox.Show("Please enter the new name of the attachment:", "Rename Attachment", lblFilename.Text);

            // Cancel, blank input or the unchanged name leaves the label as it is.
            if (string.IsNullOrEmpty(input) || input == lblFilename.Text) return;

            // Entering summary gives summary.pdf. The check is case-sensitive, so summary.PDF
            // becomes summary.PDF.pdf. Only the label changes, not the file on disk or Filename.
            if (input.EndsWith(extensionStr))
                lblFilename.Text = input;
            else lblFilename.Text = input + extensionStr;
        }
        #endregion

        #region FILE IMAGES
        /// <summary>
        /// Uses the file extension and sets the default icon
        /// </summary>
        /// <param name="ext">File extension</param>
        private System.Drawing.Image GetImageFromExtension(string ext)
        {
            // Index 0 is the Unknown icon, returned for any extension not listed. The indices
            // follow the key names set on fileImageList in the designer.
            var img = fileImageList.Images[0];
            // FileInfo.Extension includes the dot, which is stripped before matching; an empty
            // extension matches no case.
            if (ext.StartsWith("."))
                ext = ext.Replace(".", "");

            switch (ext.Trim().ToLower())
            {
                //pdf
                case "pdf":
                    img = fileImageList.Images[1];
                    break;
                //text
                case "txt":
                case "log":
                case "ini":
                case "bak":
                case "cfg":
                    img = fileImageList.Images[2];
                    break;
                //word
                case "doc":
                case "dot":
                case "rtf":
                case "docx":
                case "dotx":
                    img = fileImageList.Images[3];
                    break;
                //excel
                case "csv":
                case "xls":
                case "xlr":
                case "xlsx":
                    img = fileImageList.Images[4];
                    break;
                //power point
                case "ppt":
                case "pps":
                case "pot":
                case "pptx":
                    img = fileImageList.Images[5];
                    break;
                //image
                case "png":
                case "tif":
                case "bmp":
                case "raw":
                case "gif":
                case "jpg":
                case "jpeg":
                case "tiff":
                    img = fileImageList.Images[6];
                    break;
                //zip
                case "zip":
                    img = fileImageList.Images[7];
                    break;
                //video
                case "3g2":
                case "3gp":
                case "avi":
                case "flv":
                case "m4v":
                case "mkv":
                case "mov":
                case "mp4":
                case "mpg":
                case "swf":
                case "vob":
                case "wmv":
                case "h264":
                case "mpeg":
                case "rm":
                    img = fileImageList.Images[8];
                    break;
                //Config
                case "config":
                    img = fileImageList.Images[9];
                    break;
            }
            return img;
        }
        #endregion
    }
}
