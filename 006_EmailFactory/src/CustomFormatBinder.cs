/*
 * Resolves the type names read from a binary settings stream to local types, and refuses any
 * stream that names a type outside a fixed list. Email.Load and Email.LoadGlobal attach it to
 * their formatter, so a refused name surfaces there as an exception.
 */
using System;
using System.Collections;
using System.Runtime.Serialization;

namespace EmailFactory
{
    public class CustomFormatBinder : SerializationBinder
    {
        public override Type BindToType(string assemblyName, string typeName)
        {
            Type ret = null;
            // Names are compared trimmed and lowercased, and assemblyName is ignored, so "
            // SharedObjects.Email " from any assembly binds to the local Email. Any other name
            // goes to Type.GetType, which yields null when it cannot find the type.
            if (typeName.Trim().ToLower() == "sharedobjects.email")
            {
                ret = typeof(Email);
            }
            else if (typeName.Trim().ToLower() == "sharedobjects.email+setting")
            {
                ret = typeof(Email.Setting);
            }
            else if (typeName.Trim().ToLower() == "sharedobjects.email+setting+emailsettingtypes")
            {
                ret = typeof(Email.Setting.EmailSettingTypes);
            }

            else
            {
                ret = Type.GetType(typeName);
            }

            // Null and unlisted types both throw; System.DateTime, for example, resolves but is
            // neither listed nor primitive.
            if (ret == null || !IsAllowed(ret))
            {
                throw new SerializationException("Type not allowed in e-mail settings: " + typeName);
            }

            return ret;
        }

        private static bool IsAllowed(Type type)
        {
            return type == typeof(Email)
                || type == typeof(Email.Setting)
                || type == typeof(Email.Setting.EmailSettingTypes)
                || type == typeof(ArrayList)
                || type == typeof(object[])
                || type == typeof(string)
                || type.IsPrimitive;
        }
    }
}
