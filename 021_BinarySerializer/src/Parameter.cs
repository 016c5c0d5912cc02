/*
 * Holds one name and value pair, with the value kept as an untyped object.
 */
namespace BinarySerializer
{
    public class Parameter
    {
        public string Name { get; set; }
        public object Value { get; set; }
    }
}
