/*
 * Pairs a payee type with its display name and an optional caller-defined Tag.
 */
namespace Abstracts.AP
{
    public abstract class APPayeeTypeDisplayObjABS
    {
        #region Properties

        public AlmeVo.Enums.ObjectTypes PayeeType { get; set; }
        public string DisplayName { get; set; }
        public object Tag { get; set; } = null;

        #endregion
    }
}
