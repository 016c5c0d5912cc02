/*
 * Two batch result types: each extends a single result, PayableTransaction or PayableToken, with
 * an Error flag, an ApiError and the batch request object it pairs with in RequestData.
 */
namespace TALBERO.DataVault.Sdk {
    public class PayableTransactionBatch: PayableTransaction {
        public bool Error { get; set; }
        public ApiError ApiError { get; set; }
        public NewPayableTransactionBatch RequestData { get; set; }
    }
    public class PayableTokenBatch : PayableToken {
        public bool Error { get; set; }
        public ApiError ApiError { get; set; }
        public NewPayableTokenBatch RequestData { get; set; }
    }
}
