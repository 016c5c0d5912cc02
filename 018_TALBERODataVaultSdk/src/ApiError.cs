namespace TALBERO.DataVault.Sdk {
    /// <summary>
    /// The error of one failed batch item: the same code, message and details as Error.
    /// </summary>
    public class ApiError : Error {
    }
}
