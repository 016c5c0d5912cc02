// Stand-in for MethodTimer.Fody's TimeAttribute: marks a method whose calls are timed under a label.
using System;

namespace MethodTimer
{
    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Constructor | AttributeTargets.Class | AttributeTargets.Assembly | AttributeTargets.Module)]
    public sealed class TimeAttribute : Attribute
    {
        public TimeAttribute() { }
        public TimeAttribute(string value) { Value = value; }
        public string Value { get; }
    }
}
