/*
 * Holds a file type and the front and back image contents, all as strings.
 */
namespace Caliber.BankingIntegration.Models
{
    public class CheckImagesResponse
    {
        public string FileType { get; set; }

        public string FrontImage { get; set; }

        public string BackImage { get; set; }
    }
}
