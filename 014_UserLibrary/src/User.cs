/*
 * Reads an employee's UseDefaultEmailClient flag from the Employees table through a Data query
 * object.
 */
using CaliberData;

namespace UserLibrary
{
    public class User
    {
        /// <summary>
        /// Read flag to use default client
        /// </summary>
        public bool UseDefaultEmailClient(ConnectionParameters cp, int EmployeeID, ref string eMsg)
        {
            Data d = new Data(cp);
            object UseDefaultEmailClient = false;
            // The result is false when the query call reports failure, because && skips the bool
            // cast in that case.
            return (d.SelectScalarObject("SELECT UseDefaultEmailClient FROM Employees WHERE EmployeeID = " + EmployeeID, ref UseDefaultEmailClient, "b", ref eMsg)) && (bool)UseDefaultEmailClient;
        }
    }
}
