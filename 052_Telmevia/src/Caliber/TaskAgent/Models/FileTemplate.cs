/*
 * Describes a delimited file layout: the column and row delimiter text, whether values are wrapped
 * in double quotes, and delimiter type and template type ids.
 */
namespace Caliber.TaskAgent.Models
{
    public class FileTemplate
    {
        public int FileTemplateId { get; set; }
        public string DisplayName { get; set; }
        public bool UseDoubleQuotes { get; set; }
        public string ColumnDelimiter { get; set; }
        public string RowDelimiter { get; set; }
        public int DelimiterTypeId { get; set; }
        public int TemplateTypeId { get; set; }
    }
}
