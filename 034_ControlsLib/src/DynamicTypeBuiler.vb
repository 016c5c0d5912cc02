' Builds, at run time, a public class whose properties mirror the names and types of a set of
' DataTable columns, then fills instances of it from DataRow values. DynamicTypeBuilder emits the
' type into its own in-memory dynamic assembly, with a public parameterless constructor and one
' field-backed read/write property per column, and caches the result by type name.
' CompiledTypeResult keeps the built type and its reflected properties, so rows can be turned into
' objects repeatedly without reflecting again. A later call with the same name returns the cached
' entry even if the columns differ.
Imports System.Reflection
Imports System.Reflection.Emit

Public Class CompiledTypeResult

    Private ReadOnly mType As Type
    Private ReadOnly mProperties As PropertyInfo()
    Private ReadOnly mTypeName As String

    Public Sub New(
        typeName As String,
        type As Type,
        properties As PropertyInfo())

        mTypeName = typeName
        mType = type
        mProperties = properties
    End Sub

    ''' <summary>
    ''' Creates an instance through the emitted default constructor and copies each row value into
    ''' the property of the same name. DBNull values are skipped, which leaves that property at its
    ''' type's default. The row must have a column for every property, because both IsNull and the
    ''' indexer look the column up by name.
    ''' </summary>
    Public Function CreateObjectFromDataRow(row As DataRow) As Object
        Dim result = Activator.CreateInstance(mType)

        For Each prop As PropertyInfo In mProperties
            If Not row.IsNull(prop.Name) Then
                prop.SetValue(result, row(prop.Name))
            End If
        Next

        Return result
    End Function

    Public ReadOnly Property TypeName As String
        Get
            Return mTypeName
        End Get
    End Property

    Public ReadOnly Property CompiledType As Type
        Get
            Return mType
        End Get
    End Property

End Class

Public Class DynamicTypeBuilder
    ''' <summary>
    ''' Keyed only by type name and shared by every caller, so a name is built once per process.
    ''' </summary>
    Private Shared mTypesCache As New Dictionary(Of String, CompiledTypeResult)

    Public Shared Function CompileResultTypeFromDataColumns(typeName As String, columns As DataColumnCollection) As CompiledTypeResult

        If mTypesCache.ContainsKey(typeName) = True Then
            Return mTypesCache.Item(typeName)
        End If

        Dim asmBuilder As TypeBuilder = GetTypeBuilder(typeName)

        asmBuilder.DefineDefaultConstructor(MethodAttributes.Public Or MethodAttributes.SpecialName Or MethodAttributes.RTSpecialName)

        For Each col As DataColumn In columns
            CreateProperty(asmBuilder, col.ColumnName, col.DataType)
        Next

        ' CreateType finalizes the builder, so no members can be added after this point;
        ' GetProperties then returns the emitted public properties.
        Dim objectType As Type = asmBuilder.CreateType()
        Dim properties As PropertyInfo() = objectType.GetProperties()

        Dim toCache = New CompiledTypeResult(typeName, objectType, properties)

        mTypesCache.Add(typeName, toCache)

        Return toCache
    End Function

    Private Shared Function GetTypeBuilder(typeName As String) As TypeBuilder
        Dim asmName As New AssemblyName(typeName)

        Return AppDomain.CurrentDomain.DefineDynamicAssembly(asmName, AssemblyBuilderAccess.Run) _
                                      .DefineDynamicModule("MainModule") _
                                      .DefineType(typeName, TypeAttributes.Public Or TypeAttributes.AutoClass Or TypeAttributes.AnsiClass Or TypeAttributes.BeforeFieldInit, Nothing)

    End Function

    Private Shared Sub CreateProperty(typeBuilder As TypeBuilder, propertyName As String, propertyType As Type)
        ' Each column becomes a private field named with a leading underscore. The getter loads
        ' that field and the setter stores its argument into it, and both are attached to the
        ' property at the end.
        Dim fieldBuilder As FieldBuilder = typeBuilder.DefineField("_" & propertyName, propertyType, FieldAttributes.Private)
        Dim propertyBuilder As PropertyBuilder = typeBuilder.DefineProperty(propertyName, PropertyAttributes.HasDefault, propertyType, Nothing)
        Dim getter As MethodBuilder = typeBuilder.DefineMethod("get_" & propertyName, MethodAttributes.Public Or MethodAttributes.SpecialName Or MethodAttributes.HideBySig, propertyType, Type.EmptyTypes)
        Dim generator0 As ILGenerator = getter.GetILGenerator()

        generator0.Emit(OpCodes.Ldarg_0)
        generator0.Emit(OpCodes.Ldfld, fieldBuilder)
        generator0.Emit(OpCodes.Ret)

        Dim setter As MethodBuilder = typeBuilder.DefineMethod("set_" & propertyName, MethodAttributes.Public Or MethodAttributes.SpecialName Or MethodAttributes.HideBySig, Nothing, New Type() {propertyType})
        Dim generator1 As ILGenerator = setter.GetILGenerator()
        Dim label0001 As Label = generator1.DefineLabel()
        Dim label0002 As Label = generator1.DefineLabel()

        generator1.MarkLabel(label0001)
        generator1.Emit(OpCodes.Ldarg_0)
        generator1.Emit(OpCodes.Ldarg_1)
        generator1.Emit(OpCodes.Stfld, fieldBuilder)
        generator1.Emit(OpCodes.Nop)
        generator1.MarkLabel(label0002)

        generator1.Emit(OpCodes.Ret)

        propertyBuilder.SetGetMethod(getter)
        propertyBuilder.SetSetMethod(setter)
    End Sub

End Class
