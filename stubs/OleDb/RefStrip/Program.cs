// Build tool for the OleDb stand-in: RefStrip <System.Data.dll> <output.dll>
// Writes a copy of a reference System.Data.dll without the types of the namespaces System.Data.OleDb
// and System.Data.SqlClient (and without any member whose signature names one of them), so that a
// project compiled against the copy and the stand-in (OleDb.Stub.dll) binds both to the stand-in.
using System;
using System.IO;
using System.Linq;
using Mono.Cecil;

static class Program
{
    static readonly string[] Ns = { "System.Data.OleDb", "System.Data.SqlClient" };

    static int Main(string[] args)
    {
        if (args.Length != 2) { Console.Error.WriteLine("usage: RefStrip <System.Data.dll> <output.dll>"); return 2; }
        var module = ModuleDefinition.ReadModule(args[0]);
        foreach (var t in module.Types.Where(t => Ns.Contains(t.Namespace)).ToList()) module.Types.Remove(t);
        foreach (var t in module.GetTypes().ToList())
        {
            foreach (var m in t.Methods.Where(m => Names(m.ReturnType) || m.Parameters.Any(p => Names(p.ParameterType))).ToList()) t.Methods.Remove(m);
            foreach (var p in t.Properties.Where(p => Names(p.PropertyType) || p.Parameters.Any(x => Names(x.ParameterType))).ToList()) t.Properties.Remove(p);
            foreach (var f in t.Fields.Where(f => Names(f.FieldType)).ToList()) t.Fields.Remove(f);
            foreach (var e in t.Events.Where(e => Names(e.EventType)).ToList()) t.Events.Remove(e);
        }
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(args[1])));
        // Written beside the target and moved in place, so a reader never sees half a file.
        var tmp = args[1] + "." + Guid.NewGuid().ToString("N") + ".tmp";
        module.Write(tmp);
        module.Dispose();
        try
        {
            if (File.Exists(args[1])) File.Delete(args[1]);
            File.Move(tmp, args[1]);
        }
        catch (IOException) when (File.Exists(args[1]))
        {
            File.Delete(tmp); // another build wrote the same copy at the same moment
        }
        return 0;
    }

    static bool Names(TypeReference t)
    {
        while (t is TypeSpecification s)
        {
            if (s is GenericInstanceType g && g.GenericArguments.Any(Names)) return true;
            t = s.ElementType;
        }
        return t != null && (t.DeclaringType != null ? Names(t.DeclaringType) : Ns.Contains(t.Namespace));
    }
}
