// Stand-in for PostSharp's post-compiler, which is a Windows-only licensed tool. After the C#
// compiler it rewrites each method carrying an attribute derived from
// PostSharp.Aspects.OnMethodBoundaryAspect: the method's body moves to a private method, and the
// method itself then builds a MethodExecutionArgs, calls the aspect's OnEntry, runs the body unless
// OnEntry set FlowBehavior.Return, calls OnExit and returns ReturnValue. The aspect instance is made
// once per method (from the attribute) and kept in a static field for the life of the program.
using System;
using System.IO;
using System.Linq;
using Mono.Cecil;
using Mono.Cecil.Cil;

namespace PostSharpWeaver
{
    internal static class Program
    {
        private const string AspectBase = "PostSharp.Aspects.OnMethodBoundaryAspect";

        private static int Main(string[] args)
        {
            var path = args[0];
            var resolver = new DefaultAssemblyResolver();
            resolver.AddSearchDirectory(Path.GetDirectoryName(path));
            foreach (var dir in args.Skip(1).SelectMany(a => a.Split(';')).Where(d => d.Length > 0).Distinct())
            {
                resolver.AddSearchDirectory(dir);
            }
            var hasSymbols = File.Exists(Path.ChangeExtension(path, ".pdb"));
            var woven = 0;
            using (var assembly = AssemblyDefinition.ReadAssembly(path, new ReaderParameters
            {
                AssemblyResolver = resolver, ReadWrite = true, ReadSymbols = hasSymbols
            }))
            {
                var module = assembly.MainModule;
                foreach (var type in module.GetTypes().ToList())
                {
                    foreach (var method in type.Methods.Where(m => m.HasBody).ToList())
                    {
                        // Only the first OnMethodBoundaryAspect attribute on the method itself is
                        // woven. PostSharp applies every aspect on a method and multicasts aspects
                        // placed on a type or assembly to its methods.
                        var aspect = method.CustomAttributes.FirstOrDefault(a => FindBase(a.AttributeType) != null);
                        if (aspect != null && !type.Fields.Any(f => f.Name == "<" + method.Name + ">aspect"))
                        {
                            Weave(module, type, method, aspect.AttributeType);
                            woven++;
                        }
                    }
                }
                if (woven > 0)
                {
                    assembly.Write(new WriterParameters { WriteSymbols = hasSymbols });
                }
            }
            Console.WriteLine("PostSharpWeaver: " + woven + " method(s) woven in " + Path.GetFileName(path));
            return 0;
        }

        private static void Weave(ModuleDefinition module, TypeDefinition type, MethodDefinition method, TypeReference aspectType)
        {
            var aspectBase = module.ImportReference(FindBase(aspectType));
            var aspectDef = aspectBase.Resolve();
            var argsType = aspectDef.Module.GetType("PostSharp.Aspects.MethodExecutionArgs");
            var argumentsType = aspectDef.Module.GetType("PostSharp.Aspects.Arguments");
            var returnFlow = (int)aspectDef.Module.GetType("PostSharp.Aspects.FlowBehavior").Fields.First(f => f.Name == "Return").Constant;
            var corlib = module.TypeSystem.Object.Resolve().Module;
            var methodBaseType = corlib.GetType("System.Reflection.MethodBase");
            Func<TypeDefinition, string, MethodReference> member =
                (t, name) => module.ImportReference(t.Methods.First(m => m.Name == name));

            // The original body moves to a private method with the same parameters.
            var body = new MethodDefinition("<" + method.Name + ">body",
                (method.Attributes & ~(MethodAttributes.MemberAccessMask | MethodAttributes.Virtual | MethodAttributes.NewSlot))
                | MethodAttributes.Private, method.ReturnType);
            foreach (var p in method.Parameters)
            {
                body.Parameters.Add(new ParameterDefinition(p.Name, p.Attributes, p.ParameterType));
            }
            type.Methods.Add(body);
            var old = method.Body;
            body.Body.InitLocals = old.InitLocals;
            body.Body.MaxStackSize = old.MaxStackSize;
            foreach (var v in old.Variables.ToList())
            {
                old.Variables.Remove(v);
                body.Body.Variables.Add(v);
            }
            foreach (var i in old.Instructions)
            {
                if (i.Operand is ParameterDefinition pd)
                {
                    i.Operand = pd == old.ThisParameter ? body.Body.ThisParameter : body.Parameters[pd.Index];
                }
                body.Body.Instructions.Add(i);
            }
            foreach (var h in old.ExceptionHandlers)
            {
                body.Body.ExceptionHandlers.Add(h);
            }
            foreach (var sp in method.DebugInformation.SequencePoints)
            {
                body.DebugInformation.SequencePoints.Add(sp);
            }
            body.DebugInformation.Scope = method.DebugInformation.Scope;
            method.DebugInformation.SequencePoints.Clear();
            method.DebugInformation.Scope = null;

            // One aspect instance per method, made from the method's attribute on first call.
            var field = new FieldDefinition("<" + method.Name + ">aspect",
                FieldAttributes.Private | FieldAttributes.Static, aspectBase);
            type.Fields.Add(field);

            method.Body = new MethodBody(method);
            var il = method.Body.GetILProcessor();
            var eventArgs = new VariableDefinition(module.ImportReference(argsType));
            var methodBase = new VariableDefinition(module.ImportReference(methodBaseType));
            method.Body.Variables.Add(eventArgs);
            method.Body.Variables.Add(methodBase);
            method.Body.InitLocals = true;

            il.Emit(OpCodes.Ldtoken, method);
            il.Emit(OpCodes.Ldtoken, type);
            il.Emit(OpCodes.Call, module.ImportReference(methodBaseType.Methods.First(
                m => m.Name == "GetMethodFromHandle" && m.Parameters.Count == 2)));
            il.Emit(OpCodes.Stloc, methodBase);
            var haveAspect = il.Create(OpCodes.Nop);
            il.Emit(OpCodes.Ldsfld, field);
            il.Emit(OpCodes.Brtrue, haveAspect);
            // This stub reads the aspect back from the attribute at run time. PostSharp builds and
            // serializes the aspect at build time and calls its RuntimeInitialize at run time,
            // which this stub never does.
            il.Emit(OpCodes.Ldloc, methodBase);
            il.Emit(OpCodes.Ldtoken, aspectType);
            il.Emit(OpCodes.Call, member(corlib.GetType("System.Type"), "GetTypeFromHandle"));
            il.Emit(OpCodes.Call, module.ImportReference(corlib.GetType("System.Attribute").Methods.First(
                m => m.Name == "GetCustomAttribute" && m.Parameters.Count == 2
                    && m.Parameters[0].ParameterType.FullName == "System.Reflection.MemberInfo"
                    && m.Parameters[1].ParameterType.FullName == "System.Type")));
            il.Emit(OpCodes.Castclass, aspectBase);
            il.Emit(OpCodes.Stsfld, field);
            il.Append(haveAspect);

            // new MethodExecutionArgs(instance, Arguments.Create(new object[] { arguments }))
            if (method.HasThis)
            {
                il.Emit(OpCodes.Ldarg_0);
            }
            else
            {
                il.Emit(OpCodes.Ldnull);
            }
            il.Emit(OpCodes.Ldc_I4, method.Parameters.Count);
            il.Emit(OpCodes.Newarr, module.TypeSystem.Object);
            foreach (var p in method.Parameters)
            {
                il.Emit(OpCodes.Dup);
                il.Emit(OpCodes.Ldc_I4, p.Index);
                il.Emit(OpCodes.Ldarg, p);
                if (p.ParameterType.IsValueType || p.ParameterType.IsGenericParameter)
                {
                    il.Emit(OpCodes.Box, p.ParameterType);
                }
                il.Emit(OpCodes.Stelem_Ref);
            }
            il.Emit(OpCodes.Call, module.ImportReference(argumentsType.Methods.First(
                m => m.Name == "Create" && !m.HasGenericParameters && m.Parameters.Count == 1 && m.Parameters[0].ParameterType.IsArray)));
            il.Emit(OpCodes.Newobj, module.ImportReference(argsType.Methods.First(m => m.IsConstructor && m.Parameters.Count == 2)));
            il.Emit(OpCodes.Stloc, eventArgs);
            il.Emit(OpCodes.Ldloc, eventArgs);
            il.Emit(OpCodes.Ldloc, methodBase);
            il.Emit(OpCodes.Callvirt, member(argsType, "set_Method"));

            il.Emit(OpCodes.Ldsfld, field);
            il.Emit(OpCodes.Ldloc, eventArgs);
            // Only OnEntry and OnExit are called here. PostSharp also calls OnSuccess after a
            // normal return and OnException when the body throws.
            il.Emit(OpCodes.Callvirt, member(aspectDef, "OnEntry"));

            var exit = il.Create(OpCodes.Ldsfld, field);
            il.Emit(OpCodes.Ldloc, eventArgs);
            il.Emit(OpCodes.Callvirt, member(argsType, "get_FlowBehavior"));
            il.Emit(OpCodes.Ldc_I4, returnFlow);
            il.Emit(OpCodes.Beq, exit);
            var isVoid = method.ReturnType.MetadataType == MetadataType.Void;
            if (!isVoid)
            {
                il.Emit(OpCodes.Ldloc, eventArgs);
            }
            if (method.HasThis)
            {
                il.Emit(OpCodes.Ldarg_0);
            }
            foreach (var p in method.Parameters)
            {
                il.Emit(OpCodes.Ldarg, p);
            }
            il.Emit(OpCodes.Call, body);
            if (!isVoid)
            {
                if (method.ReturnType.IsValueType || method.ReturnType.IsGenericParameter)
                {
                    il.Emit(OpCodes.Box, method.ReturnType);
                }
                il.Emit(OpCodes.Callvirt, member(argsType, "set_ReturnValue"));
            }

            // No try/finally wraps the body, so OnExit runs only when the body returns normally.
            // In PostSharp, OnExit runs in a finally block and so also follows an exception.
            il.Append(exit);
            il.Emit(OpCodes.Ldloc, eventArgs);
            il.Emit(OpCodes.Callvirt, member(aspectDef, "OnExit"));
            if (!isVoid)
            {
                il.Emit(OpCodes.Ldloc, eventArgs);
                il.Emit(OpCodes.Callvirt, member(argsType, "get_ReturnValue"));
                il.Emit(OpCodes.Unbox_Any, method.ReturnType);
            }
            il.Emit(OpCodes.Ret);
        }

        /// <summary>
        /// The OnMethodBoundaryAspect that the type derives from, or null.
        /// </summary>
        private static TypeDefinition FindBase(TypeReference type)
        {
            for (var t = type.Resolve(); t != null; t = t.BaseType?.Resolve())
            {
                if (t.FullName == AspectBase)
                {
                    return t;
                }
            }
            return null;
        }
    }
}
